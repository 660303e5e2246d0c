''' <summary>
''' The start: creates the main window into frm, which frmTouroku reads, and runs it.
''' </summary>
Public Module Program

   Public frm As MangaViewerForm

   Public Sub Main()
      frm = New MangaViewerForm
      Application.Run(frm)
   End Sub

End Module
