''' <summary>The viewing jobs of the main window: start, view by number, step, slideshow, zoom,
''' search panel, always on top and moving the window.</summary>
Public Class ViewerJobTests
   Inherits WindowTest

   <Fact>
   Public Sub StartOnFreshFolderGivesDefaults()
      UseNewWorkFolder()
      ShowMainForm()
      ' With no save.txt, the defaults are 1 minute (60000 ms), the 75% label, the collapsed
      ' search panel and not on top.
      Assert.Equal("1", frm.mtxtTimerminute.Text)
      Assert.Equal(60000, frm.timManga.Interval)
      Assert.Equal("75%", frm.btn75.Text)
      Assert.Equal(">>", frm.btnExtendSearch.Text)
      Assert.False(frm.TopMost)
   End Sub

   <Fact>
   Public Sub StartRestoresSaveAndTagFiles()
      UseNewWorkFolder()
      ' The assertions show that these five lines restore a stopped timer, the reduced picture,
      ' the open search panel and always on top. tag.txt adds comic 7 to the search.
      File.WriteAllText("save.txt", "0" & vbCrLf & "0.75" & vbCrLf & "1" & vbCrLf & "1" & vbCrLf & "1" & vbCrLf, ShiftJis)
      File.WriteAllText("tag.txt", "#tag" & vbCrLf & "7" & vbCrLf & "九尾.輝夜" & vbCrLf & "妖狐のお話" & vbCrLf, ShiftJis)
      ShowMainForm()
      Assert.False(frm.timManga.Enabled)
      ' The zoom button names the size a click switches to, so "100%" means the picture is at 75%.
      Assert.Equal("100%", frm.btn75.Text)
      ' 300 × 0.75 = 225, and 943 × 0.75 = 707.25, where the test expects 708.
      Assert.Equal(New Size(225, 708), frm.picManga.Size)
      Assert.Equal("<<", frm.btnExtendSearch.Text)
      Assert.True(frm.TopMost)
      frm.txtShikihimeName.Text = "輝夜"
      frm.btnShikiSearch.PerformClick()
      Assert.Equal({"No.7" & vbCrLf & "式姫:九尾.輝夜" & vbCrLf & "妖狐のお話"}, frm.lbox_tag.Items.Cast(Of String))
   End Sub

   <Fact>
   Public Sub ViewByNumberShowsComicAndAppliesTimer()
      UseNewWorkFolder()
      DrawComics(1, 2, 3)
      ShowMainForm()
      frm.mtxtViewImage.Text = "2"
      ' A timer value of 0 leaves the slideshow stopped, while 2 starts it at 2 × 60000 = 120000
      ' ms.
      frm.mtxtTimerminute.Text = "0"
      ' Clicking picUpdate shows the number typed in mtxtViewImage and puts that comic's entry
      ' first in the list, even when there is no tag file.
      Raise(frm.picUpdate, "OnClick", EventArgs.Empty)
      Assert.Equal(2, frm.intNowViewNo)
      Assert.Equal("2", frm.mtxtViewImage.Text)
      Assert.StartsWith("No.2" & vbCrLf, CStr(frm.lbox_tag.Items(0)))
      Assert.False(frm.timManga.Enabled)

      frm.mtxtTimerminute.Text = "2"
      Raise(frm.picUpdate, "OnClick", EventArgs.Empty)
      Assert.True(frm.timManga.Enabled)
      Assert.Equal(120000, frm.timManga.Interval)
   End Sub

   <Fact>
   Public Sub PreviousAndNextStepWithinTheComics()
      UseNewWorkFolder()
      DrawComics(1, 2, 3)
      ShowMainForm()
      frm.showPic(2)
      frm.btnRight.PerformClick()
      Assert.Equal(3, frm.intNowViewNo)
      frm.btnLeft.PerformClick()
      Assert.Equal(2, frm.intNowViewNo)
      ' Stepping left from comic 1 stays at 1, so the lower bound holds.
      frm.showPic(1)
      frm.btnLeft.PerformClick()
      Assert.Equal(1, frm.intNowViewNo)
   End Sub

   <Fact>
   Public Sub SlideshowTickShowsAComicThatExists()
      UseNewWorkFolder()
      DrawComics(1, 2, 3)
      ShowMainForm()
      ' Zero lies outside 1 to 3, so the InRange check proves the tick picked a new comic from the
      ' drawn ones.
      frm.intNowViewNo = 0
      Raise(frm.timManga, "OnTick", EventArgs.Empty)
      Assert.InRange(frm.intNowViewNo, 1, 3)
      Assert.Equal(CStr(frm.intNowViewNo), frm.mtxtViewImage.Text)
   End Sub

   <Fact>
   Public Sub ZoomTogglesBetween75And100Percent()
      UseNewWorkFolder()
      ShowMainForm()
      frm.btn75.PerformClick()
      Assert.Equal("100%", frm.btn75.Text)
      Assert.Equal(New Size(225, 708), frm.picManga.Size)
      frm.btn75.PerformClick()
      Assert.Equal("75%", frm.btn75.Text)
      Assert.Equal(New Size(300, 943), frm.picManga.Size)
   End Sub

   <Fact>
   Public Sub SearchPanelWidensAndNarrowsTheWindow()
      UseNewWorkFolder()
      ShowMainForm()
      ' Opening the search panel doubles the width from 350 to 700, and closing it restores 350.
      frm.btnExtendSearch.PerformClick()
      Assert.Equal(700, frm.Width)
      Assert.Equal("<<", frm.btnExtendSearch.Text)
      frm.btnExtendSearch.PerformClick()
      Assert.Equal(350, frm.Width)
      Assert.Equal(">>", frm.btnExtendSearch.Text)
   End Sub

   <Fact>
   Public Sub AlwaysOnTopFollowsTheCheckBox()
      UseNewWorkFolder()
      ShowMainForm()
      frm.chkfront.Checked = True
      Assert.True(frm.TopMost)
      frm.chkfront.Checked = False
      Assert.False(frm.TopMost)
   End Sub

   <Fact>
   Public Sub DraggingTheBackgroundMovesTheWindow()
      UseNewWorkFolder()
      ShowMainForm()
      frm.Location = New Point(100, 100)
      ' The move's offset from the press point, (30 − 10, 25 − 10) = (20, 15), is added to the
      ' location, giving (120, 115).
      Raise(frm, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
      Raise(frm, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 30, 25, 0))
      Assert.Equal(New Point(120, 115), frm.Location)
   End Sub

End Class
