Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the job tests share: a fresh working folder, the main window made as Sub Main makes it,
''' comics drawn into img_taizen, events raised through the controls' own On… methods, and
''' message boxes answered while they are open.
''' </summary>
Friend Module TestSupport

   ''' <summary>The encoding of the program's own files.</summary>
   Public ReadOnly ShiftJis As Text.Encoding = Text.Encoding.GetEncoding("shift_jis")

   ''' <summary>Makes a new empty temporary folder the working folder.</summary>
   Public Sub UseNewWorkFolder()
      Dim folder As String = Path.Combine(Path.GetTempPath(), "taizen-" & Path.GetRandomFileName())
      Directory.CreateDirectory(folder)
      Environment.CurrentDirectory = folder
   End Sub

   ''' <summary>Creates the main window into frm, as Sub Main does, and shows it.</summary>
   Public Sub ShowMainForm()
      frm = New MangaViewerForm
      frm.Show()
      Application.DoEvents()
   End Sub

   ''' <summary>Draws small JPEG comics of the given numbers into img_taizen.</summary>
   Public Sub DrawComics(ParamArray numbers As Integer())
      Directory.CreateDirectory("img_taizen")
      For Each n In numbers
         Using page As New Bitmap(30, 40)
            page.Save(Path.Combine("img_taizen", n.ToString("00") & ".jpg"), Imaging.ImageFormat.Jpeg)
         End Using
      Next
   End Sub

   ''' <summary>Calls a control's protected On… method, so its Handles wiring runs.</summary>
   Public Sub Raise(target As Object, onMethod As String, e As EventArgs)
      target.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
   End Sub

   ''' <summary>
   ''' Runs action, answering with answer each message box that it opens, and returns their texts.
   ''' A timer started first ticks inside the message box's modal loop.
   ''' </summary>
   Public Function AnswerMessageBoxes(answer As DialogResult, action As Action) As List(Of String)
      Dim texts As New List(Of String)
      Using answerer As New Timer With {.Interval = 50}
         AddHandler answerer.Tick,
            Sub()
               For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                  If box.DialogResult = DialogResult.None Then
                     texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)))
                     box.DialogResult = answer
                  End If
               Next
            End Sub
         answerer.Start()
         action()
      End Using
      Return texts
   End Function

End Module

''' <summary>Closes every window a test left open, the newest first.</summary>
Public MustInherit Class WindowTest
   Implements IDisposable

   Public Sub Dispose() Implements IDisposable.Dispose
      For Each window In Application.OpenForms.Cast(Of Form).Reverse().ToList()
         window.Dispose()
      Next
   End Sub

End Class
