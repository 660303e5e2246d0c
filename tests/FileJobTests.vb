''' <summary>The jobs that read and write files: Get Image, tag registration, search by tag, the
''' list, tag import and saving on exit.</summary>
Public Class FileJobTests
   Inherits WindowTest

   ''' <summary>
   ''' Writes tag.txt in Shift_JIS as two records of four lines each: "#tag", the comic number, the
   ''' names joined by a dot, and the story. Comic 1 has one name and comic 2 has two, so a search
   ''' for the second name finds comic 2 only, while a search for the first name finds both.
   ''' </summary>
   Private Shared Sub WriteTwoTags()
      File.WriteAllText("tag.txt", "#tag" & vbCrLf & "1" & vbCrLf & "九尾" & vbCrLf & "一話" & vbCrLf &
                                   "#tag" & vbCrLf & "2" & vbCrLf & "九尾.輝夜" & vbCrLf & "二話" & vbCrLf, ShiftJis)
   End Sub

   <Fact>
   Public Sub GetImageDownloadsUntilTheFirstMissingComic()
      UseNewWorkFolder()
      DrawComics(1)
      ' The server answers only comics 1 and 2. Port 0 lets the system pick a free port, which is
      ' read back from LocalEndpoint to build the proxy address.
      Dim server = ComicServer.ComicServer.Start(2, 0)
      ' WebRequest calls that set no proxy of their own go through this default, so the download
      ' reaches the local server. It is reset in Finally so later tests go direct.
      Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(server.LocalEndpoint, Net.IPEndPoint).Port)
      Try
         ShowMainForm()
         frm.mtxtGetImageNo1.Text = "1"
         frm.mtxtGetImageNo2.Text = "5"
         ' The range asks for 1 to 5 but the server stops at 2. A single completion box means the
         ' job ends at the first 404 (comic 3) without reporting each miss.
         Assert.Equal({"画像取得完了"}, AnswerMessageBoxes(DialogResult.OK, Sub() frm.btnGetImage.PerformClick()))
         ' Widths tell the sources apart: DrawComics makes 30-pixel pages and the server 300-pixel
         ' ones, so 01.jpg was kept and 02.jpg was downloaded.
         Using kept = Image.FromFile("img_taizen/01.jpg"), fetched = Image.FromFile("img_taizen/02.jpg")
            Assert.Equal(30, kept.Width)
            Assert.Equal(300, fetched.Width)
         End Using
         Assert.False(File.Exists("img_taizen/03.jpg"))
         Assert.True(frm.btnGetImage.Enabled)
         Assert.True(frm.btnTouroku.Enabled)

         ' A start above the end (5 to 3) is expected to reset both fields to 1.
         frm.mtxtGetImageNo1.Text = "5"
         frm.mtxtGetImageNo2.Text = "3"
         AnswerMessageBoxes(DialogResult.OK, Sub() frm.btnGetImage.PerformClick())
         Assert.Equal("1", frm.mtxtGetImageNo1.Text)
         Assert.Equal("1", frm.mtxtGetImageNo2.Text)
      Finally
         server.Stop()
         Net.WebRequest.DefaultWebProxy = Nothing
      End Try
   End Sub

   <Fact>
   Public Sub TagRegistrationStoresAndWritesTheTag()
      UseNewWorkFolder()
      DrawComics(1, 2)
      ShowMainForm()
      ' showPic selects comic 2 directly, so registration opens for No.2.
      frm.showPic(2)
      frm.btnTouroku.PerformClick()
      ' Both the button and the slideshow timer stay off while the registration window is open.
      ' DoEvents lets the close finish before they are checked again.
      Assert.False(frm.btnTouroku.Enabled)
      Assert.False(frm.timManga.Enabled)
      Dim touroku = Application.OpenForms.OfType(Of frmTouroku).Single()
      Assert.Equal("No.2", touroku.labMangaNo.Text)
      touroku.txtTag.Text = "九尾.輝夜"
      touroku.txtStory.Text = "妖狐のお話" & vbCrLf & "二行目"
      touroku.btnAdd.PerformClick()
      ' This Add has empty fields. The main window made afresh below reads the entry back from the
      ' files, so the entry must survive both this Add and the restart.
      touroku.txtTag.Text = ""
      touroku.txtStory.Text = ""
      touroku.btnAdd.PerformClick()
      touroku.btnExit.PerformClick()
      Application.DoEvents()
      Assert.True(frm.btnTouroku.Enabled)
      Assert.True(frm.timManga.Enabled)

      ShowMainForm()
      frm.showPic(2)
      frm.btnTouroku.PerformClick()
      ' Last takes the newest registration window in OpenForms.
      touroku = Application.OpenForms.OfType(Of frmTouroku).Last()
      Assert.Equal("九尾.輝夜", touroku.txtTag.Text)
      Assert.Equal("妖狐のお話" & vbCrLf & "二行目", touroku.txtStory.Text)
   End Sub

   <Fact>
   Public Sub SearchByShikihimeListsOnlyMatchingComics()
      UseNewWorkFolder()
      WriteTwoTags()
      ShowMainForm()
      frm.txtShikihimeName.Text = "輝夜"
      frm.btnShikiSearch.PerformClick()
      ' Each list item joins "No." with the number, "式姫:" with the names, and the story, separated
      ' by CRLF. An empty search name clears the list rather than matching every comic.
      Assert.Equal({"No.2" & vbCrLf & "式姫:九尾.輝夜" & vbCrLf & "二話"}, frm.lbox_tag.Items.Cast(Of String))
      frm.txtShikihimeName.Text = ""
      frm.btnShikiSearch.PerformClick()
      Assert.Empty(frm.lbox_tag.Items)
   End Sub

   <Fact>
   Public Sub ListClickShowsTheComicAndKeepsTheList()
      UseNewWorkFolder()
      DrawComics(1, 2)
      WriteTwoTags()
      ShowMainForm()
      frm.txtShikihimeName.Text = "九尾"
      frm.btnShikiSearch.PerformClick()
      ' Index 1 is comic 2, because the first name matches both records in file order. The click
      ' shows comic 2 and leaves both items in the list.
      frm.lbox_tag.SelectedIndex = 1
      Raise(frm.lbox_tag, "OnClick", EventArgs.Empty)
      Assert.Equal(2, frm.intNowViewNo)
      Assert.Equal("2", frm.mtxtViewImage.Text)
      Assert.Equal(2, frm.lbox_tag.Items.Count)
   End Sub

   <Fact>
   Public Sub DroppedTagFileFillsEmptyFieldsAndAsksOnceAboutClashes()
      UseNewWorkFolder()
      ' Before the drop, comic 1 has a name but an empty story, and comic 2 has no record.
      File.WriteAllText("tag.txt", "#tag" & vbCrLf & "1" & vbCrLf & "九尾" & vbCrLf & vbCrLf, ShiftJis)
      Dim dropped As String = Path.GetFullPath("shared.txt")
      File.WriteAllText(dropped, "#tag" & vbCrLf & "1" & vbCrLf & "輝夜" & vbCrLf & "一話" & vbCrLf &
                                 "#tag" & vbCrLf & "2" & vbCrLf & "白兎" & vbCrLf & "二話" & vbCrLf, ShiftJis)
      ShowMainForm()
      Dim drop = Sub() Raise(frm.lbox_tag, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {dropped}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))

      ' With Cancel on the clash question, comic 1 keeps its own name but takes the dropped story
      ' into its empty field. Comic 2 is added and written to tag.txt.
      Assert.Equal({"被っているデータは上書きする？", "成功"}, AnswerMessageBoxes(DialogResult.Cancel, drop))
      Assert.Equal("九尾", frm.dtFumi(1).str_dtShiki)
      Assert.Equal("一話", frm.dtFumi(1).str_dtStory)
      Assert.Equal("白兎", frm.dtFumi(2).str_dtShiki)
      Assert.Contains("#tag" & vbCrLf & "2" & vbCrLf & "白兎" & vbCrLf & "二話" & vbCrLf, File.ReadAllText("tag.txt", ShiftJis))

      ' Comic 2 is changed in memory only. The dropped file names comic 1 alone, so OK overwrites
      ' comic 1 and leaves comic 2 as it is.
      frm.dtFumi(2).str_dtShiki = "雪女"
      File.WriteAllText(dropped, "#tag" & vbCrLf & "1" & vbCrLf & "輝夜" & vbCrLf & "一話" & vbCrLf, ShiftJis)
      AnswerMessageBoxes(DialogResult.OK, drop)
      Assert.Equal("輝夜", frm.dtFumi(1).str_dtShiki)
      Assert.Equal("雪女", frm.dtFumi(2).str_dtShiki)

      ' A file without the tag layout raises only its own message box and changes nothing.
      File.WriteAllText(dropped, "notes" & vbCrLf, ShiftJis)
      Assert.Equal({"タグテキストじゃないよ"}, AnswerMessageBoxes(DialogResult.OK, drop))
      Assert.Equal("輝夜", frm.dtFumi(1).str_dtShiki)
   End Sub

   <Fact>
   Public Sub ExitSavesSettingsThatTheNextStartRestores()
      UseNewWorkFolder()
      ' Application.Run drives the form as Sub Main does, so closing it from Shown goes through
      ' the normal exit that saves the settings the next start reads.
      frm = New MangaViewerForm
      AddHandler frm.Shown,
         Sub()
            frm.mtxtTimerminute.Text = "3"
            frm.btn75.PerformClick()
            frm.btnExtendSearch.PerformClick()
            frm.chkfront.Checked = True
            frm.Close()
         End Sub
      Application.Run(frm)

      ShowMainForm()
      Assert.Equal("3", frm.mtxtTimerminute.Text)
      ' 3 minutes × 60 × 1000 = 180000 ms.
      Assert.Equal(180000, frm.timManga.Interval)
      Assert.Equal("100%", frm.btn75.Text)
      Assert.Equal("<<", frm.btnExtendSearch.Text)
      Assert.True(frm.TopMost)
   End Sub

End Class
