' Shows locally stored comic images one at a time at 100% or 75% scale, and keeps per-image text
' (a name and a story) that can be searched, merged from a dropped file and saved. Images are
' fetched over HTTP into the img_taizen folder by number range, and every download and lookup goes
' through No_Name to build the file name. showPic is the single drawing path, reached from the
' arrow buttons, the timer via randomManga, the jump box and list clicks. Tag text lives in
' dtFumi, indexed by image number; it is loaded from tag.txt at startup and written back by
' saveTag. init reads settings from save.txt during Load, and the exit handler writes them back in
' the same five-line order.
Imports System.IO
Imports System.Drawing.Drawing2D

Public Class MangaViewerForm

   ''' <summary>
   ''' Upper index for both tag arrays, so each holds slots 0 to 2000; loops over tag data run from
   ''' 1 to this value.
   ''' </summary>
   Public defineNumber As Integer = 2000

   ''' <summary>
   ''' Both strings of a fresh entry are Nothing, which VB's = and &lt;&gt; treat as equal to an
   ''' empty string, so the emptiness tests below also hold for untouched entries.
   ''' </summary>
   Structure structDT
      Dim EntryNo As Integer
      Dim str_dtShiki As String
      Dim str_dtStory As String
   End Structure

   Public dtFumi(defineNumber) As structDT
   ''' <summary>
   ''' Scratch table that a dropped tag file is parsed into before its entries are merged into
   ''' dtFumi.
   ''' </summary>
   Public _importedEntries(defineNumber) As structDT

   Dim dtmNow As DateTime = DateTime.Now
   Dim r As New Random(dtmNow.Millisecond)
   ''' <summary>
   ''' Count of image files found by picCount; it bounds the right arrow and the random pick.
   ''' </summary>
   Dim intMaxPicNo As Integer = 0
   Public intNowViewNo As Integer = 0

   ''' <summary>
   ''' Factor applied to each image's natural size when it is drawn, either 1 or 0.75.
   ''' </summary>
   Dim magni As Double
   ''' <summary>
   ''' 0 for the full-size layout, 1 for the 75% layout; set by btn75 and restored from save.txt.
   ''' </summary>
   Dim btn75sw As Integer
   ''' <summary>
   ''' 0 for the 350-pixel-wide window, 1 for the 700-pixel one.
   ''' </summary>
   Dim btnextend As Integer

   ''' <summary>
   ''' Set to 1 only while a list click redraws an image, so showPic keeps the current list instead
   ''' of replacing it.
   ''' </summary>
   Dim intlboxClick As Integer = 0

   ''' <summary>
   ''' Downloads the numbered images in the range given by the two boxes into img_taizen, skipping
   ''' files already present, then shows a random image.
   ''' </summary>
   Private Sub btnGetImage_Click(sender As Object, e As EventArgs) Handles btnGetImage.Click

      Dim result As System.Net.HttpWebResponse = Nothing
      Dim wc As New System.Net.WebClient()
      ' Both buttons stay off until the loop ends, so a second download or the register form
      ' cannot start mid-run.
      btnGetImage.Enabled = False
      btnTouroku.Enabled = False

      ' ダウンロード用フォルダの作成
      If Not System.IO.Directory.Exists("./img_taizen") Then
         System.IO.Directory.CreateDirectory("./img_taizen")
      End If

      Dim tobeDownload As String
      tobeDownload = "http://www.shikihime-project.com/images/comics/comic_"

      ' A reversed range such as 8 to 3 is replaced by 1 to 1, not swapped.
      If CInt(mtxtGetImageNo1.Text) > CInt(mtxtGetImageNo2.Text) Then
         mtxtGetImageNo1.Text = 1
         mtxtGetImageNo2.Text = 1
      End If

      Dim readImageNo As Integer = CInt(mtxtGetImageNo1.Text)
      If readImageNo <= 0 Then
         readImageNo = 1
      End If

      For picNo = readImageNo To CInt(mtxtGetImageNo2.Text)

         'UIスレッド
         System.Windows.Forms.Application.DoEvents()

         Dim picName As String = ""
         Dim picUrl As String
         picName = No_Name(picNo)

         ' Only missing files are fetched, so running the same range again resumes where it
         ' stopped.
         If Not System.IO.File.Exists("./img_taizen/" & picName) Then

            '画像URL
            picUrl = tobeDownload & picName
            '画像ファイルをインターネットから読み込み
            Dim req As System.Net.HttpWebRequest =
                                  DirectCast(
                                   System.Net.WebRequest.Create(picUrl),
                                   System.Net.HttpWebRequest)

            Try

               ' GetResponse throws for error statuses such as 404, so the first number the server
               ' lacks ends the loop through the Catch; DownloadFile then makes its own request
               ' for the bytes.
               result = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)

               'HTTP応答
               wc.DownloadFile(picUrl, "./img_taizen/" & picName)
            Catch ex As System.Exception
               ' Any failure stops the loop but still reaches the wrap-up, so images already
               ' downloaded are kept and the completion message is shown.
               Exit For

            Finally
               'リソースを解放する
               If result IsNot Nothing Then
                  result.Close()
               End If
            End Try

            'Kickサーバ負担軽減処理
            System.Threading.Thread.Sleep(15)
         End If

      Next
      wc.Dispose()

      randomManga()

      MsgBox("画像取得完了")
      btnGetImage.Enabled = True
      btnTouroku.Enabled = True

   End Sub

   ''' <summary>
   ''' Parses text in the layout saveTag writes into dtFumi and clears the list box. Each block
   ''' after a "#tag" marker is split on CR alone, so every piece after the first still starts with
   ''' an LF, which Substring(1) drops.
   ''' </summary>
   Private Sub listboxshowTag(s As String)
      lbox_tag.Items.Clear()
      Dim sp As String()
      sp = Split(s, "#tag")
      Dim sp2 As String()
      Dim sp3 As String
      For i = 1 To sp.Length - 1
         sp2 = sp(i).Split(vbCr)
         ' For the block CRLF "5" CRLF "A" CRLF "x" CRLF "y" CRLF, the pieces are "", LF5, LFA,
         ' LFx, LFy, LF, so the name is "A" and the story loop covers pieces 3 to 4.
         sp3 = sp2(2).Substring(1)
         ' The slot is chosen by the number in piece 1.
         dtFumi(sp2(1)).str_dtShiki = sp3
         sp3 = ""
         ' The last piece holds only the LF after the final line, so the loop stops one short and
         ' joins the rest with CRLF, giving "x" CRLF "y". An empty story leaves one empty piece
         ' and an empty result.
         For iii = 3 To sp2.Length - 2
            sp3 = sp3 & sp2(iii).Substring(1)
            If iii = sp2.Length - 2 Then
               Exit For
            Else
               sp3 = sp3 & vbCr & vbLf
            End If
         Next
         dtFumi(sp2(1)).str_dtStory = sp3
      Next
   End Sub

   ''' <summary>
   ''' Order matters: init may override the defaults set here, and tags must be loaded before
   ''' randomManga so the first image shown gets its text in the list.
   ''' </summary>
   Private Sub MangaViewerForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

      ' The exit handler writes both tag.txt and save.txt, so changes made during the session
      ' persist on application exit.
      AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit


      picUpdate.ImageLocation = "./update-arrows.png"

      ' Converts minutes to milliseconds, so 2 becomes 120000; init replaces this when save.txt
      ' exists.
      timManga.Interval = CDbl(mtxtTimerminute.Text) * 60 * 1000

      magni = 1

      btn75sw = 0

      btnextend = 0

      init()

      If System.IO.File.Exists("./tag.txt") Then

         Dim sSS As StreamReader
         ' Read as Shift_JIS with CR LF lines, the layout saveTag writes.
         sSS = New StreamReader("./tag.txt", System.Text.Encoding.GetEncoding("shift_jis"))
         Dim stringSaveTag As String
         stringSaveTag = sSS.ReadToEnd()
         sSS.Close()
         listboxshowTag(stringSaveTag)

      End If

      randomManga()

   End Sub

   ''' <summary>
   ''' Restores settings from save.txt, one per CR-separated line: timer minutes, scale, 75% flag,
   ''' wide flag and always-on-top flag, in the order the exit handler writes them.
   ''' </summary>
   Private Sub init()
      If System.IO.File.Exists("./save.txt") Then
         Dim sSS As StreamReader
         sSS = New StreamReader("./save.txt", System.Text.Encoding.GetEncoding("shift_jis"))
         Dim stringSave As String
         stringSave = sSS.ReadToEnd()
         sSS.Close()
         ' Splitting on CR alone leaves an LF at the start of every later line, which is why the
         ' scale is read with Substring(1).
         Dim sp As String() = stringSave.Split(vbCr)
         mtxtTimerminute.Text = sp(0)
         ' Zero or less turns the slideshow off instead of setting an interval.
         If CInt(mtxtTimerminute.Text) <= 0 Then
            timManga.Enabled = False
         Else
            timManga.Interval = CInt(mtxtTimerminute.Text) * 60 * 1000
         End If
         magni = Double.Parse(sp(1).Substring(1))
         ' When the 75% flag is set, the saved scale is overridden with 0.75 and the control sizes
         ' match btn75's 75% layout.
         If CInt(sp(2)) = 1 Then
            magni = 0.75
            btn75sw = 1
            btn75.Text = "100%"
            Me.Height = 800
            picManga.Width = 225
            picManga.Height = 708
            lbox_tag.Height = 650
         End If

         If CInt(sp(3)) = 1 Then
            Me.Width = 700
            btnExtendSearch.Text = "<<"
            btnextend = 1
         End If

         If CInt(sp(4)) = 1 Then
            chkfront.Checked = True
            Me.TopMost = True
         End If
      End If
   End Sub

   ''' <summary>
   ''' Counts how many of the files 01.jpg to 1000.jpg exist. The result is a count, not the highest
   ''' number present, and it is recomputed on each right-arrow click and random pick so new
   ''' downloads are seen.
   ''' </summary>
   Private Sub picCount()

      intMaxPicNo = 0
      For i = 1 To 1000
         Dim picName As String = ""
         picName = No_Name(i)
         If System.IO.File.Exists("./img_taizen/" & picName) Then

            intMaxPicNo = intMaxPicNo + 1
         Else

         End If

      Next

   End Sub

   ''' <summary>
   ''' Maps an image number to its file name, padding only one-digit numbers: 7 gives "07.jpg", 42
   ''' gives "42.jpg" and 123 gives "123.jpg".
   ''' </summary>
   Private Function No_Name(i As Integer) As String

      No_Name = ""
      If i >= 100 Then
         No_Name = i.ToString & ".jpg"
      End If
      If i < 100 Then
         No_Name = i.ToString & ".jpg"
      End If
      If i < 10 Then
         No_Name = "0" & i.ToString & ".jpg"
      End If

   End Function

   ''' <summary>
   ''' Draws image i into a fresh bitmap and records it as current. Unless a list click is in
   ''' progress, it also replaces the list with that image's tag entry.
   ''' </summary>
   Public Sub showPic(i As Integer)

      If System.IO.Directory.Exists("./img_taizen") Then

         ' Nothing is drawn when image i is missing.
         If System.IO.File.Exists("./img_taizen/" & No_Name(i)) Then

            Dim picPath As String = ""
            Dim bmp As Bitmap
            Dim g As Graphics

            ' The bitmap takes the box's current size, so any part of the scaled image beyond it
            ' is cropped at the right and bottom. A 300 by 943 image at 0.75 becomes 225 by 707
            ' after CInt rounding, which fits the 75% box.
            bmp = New Bitmap(picManga.Width, picManga.Height)
            g = Graphics.FromImage(bmp)

            'No1
            picPath = "./img_taizen/" & No_Name(i)
            Dim photo As Image = Image.FromFile(picPath)


            Dim scaledWidth As Double = photo.Width * magni
            Dim scaledHeight As Double = photo.Height * magni

            g.DrawImage(photo, 0, 0, CInt(scaledWidth), CInt(scaledHeight))

            ' Disposing releases the file handle that Image.FromFile holds, so the file can be
            ' replaced or deleted while the program runs.
            photo.Dispose()

            g.Dispose()

            ' The old bitmap is disposed only after the box holds the new one, so the box never
            ' points at a disposed image.
            Dim oldImage As Image = picManga.Image
            picManga.Image = bmp
            If oldImage IsNot Nothing Then oldImage.Dispose()

            intNowViewNo = i

            mtxtViewImage.Text = intNowViewNo

            '2016/02/14 lboxクリック動作時に書き換えしない。
            If intlboxClick = 0 Then

               lbox_tag.Items.Clear()

               ' lbox_tag_Click parses the number back from this "No.n" CRLF layout, and
               ' MeasureItem counts its lines.
               Dim ss As String = "No." & intNowViewNo.ToString & vbCrLf & "式姫:" & dtFumi(intNowViewNo).str_dtShiki & vbCrLf & dtFumi(intNowViewNo).str_dtStory
               lbox_tag.Items.Add(ss)
            End If

         End If

      End If

   End Sub

   ''' <summary>
   ''' Goes back one image, stopping at image 1.
   ''' </summary>
   Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click

      If intNowViewNo = 1 Then
         Exit Sub
      End If

      showPic(intNowViewNo - 1)

   End Sub

   ''' <summary>
   ''' Recounts first, so the limit includes files downloaded since the last count.
   ''' </summary>
   Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click

      picCount()

      If intNowViewNo = intMaxPicNo Then
         Exit Sub
      End If

      showPic(intNowViewNo + 1)

   End Sub

   Private Sub timManga_Tick(sender As Object, e As EventArgs) Handles timManga.Tick
      randomManga()
   End Sub

   Private Sub randomManga()

      picCount()

      ' Next(n) returns 0 to n-1, so x lies in 1..n; with no images x is 1.
      Dim x As Integer = r.Next(intMaxPicNo) + 1
      showPic(x)

   End Sub

   ''' <summary>
   ''' Jumps to the typed image number when it is positive. It restarts the slideshow with the typed
   ''' minutes, or stops it for zero or less; empty boxes are left alone.
   ''' </summary>
   Private Sub picUpdate_Click(sender As Object, e As EventArgs) Handles picUpdate.Click

      If mtxtViewImage.Text <> "" Then
         If CInt(mtxtViewImage.Text) > 0 Then
            showPic(CInt(mtxtViewImage.Text))
         End If
      End If

      If mtxtTimerminute.Text <> "" Then
         If CInt(mtxtTimerminute.Text) > 0 Then
            timManga.Enabled = True
            timManga.Interval = CInt(mtxtTimerminute.Text) * 60 * 1000
         Else
            timManga.Enabled = False
         End If
      End If

   End Sub

   ''' <summary>
   ''' Switches between the 75% and 100% layouts, resizing the window, picture box and list
   ''' together, then redraws the current image at the new scale.
   ''' </summary>
   Private Sub btn75_Click(sender As Object, e As EventArgs) Handles btn75.Click

      If btn75sw = 0 Then

         magni = 0.75

         btn75sw = 1

         btn75.Text = "100%"
         Me.Height = 800
         picManga.Width = 225
         picManga.Height = 708
         lbox_tag.Height = 650
      ElseIf btn75sw = 1 Then
         magni = 1

         btn75sw = 0

         btn75.Text = "75%"
         Me.Height = 1050
         picManga.Width = 300
         picManga.Height = 943
         lbox_tag.Height = 880
      End If

      showPic(intNowViewNo)

   End Sub

   ''' <summary>
   ''' Stops the slideshow and disables this button before opening frmTouroku without blocking;
   ''' neither is turned back on here.
   ''' </summary>
   Private Sub btnTouroku_Click(sender As Object, e As EventArgs) Handles btnTouroku.Click

      Dim fTR As frmTouroku

      fTR = New frmTouroku

      btnTouroku.Enabled = False

      timManga.Enabled = False

      fTR.Show()

   End Sub

   ''' <summary>
   ''' Switches the window between 350 and 700 pixels wide and flips the button arrow to match.
   ''' </summary>
   Private Sub btnExtendSearch_Click(sender As Object, e As EventArgs) Handles btnExtendSearch.Click
      If btnextend = 0 Then

         Me.Width = 700

         btnExtendSearch.Text = "<<"

         btnextend = 1

      ElseIf btnextend = 1 Then

         Me.Width = 350

         btnExtendSearch.Text = ">>"

         btnextend = 0
      End If
   End Sub

   ''' <summary>
   ''' Reads the number after "No." on the first line of the selected entry; for "No.12" CRLF and so
   ''' on, that is 12.
   ''' </summary>
   Private Sub lbox_tag_Click(sender As Object, e As EventArgs) Handles lbox_tag.Click

      If lbox_tag.Text <> "" Then

         Dim sp() As String = lbox_tag.Text.Split(vbCr)
         Dim comicNo As Integer = CInt(sp(0).Substring(3))

         ' The flag keeps search results in the list while the image changes.
         intlboxClick = 1
         showPic(comicNo)
         intlboxClick = 0
         ' Set here as well because showPic leaves the current number unchanged when the file is
         ' missing.
         intNowViewNo = comicNo

      End If
   End Sub

   ''' <summary>
   ''' Paints unselected entries in black and the selected one in the state's foreground colour over
   ''' the background from DrawBackground, drawing the whole multi-line string from the item's
   ''' top-left corner.
   ''' </summary>
   Private Sub lbox_tag_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lbox_tag.DrawItem

      e.DrawBackground()

      If e.Index > -1 Then

         Dim b As Brush = Nothing

         Dim s As String = CType(sender, ListBox).Items(e.Index).ToString()

         If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then

            b = New SolidBrush(Color.Black)
         Else

            b = New SolidBrush(e.ForeColor)

         End If

         e.Graphics.DrawString(s, e.Font, b, e.Bounds.X, e.Bounds.Y)
         b.Dispose()

      End If

   End Sub

   ''' <summary>
   ''' Gives each entry 12 pixels per CR-separated line, so a three-line entry of number, name and
   ''' one story line is 36 pixels tall.
   ''' </summary>
   Private Sub lbox_tag_MeasureItem(sender As System.Object, e As System.Windows.Forms.MeasureItemEventArgs) Handles lbox_tag.MeasureItem

      Dim lb As ListBox = CType(sender, ListBox)

      Dim itemstr As String = CType(lb.Items(e.Index), String)
      Dim ss() As String = itemstr.Split(vbCr)
      Dim l As Integer = ss.Length

      e.ItemHeight = l * 12

   End Sub

   ''' <summary>
   ''' Lists every entry from 1 to 2000 whose name contains the typed text; an empty box just clears
   ''' the list.
   ''' </summary>
   Private Sub btnShikiSearch_Click(sender As Object, e As EventArgs) Handles btnShikiSearch.Click

      lbox_tag.Items.Clear()

      If txtShikihimeName.Text <> "" Then
         Dim sTxt As String = txtShikihimeName.Text
         For i = 1 To defineNumber
            If dtFumi(i).str_dtShiki <> "" Then
               Dim sp As String()
               ' Split yields more than one piece only when the text occurs, so "abc" split on "b"
               ' gives two pieces and matches.
               sp = Split(dtFumi(i).str_dtShiki, sTxt)
               If sp.Length > 1 Then
                  Dim ss As String = "No." & i.ToString & vbCrLf & "式姫:" & dtFumi(i).str_dtShiki & vbCrLf & dtFumi(i).str_dtStory
                  lbox_tag.Items.Add(ss)
               End If
            End If
         Next
      End If

   End Sub

   ''' <summary>
   ''' Writes each entry that has a name or a story as "#tag", number, name and story lines. A
   ''' multi-line story spans several lines, which the parsers rejoin because they read up to the
   ''' next marker.
   ''' </summary>
   Public Sub saveTag()

      Dim sw As New System.IO.StreamWriter("./tag.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))
      sw.NewLine = vbCrLf

      For i = 1 To defineNumber

         If dtFumi(i).str_dtShiki <> "" Or dtFumi(i).str_dtStory <> "" Then

            sw.WriteLine("#tag")
            sw.WriteLine(i.ToString)
            sw.WriteLine(dtFumi(i).str_dtShiki)
            sw.WriteLine(dtFumi(i).str_dtStory)
         End If

      Next

      sw.Close()

   End Sub

   ''' <summary>
   ''' Saves tags first, then the five settings lines that init reads back, and finally removes this
   ''' handler.
   ''' </summary>
   Private Sub Application_ApplicationExit(sender As Object, e As EventArgs)

      saveTag()

      Dim sw As New System.IO.StreamWriter("./save.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))
      sw.NewLine = vbCrLf

      If mtxtTimerminute.Text <> "" Then
         sw.WriteLine(mtxtTimerminute.Text)
      Else
         sw.WriteLine("0")
      End If

      ' The scale is written even in 75% mode, where init replaces it with 0.75 anyway.
      sw.WriteLine(magni.ToString)

      sw.WriteLine(btn75sw.ToString)

      sw.WriteLine(btnextend.ToString)

      If chkfront.Checked Then
         sw.WriteLine("1")
      Else
         sw.WriteLine("0")
      End If

      sw.Close()

      RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit


   End Sub

   Private Sub chkfront_CheckedChanged(sender As Object, e As EventArgs) Handles chkfront.CheckedChanged

      If chkfront.Checked Then
         Me.TopMost = True
      Else
         Me.TopMost = False
      End If

   End Sub

   ''' <summary>
   ''' Press point within the form, kept as a fixed grab offset while dragging.
   ''' </summary>
   Private MouseX As Integer
   Private MouseY As Integer
   Private Sub frm_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown

      If e.Button = Windows.Forms.MouseButtons.Left Then

         MouseX = e.X
         MouseY = e.Y

      End If

   End Sub

   ''' <summary>
   ''' e.X is relative to the form, which moves too, so adding the difference keeps the press point
   ''' under the cursor and lets the form be dragged by its background.
   ''' </summary>
   Private Sub frm_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

      If e.Button = Windows.Forms.MouseButtons.Left Then

         Me.Left = Me.Left + (e.X - MouseX)
         Me.Top = Me.Top + (e.Y - MouseY)

      End If

   End Sub

   ''' <summary>
   ''' Accepts a drop only when every dropped path is an existing file; otherwise Effect stays at
   ''' none and the drop is refused.
   ''' </summary>
   Private Sub lbox_tag_DragEnter(sender As Object, e As DragEventArgs) Handles lbox_tag.DragEnter

      If (e.Data.GetDataPresent(DataFormats.FileDrop) = False) Then
         Exit Sub
      End If

      Dim fs As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
      Dim file As String
      For Each file In fs
         If Not System.IO.File.Exists(file) Then

            Exit Sub
         End If
      Next file

      e.Effect = DragDropEffects.Copy

   End Sub

   ''' <summary>
   ''' Reads only the first dropped file, which must start with the "#tag" marker that saveTag files
   ''' begin with.
   ''' </summary>
   Private Sub lbox_tag_DragDrop(sender As Object, e As DragEventArgs) Handles lbox_tag.DragDrop

      Dim fs As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())

      Dim sr As New IO.StreamReader(fs(0), System.Text.Encoding.GetEncoding("shift_jis"))

      Dim txt As String = sr.ReadToEnd()
      If txt.StartsWith("#tag") Then

         Dim sp As String()
         sp = Split(txt, "#tag")
         Dim sp2 As String()
         Dim sp3 As String
         ' Clearing resets every slot's strings to Nothing, so entries from an earlier drop cannot
         ' leak into this merge.
         Array.Clear(_importedEntries, 0, _importedEntries.Length)
         ' Uses the same block parsing as listboxshowTag, into the scratch table.
         For i = 1 To sp.Count - 1
            sp2 = sp(i).Split(vbCr)
            sp3 = sp2(2).Substring(1)
            _importedEntries(sp2(1)).str_dtShiki = sp3
            sp3 = ""
            For iii = 3 To sp2.Length - 2
               sp3 = sp3 & sp2(iii).Substring(1)
               If iii = sp2.Length - 2 Then
                  Exit For
               Else
                  sp3 = sp3 & vbCr & vbLf
               End If
            Next
            _importedEntries(sp2(1)).str_dtStory = sp3
         Next


         ' Stays 0 until the first conflict, then becomes 1 to overwrite or -1 to keep; that
         ' single answer applies to every later conflicting name and story.
         Dim overwriteAnswer As Integer = 0
         For i = 1 To defineNumber

            ' Fields present only locally are kept, and fields present only in the file fill the
            ' empty local ones.
            If dtFumi(i).str_dtShiki <> "" And _importedEntries(i).str_dtShiki = "" Then
               'pas
            End If
            If dtFumi(i).str_dtShiki = "" And _importedEntries(i).str_dtShiki <> "" Then
               dtFumi(i).str_dtShiki = _importedEntries(i).str_dtShiki
            End If

            If dtFumi(i).str_dtStory <> "" And _importedEntries(i).str_dtStory = "" Then
               'paa
            End If
            If dtFumi(i).str_dtStory = "" And _importedEntries(i).str_dtStory <> "" Then
               dtFumi(i).str_dtStory = _importedEntries(i).str_dtStory
            End If

            ' Any empty field has been filled by this point, so this only fires for two different
            ' non-empty values.
            If dtFumi(i).str_dtShiki <> "" And _importedEntries(i).str_dtShiki <> "" And dtFumi(i).str_dtShiki <> _importedEntries(i).str_dtShiki Then
               If overwriteAnswer = 0 Then
                  Dim result = Windows.Forms.MessageBox.Show("被っているデータは上書きする？", Application.ProductName, MessageBoxButtons.OKCancel)
                  If result = System.Windows.Forms.DialogResult.OK Then
                     overwriteAnswer = 1
                  Else

                     overwriteAnswer = -1
                  End If
               End If

               If overwriteAnswer = 1 Then
                  dtFumi(i).str_dtShiki = _importedEntries(i).str_dtShiki
               End If

            End If

            If dtFumi(i).str_dtStory <> "" And _importedEntries(i).str_dtStory <> "" And dtFumi(i).str_dtStory <> _importedEntries(i).str_dtStory Then
               If overwriteAnswer = 0 Then
                  Dim result = Windows.Forms.MessageBox.Show("被っているデータは上書きする？", Application.ProductName, MessageBoxButtons.OKCancel)
                  If result = System.Windows.Forms.DialogResult.OK Then
                     overwriteAnswer = 1
                  Else

                     overwriteAnswer = -1
                  End If
               End If
               If overwriteAnswer = 1 Then
                  dtFumi(i).str_dtStory = _importedEntries(i).str_dtStory
               End If
            End If

         Next

         MessageBox.Show("成功")

         ' Saves at once, so the merged tags are on disk before the application exits.
         saveTag()

      Else

         MessageBox.Show("タグテキストじゃないよ")

      End If

      sr.Close()

   End Sub

End Class
