<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class taoBlockData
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(taoBlockData))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblmsg = New System.Windows.Forms.Label()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.butDelete = New System.Windows.Forms.Button()
        Me.butProgSave = New System.Windows.Forms.Button()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.cmbFileBlock = New System.Windows.Forms.ComboBox()
        Me.txtBlockData = New System.Windows.Forms.TextBox()
        Me.chkNewFile = New System.Windows.Forms.CheckBox()
        Me.butFileOpen = New System.Windows.Forms.Button()
        Me.txtRegName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.butFileSave = New System.Windows.Forms.Button()
        Me.cmbBlock = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.butImageSave = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblmsg)
        Me.Panel1.Controls.Add(Me.butCancel)
        Me.Panel1.Controls.Add(Me.butOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 519)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 42)
        Me.Panel1.TabIndex = 8
        '
        'lblmsg
        '
        Me.lblmsg.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblmsg.Location = New System.Drawing.Point(12, 7)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(509, 28)
        Me.lblmsg.TabIndex = 10
        Me.lblmsg.Text = "Label2"
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(527, 7)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(101, 26)
        Me.butCancel.TabIndex = 9
        Me.butCancel.Text = "キャンセル"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(636, 7)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(101, 26)
        Me.butOK.TabIndex = 8
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtComment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.butDelete)
        Me.SplitContainer1.Panel1.Controls.Add(Me.butProgSave)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButton2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButton1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbFileBlock)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtBlockData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkNewFile)
        Me.SplitContainer1.Panel1.Controls.Add(Me.butFileOpen)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtRegName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFileName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.butFileSave)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbBlock)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.butImageSave)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(744, 509)
        Me.SplitContainer1.SplitterDistance = 337
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(89, 164)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(233, 20)
        Me.txtComment.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 167)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "コメント"
        '
        'butDelete
        '
        Me.butDelete.Location = New System.Drawing.Point(35, 254)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(87, 25)
        Me.butDelete.TabIndex = 16
        Me.butDelete.TabStop = False
        Me.butDelete.Text = "削除"
        Me.butDelete.UseVisualStyleBackColor = True
        '
        'butProgSave
        '
        Me.butProgSave.Location = New System.Drawing.Point(189, 256)
        Me.butProgSave.Name = "butProgSave"
        Me.butProgSave.Size = New System.Drawing.Size(136, 25)
        Me.butProgSave.TabIndex = 13
        Me.butProgSave.Text = "ドキュメント登録"
        Me.butProgSave.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(23, 230)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton2.TabIndex = 15
        Me.RadioButton2.Text = "ファイルデータ"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(23, 206)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton1.TabIndex = 14
        Me.RadioButton1.Text = "実行プログラム"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'cmbFileBlock
        '
        Me.cmbFileBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFileBlock.FormattingEnabled = True
        Me.cmbFileBlock.Location = New System.Drawing.Point(14, 108)
        Me.cmbFileBlock.Name = "cmbFileBlock"
        Me.cmbFileBlock.Size = New System.Drawing.Size(308, 21)
        Me.cmbFileBlock.TabIndex = 6
        '
        'txtBlockData
        '
        Me.txtBlockData.Location = New System.Drawing.Point(14, 287)
        Me.txtBlockData.Multiline = True
        Me.txtBlockData.Name = "txtBlockData"
        Me.txtBlockData.ReadOnly = True
        Me.txtBlockData.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBlockData.Size = New System.Drawing.Size(313, 208)
        Me.txtBlockData.TabIndex = 17
        Me.txtBlockData.TabStop = False
        '
        'chkNewFile
        '
        Me.chkNewFile.AutoSize = True
        Me.chkNewFile.Location = New System.Drawing.Point(243, 57)
        Me.chkNewFile.Name = "chkNewFile"
        Me.chkNewFile.Size = New System.Drawing.Size(54, 17)
        Me.chkNewFile.TabIndex = 2
        Me.chkNewFile.Text = "新規"
        Me.chkNewFile.UseVisualStyleBackColor = True
        '
        'butFileOpen
        '
        Me.butFileOpen.Location = New System.Drawing.Point(300, 54)
        Me.butFileOpen.Name = "butFileOpen"
        Me.butFileOpen.Size = New System.Drawing.Size(23, 21)
        Me.butFileOpen.TabIndex = 3
        Me.butFileOpen.Text = "..."
        Me.butFileOpen.UseVisualStyleBackColor = True
        '
        'txtRegName
        '
        Me.txtRegName.Location = New System.Drawing.Point(187, 137)
        Me.txtRegName.Name = "txtRegName"
        Me.txtRegName.Size = New System.Drawing.Size(136, 20)
        Me.txtRegName.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(104, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "登録ﾃﾞｰﾀ名"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(14, 81)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(308, 20)
        Me.txtFileName.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 65)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "ﾌﾞﾛｯｸﾃﾞｰﾀﾌｧｲﾙ名"
        '
        'butFileSave
        '
        Me.butFileSave.Location = New System.Drawing.Point(187, 189)
        Me.butFileSave.Name = "butFileSave"
        Me.butFileSave.Size = New System.Drawing.Size(136, 25)
        Me.butFileSave.TabIndex = 11
        Me.butFileSave.Text = "ファイル登録"
        Me.butFileSave.UseVisualStyleBackColor = True
        '
        'cmbBlock
        '
        Me.cmbBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBlock.FormattingEnabled = True
        Me.cmbBlock.Location = New System.Drawing.Point(16, 26)
        Me.cmbBlock.Name = "cmbBlock"
        Me.cmbBlock.Size = New System.Drawing.Size(308, 21)
        Me.cmbBlock.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(161, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "ドキュメントﾌﾞﾛｯｸ名ﾘｽﾄ"
        '
        'butImageSave
        '
        Me.butImageSave.Location = New System.Drawing.Point(189, 224)
        Me.butImageSave.Name = "butImageSave"
        Me.butImageSave.Size = New System.Drawing.Size(136, 25)
        Me.butImageSave.TabIndex = 12
        Me.butImageSave.Text = "画像保存"
        Me.butImageSave.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(402, 509)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'taoBlockData
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(744, 561)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(760, 600)
        Me.MinimumSize = New System.Drawing.Size(760, 600)
        Me.Name = "taoBlockData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlockData"
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents butImageSave As System.Windows.Forms.Button
    Friend WithEvents butFileSave As System.Windows.Forms.Button
    Friend WithEvents cmbBlock As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRegName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBlockData As System.Windows.Forms.TextBox
    Friend WithEvents chkNewFile As System.Windows.Forms.CheckBox
    Friend WithEvents butFileOpen As System.Windows.Forms.Button
    Friend WithEvents cmbFileBlock As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents butProgSave As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblmsg As System.Windows.Forms.Label
End Class
