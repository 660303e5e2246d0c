''' <summary>
''' Edits the tag and story of frm's current entry, writes them back to frm.dtFumi on Add, and
''' returns control to frm on close.
''' </summary>
Public Class frmTouroku
    Sub New()

        Me.InitializeComponent()
        If frm.chkfront.Checked = True Then
            Me.TopMost = True
        End If

        lab_state.Text = "ステータス"
        labMangaNo.Text = "No." & frm.intNowViewNo.ToString
        txtTag.Text = frm.dtFumi(frm.intNowViewNo).str_dtShiki
        txtStory.Text = frm.dtFumi(frm.intNowViewNo).str_dtStory
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs however the form closes, whether by btnExit or the window's close box, so frm's
    ''' register button, picture and timer are always restored.
    ''' </summary>
    Private Sub CloseTouroku() Handles MyBase.FormClosed
        frm.btnTouroku.Enabled = True
        frm.showPic(frm.intNowViewNo)
        frm.timManga.Enabled = True

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' If both boxes are empty, the stored values are kept, but the status line and saveTag
        ' below still run.
        If txtTag.Text <> "" Or txtStory.Text <> "" Then
            frm.dtFumi(frm.intNowViewNo).str_dtShiki = txtTag.Text
            frm.dtFumi(frm.intNowViewNo).str_dtStory = txtStory.Text
        End If
        lab_state.Text = "成功:" & txtTag.Text
        frm.saveTag()
    End Sub

End Class
