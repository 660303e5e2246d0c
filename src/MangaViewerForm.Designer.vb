<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MangaViewerForm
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
      Me.components = New System.ComponentModel.Container()
      Me.btnGetImage = New System.Windows.Forms.Button()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.mtxtGetImageNo1 = New System.Windows.Forms.MaskedTextBox()
      Me.mtxtGetImageNo2 = New System.Windows.Forms.MaskedTextBox()
      Me.mtxtViewImage = New System.Windows.Forms.MaskedTextBox()
      Me.picManga = New System.Windows.Forms.PictureBox()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.mtxtTimerminute = New System.Windows.Forms.MaskedTextBox()
      Me.Label5 = New System.Windows.Forms.Label()
      Me.timManga = New System.Windows.Forms.Timer(Me.components)
      Me.btnRight = New System.Windows.Forms.Button()
      Me.btnLeft = New System.Windows.Forms.Button()
      Me.picUpdate = New System.Windows.Forms.PictureBox()
      Me.btn75 = New System.Windows.Forms.Button()
      Me.btnTouroku = New System.Windows.Forms.Button()
      Me.pan_search = New System.Windows.Forms.Panel()
      Me.btnShikiSearch = New System.Windows.Forms.Button()
      Me.txtShikihimeName = New System.Windows.Forms.TextBox()
      Me.lbox_tag = New System.Windows.Forms.ListBox()
      Me.btnExtendSearch = New System.Windows.Forms.Button()
      Me.chkfront = New System.Windows.Forms.CheckBox()
      CType(Me.picManga, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.picUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.pan_search.SuspendLayout()
      Me.SuspendLayout()
      '
      'btnGetImage
      '
      Me.btnGetImage.Location = New System.Drawing.Point(184, 31)
      Me.btnGetImage.Name = "btnGetImage"
      Me.btnGetImage.Size = New System.Drawing.Size(130, 23)
      Me.btnGetImage.TabIndex = 0
      Me.btnGetImage.Text = "Get Image"
      Me.btnGetImage.UseVisualStyleBackColor = True
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(254, 9)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(17, 12)
      Me.Label1.TabIndex = 3
      Me.Label1.Text = "～"
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(182, 9)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(21, 12)
      Me.Label2.TabIndex = 4
      Me.Label2.Text = "No."
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(12, 9)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(50, 12)
      Me.Label3.TabIndex = 5
      Me.Label3.Text = "View No."
      '
      'mtxtGetImageNo1
      '
      Me.mtxtGetImageNo1.Location = New System.Drawing.Point(209, 6)
      Me.mtxtGetImageNo1.Mask = "9999"
      Me.mtxtGetImageNo1.Name = "mtxtGetImageNo1"
      Me.mtxtGetImageNo1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
      Me.mtxtGetImageNo1.Size = New System.Drawing.Size(39, 19)
      Me.mtxtGetImageNo1.TabIndex = 7
      Me.mtxtGetImageNo1.Text = "1"
      Me.mtxtGetImageNo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      '
      'mtxtGetImageNo2
      '
      Me.mtxtGetImageNo2.Location = New System.Drawing.Point(275, 6)
      Me.mtxtGetImageNo2.Mask = "9999"
      Me.mtxtGetImageNo2.Name = "mtxtGetImageNo2"
      Me.mtxtGetImageNo2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
      Me.mtxtGetImageNo2.Size = New System.Drawing.Size(39, 19)
      Me.mtxtGetImageNo2.TabIndex = 8
      Me.mtxtGetImageNo2.Text = "1000"
      Me.mtxtGetImageNo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      '
      'mtxtViewImage
      '
      Me.mtxtViewImage.Location = New System.Drawing.Point(68, 6)
      Me.mtxtViewImage.Mask = "9999"
      Me.mtxtViewImage.Name = "mtxtViewImage"
      Me.mtxtViewImage.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
      Me.mtxtViewImage.Size = New System.Drawing.Size(39, 19)
      Me.mtxtViewImage.TabIndex = 9
      '
      'picManga
      '
      Me.picManga.Location = New System.Drawing.Point(20, 60)
      Me.picManga.Name = "picManga"
      Me.picManga.Size = New System.Drawing.Size(300, 943)
      Me.picManga.TabIndex = 10
      Me.picManga.TabStop = False
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(12, 36)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(49, 12)
      Me.Label4.TabIndex = 11
      Me.Label4.Text = "Timer m:"
      '
      'mtxtTimerminute
      '
      Me.mtxtTimerminute.Location = New System.Drawing.Point(68, 33)
      Me.mtxtTimerminute.Mask = "99"
      Me.mtxtTimerminute.Name = "mtxtTimerminute"
      Me.mtxtTimerminute.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
      Me.mtxtTimerminute.Size = New System.Drawing.Size(39, 19)
      Me.mtxtTimerminute.TabIndex = 12
      Me.mtxtTimerminute.Text = "1"
      Me.mtxtTimerminute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.Location = New System.Drawing.Point(113, 36)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(17, 12)
      Me.Label5.TabIndex = 13
      Me.Label5.Text = "分"
      '
      'timManga
      '
      Me.timManga.Enabled = True
      Me.timManga.Interval = 10
      '
      'btnRight
      '
      Me.btnRight.Location = New System.Drawing.Point(320, 480)
      Me.btnRight.Name = "btnRight"
      Me.btnRight.Size = New System.Drawing.Size(25, 100)
      Me.btnRight.TabIndex = 14
      Me.btnRight.Text = ">"
      Me.btnRight.UseVisualStyleBackColor = True
      '
      'btnLeft
      '
      Me.btnLeft.Location = New System.Drawing.Point(-5, 480)
      Me.btnLeft.Name = "btnLeft"
      Me.btnLeft.Size = New System.Drawing.Size(25, 100)
      Me.btnLeft.TabIndex = 15
      Me.btnLeft.Text = "<"
      Me.btnLeft.UseVisualStyleBackColor = True
      '
      'picUpdate
      '
      Me.picUpdate.Location = New System.Drawing.Point(115, 7)
      Me.picUpdate.Name = "picUpdate"
      Me.picUpdate.Size = New System.Drawing.Size(16, 16)
      Me.picUpdate.TabIndex = 16
      Me.picUpdate.TabStop = False
      '
      'btn75
      '
      Me.btn75.Location = New System.Drawing.Point(138, 13)
      Me.btn75.Name = "btn75"
      Me.btn75.Size = New System.Drawing.Size(38, 35)
      Me.btn75.TabIndex = 17
      Me.btn75.Text = "75%"
      Me.btn75.UseVisualStyleBackColor = True
      '
      'btnTouroku
      '
      Me.btnTouroku.Location = New System.Drawing.Point(360, 2)
      Me.btnTouroku.Name = "btnTouroku"
      Me.btnTouroku.Size = New System.Drawing.Size(75, 23)
      Me.btnTouroku.TabIndex = 18
      Me.btnTouroku.Text = "登録呼出"
      Me.btnTouroku.UseVisualStyleBackColor = True
      '
      'pan_search
      '
      Me.pan_search.Controls.Add(Me.btnShikiSearch)
      Me.pan_search.Controls.Add(Me.txtShikihimeName)
      Me.pan_search.Controls.Add(Me.lbox_tag)
      Me.pan_search.Location = New System.Drawing.Point(360, 60)
      Me.pan_search.Name = "pan_search"
      Me.pan_search.Size = New System.Drawing.Size(300, 943)
      Me.pan_search.TabIndex = 19
      '
      'btnShikiSearch
      '
      Me.btnShikiSearch.Location = New System.Drawing.Point(95, 28)
      Me.btnShikiSearch.Name = "btnShikiSearch"
      Me.btnShikiSearch.Size = New System.Drawing.Size(75, 23)
      Me.btnShikiSearch.TabIndex = 4
      Me.btnShikiSearch.Text = "式姫検索"
      Me.btnShikiSearch.UseVisualStyleBackColor = True
      '
      'txtShikihimeName
      '
      Me.txtShikihimeName.Location = New System.Drawing.Point(4, 30)
      Me.txtShikihimeName.Name = "txtShikihimeName"
      Me.txtShikihimeName.Size = New System.Drawing.Size(83, 19)
      Me.txtShikihimeName.TabIndex = 3
      '
      'lbox_tag
      '
      Me.lbox_tag.AllowDrop = True
      Me.lbox_tag.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
      Me.lbox_tag.FormattingEnabled = True
      Me.lbox_tag.ItemHeight = 12
      Me.lbox_tag.Location = New System.Drawing.Point(3, 59)
      Me.lbox_tag.Name = "lbox_tag"
      Me.lbox_tag.Size = New System.Drawing.Size(294, 880)
      Me.lbox_tag.TabIndex = 2
      '
      'btnExtendSearch
      '
      Me.btnExtendSearch.Location = New System.Drawing.Point(320, 31)
      Me.btnExtendSearch.Name = "btnExtendSearch"
      Me.btnExtendSearch.Size = New System.Drawing.Size(25, 23)
      Me.btnExtendSearch.TabIndex = 20
      Me.btnExtendSearch.Text = ">>"
      Me.btnExtendSearch.UseVisualStyleBackColor = True
      '
      'chkfront
      '
      Me.chkfront.AutoSize = True
      Me.chkfront.Location = New System.Drawing.Point(322, 7)
      Me.chkfront.Name = "chkfront"
      Me.chkfront.Size = New System.Drawing.Size(32, 16)
      Me.chkfront.TabIndex = 21
      Me.chkfront.Text = "　"
      Me.chkfront.UseVisualStyleBackColor = True
      '
      'MangaViewerForm
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(692, 1023)
      Me.Controls.Add(Me.chkfront)
      Me.Controls.Add(Me.btnExtendSearch)
      Me.Controls.Add(Me.pan_search)
      Me.Controls.Add(Me.btnTouroku)
      Me.Controls.Add(Me.btn75)
      Me.Controls.Add(Me.picUpdate)
      Me.Controls.Add(Me.btnLeft)
      Me.Controls.Add(Me.btnRight)
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.mtxtTimerminute)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.picManga)
      Me.Controls.Add(Me.mtxtViewImage)
      Me.Controls.Add(Me.mtxtGetImageNo2)
      Me.Controls.Add(Me.mtxtGetImageNo1)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.btnGetImage)
      Me.Name = "MangaViewerForm"
      Me.Text = "Form1"
      CType(Me.picManga, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.picUpdate, System.ComponentModel.ISupportInitialize).EndInit()
      Me.pan_search.ResumeLayout(False)
      Me.pan_search.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents btnGetImage As System.Windows.Forms.Button
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents mtxtGetImageNo1 As System.Windows.Forms.MaskedTextBox
   Friend WithEvents mtxtGetImageNo2 As System.Windows.Forms.MaskedTextBox
   Friend WithEvents mtxtViewImage As System.Windows.Forms.MaskedTextBox
   Friend WithEvents picManga As System.Windows.Forms.PictureBox
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents mtxtTimerminute As System.Windows.Forms.MaskedTextBox
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents timManga As System.Windows.Forms.Timer
   Friend WithEvents btnRight As System.Windows.Forms.Button
   Friend WithEvents btnLeft As System.Windows.Forms.Button
   Friend WithEvents picUpdate As System.Windows.Forms.PictureBox
   Friend WithEvents btn75 As System.Windows.Forms.Button
   Friend WithEvents btnTouroku As System.Windows.Forms.Button
   Friend WithEvents pan_search As System.Windows.Forms.Panel
   Friend WithEvents btnExtendSearch As System.Windows.Forms.Button
   Friend WithEvents lbox_tag As System.Windows.Forms.ListBox
   Friend WithEvents btnShikiSearch As System.Windows.Forms.Button
   Friend WithEvents txtShikihimeName As System.Windows.Forms.TextBox
   Friend WithEvents chkfront As System.Windows.Forms.CheckBox

End Class
