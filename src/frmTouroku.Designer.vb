<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTouroku
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.labMangaNo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtStory = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lab_state = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtTag
        '
        Me.txtTag.Location = New System.Drawing.Point(14, 59)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(266, 19)
        Me.txtTag.TabIndex = 0
        '
        'labMangaNo
        '
        Me.labMangaNo.AutoSize = True
        Me.labMangaNo.Location = New System.Drawing.Point(12, 13)
        Me.labMangaNo.Name = "labMangaNo"
        Me.labMangaNo.Size = New System.Drawing.Size(68, 12)
        Me.labMangaNo.TabIndex = 1
        Me.labMangaNo.Text = "漫画ナンバー"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(172, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "式姫タグ（例：九尾.輝夜.....順不同）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "お話説明"
        '
        'txtStory
        '
        Me.txtStory.Location = New System.Drawing.Point(16, 101)
        Me.txtStory.Multiline = True
        Me.txtStory.Name = "txtStory"
        Me.txtStory.Size = New System.Drawing.Size(264, 123)
        Me.txtStory.TabIndex = 4
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(16, 250)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 5
        Me.btnAdd.Text = "登録"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(205, 250)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "閉じる"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lab_state
        '
        Me.lab_state.AutoSize = True
        Me.lab_state.Location = New System.Drawing.Point(16, 232)
        Me.lab_state.Name = "lab_state"
        Me.lab_state.Size = New System.Drawing.Size(50, 12)
        Me.lab_state.TabIndex = 9
        Me.lab_state.Text = "ステータス"
        '
        'frmTouroku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.lab_state)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.txtStory)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.labMangaNo)
        Me.Controls.Add(Me.txtTag)
        Me.Name = "frmTouroku"
        Me.Text = "タグ登録編集"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTag As System.Windows.Forms.TextBox
    Friend WithEvents labMangaNo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtStory As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lab_state As System.Windows.Forms.Label
End Class
