<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class taoStyleIni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(taoStyleIni))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.prnpaper = New System.Windows.Forms.TabPage()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lblOutPaperSize = New System.Windows.Forms.Label()
        Me.butCustomPaper = New System.Windows.Forms.Button()
        Me.cmbOutPaper = New System.Windows.Forms.ComboBox()
        Me.lblOutPaper = New System.Windows.Forms.Label()
        Me.cmbOutPrinter = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMarginB = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMarginR = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMarginT = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMarginL = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.RadioButYoko = New System.Windows.Forms.RadioButton()
        Me.RadioButTate = New System.Windows.Forms.RadioButton()
        Me.txtPaperH = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPaperw = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbEMPaper = New System.Windows.Forms.ComboBox()
        Me.lblEMPaper = New System.Windows.Forms.Label()
        Me.txtMarginBottom = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtMarginRight = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMarginLeft = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtMarginTop = New System.Windows.Forms.TextBox()
        Me.txtprnH = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtprnW = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbEMPrinter = New System.Windows.Forms.ComboBox()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.fnt = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtPenWidth = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtSpace = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtChain = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtDash = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtDot = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.fontItalic = New System.Windows.Forms.RadioButton()
        Me.fontBold = New System.Windows.Forms.RadioButton()
        Me.fontRegular = New System.Windows.Forms.RadioButton()
        Me.FontSize = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbMainFont = New System.Windows.Forms.ComboBox()
        Me.header = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.HeaderRadioButton3 = New System.Windows.Forms.RadioButton()
        Me.HeaderRadioButton2 = New System.Windows.Forms.RadioButton()
        Me.HeaderRadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtHeaderLineBrs = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtHeaderLineWidth = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtHeaderStyle = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtHeaderText = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.HeaderItalic = New System.Windows.Forms.RadioButton()
        Me.HeaderBold = New System.Windows.Forms.RadioButton()
        Me.HeaderRegular = New System.Windows.Forms.RadioButton()
        Me.HeaderSize = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbHeaderFont = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.footer = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.footerRadioButton3 = New System.Windows.Forms.RadioButton()
        Me.footerRadioButton2 = New System.Windows.Forms.RadioButton()
        Me.footerRadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtFooterLineBrs = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtFooterLineWidth = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtFooterStyle = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtFooterText = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FooterItalic = New System.Windows.Forms.RadioButton()
        Me.FooterBold = New System.Windows.Forms.RadioButton()
        Me.FooterRegular = New System.Windows.Forms.RadioButton()
        Me.cmbFooterFont = New System.Windows.Forms.ComboBox()
        Me.FooterSize = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.sheet = New System.Windows.Forms.TabPage()
        Me.butPageEndBlock = New System.Windows.Forms.Button()
        Me.txtPageEndSheet = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.butPageTopBlock = New System.Windows.Forms.Button()
        Me.txtPageTopSheet = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.reg = New System.Windows.Forms.TabPage()
        Me.txtSaveComment = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.chkNewFile = New System.Windows.Forms.CheckBox()
        Me.txtStyleName = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmdFileOpen = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkPrinter = New System.Windows.Forms.CheckBox()
        Me.butStyleReg = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmbIniList = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtStyleFileName = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.butStyleOpen = New System.Windows.Forms.Button()
        Me.butStyleDel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.prnpaper.SuspendLayout()
        Me.fnt.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.header.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.footer.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.sheet.SuspendLayout()
        Me.reg.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.prnpaper)
        Me.TabControl1.Controls.Add(Me.fnt)
        Me.TabControl1.Controls.Add(Me.header)
        Me.TabControl1.Controls.Add(Me.footer)
        Me.TabControl1.Controls.Add(Me.sheet)
        Me.TabControl1.Controls.Add(Me.reg)
        Me.TabControl1.Location = New System.Drawing.Point(13, 120)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(450, 381)
        Me.TabControl1.TabIndex = 0
        '
        'prnpaper
        '
        Me.prnpaper.Controls.Add(Me.Label43)
        Me.prnpaper.Controls.Add(Me.lblOutPaperSize)
        Me.prnpaper.Controls.Add(Me.butCustomPaper)
        Me.prnpaper.Controls.Add(Me.cmbOutPaper)
        Me.prnpaper.Controls.Add(Me.lblOutPaper)
        Me.prnpaper.Controls.Add(Me.cmbOutPrinter)
        Me.prnpaper.Controls.Add(Me.Label2)
        Me.prnpaper.Controls.Add(Me.txtMarginB)
        Me.prnpaper.Controls.Add(Me.Label4)
        Me.prnpaper.Controls.Add(Me.txtMarginR)
        Me.prnpaper.Controls.Add(Me.Label5)
        Me.prnpaper.Controls.Add(Me.txtMarginT)
        Me.prnpaper.Controls.Add(Me.Label6)
        Me.prnpaper.Controls.Add(Me.txtMarginL)
        Me.prnpaper.Controls.Add(Me.Label7)
        Me.prnpaper.Controls.Add(Me.Label3)
        Me.prnpaper.Controls.Add(Me.Label30)
        Me.prnpaper.Controls.Add(Me.RadioButYoko)
        Me.prnpaper.Controls.Add(Me.RadioButTate)
        Me.prnpaper.Controls.Add(Me.txtPaperH)
        Me.prnpaper.Controls.Add(Me.Label15)
        Me.prnpaper.Controls.Add(Me.txtPaperw)
        Me.prnpaper.Controls.Add(Me.Label16)
        Me.prnpaper.Controls.Add(Me.cmbEMPaper)
        Me.prnpaper.Controls.Add(Me.lblEMPaper)
        Me.prnpaper.Controls.Add(Me.txtMarginBottom)
        Me.prnpaper.Controls.Add(Me.Label19)
        Me.prnpaper.Controls.Add(Me.txtMarginRight)
        Me.prnpaper.Controls.Add(Me.Label20)
        Me.prnpaper.Controls.Add(Me.Label21)
        Me.prnpaper.Controls.Add(Me.txtMarginLeft)
        Me.prnpaper.Controls.Add(Me.Label22)
        Me.prnpaper.Controls.Add(Me.txtMarginTop)
        Me.prnpaper.Controls.Add(Me.txtprnH)
        Me.prnpaper.Controls.Add(Me.Label17)
        Me.prnpaper.Controls.Add(Me.txtprnW)
        Me.prnpaper.Controls.Add(Me.Label18)
        Me.prnpaper.Controls.Add(Me.cmbEMPrinter)
        Me.prnpaper.Controls.Add(Me.lblPrinter)
        Me.prnpaper.Location = New System.Drawing.Point(4, 23)
        Me.prnpaper.Name = "prnpaper"
        Me.prnpaper.Padding = New System.Windows.Forms.Padding(3)
        Me.prnpaper.Size = New System.Drawing.Size(442, 354)
        Me.prnpaper.TabIndex = 0
        Me.prnpaper.Tag = "1"
        Me.prnpaper.Text = "プリンタと用紙"
        Me.prnpaper.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(76, 161)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(21, 13)
        Me.Label43.TabIndex = 8
        Me.Label43.Text = "左"
        '
        'lblOutPaperSize
        '
        Me.lblOutPaperSize.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblOutPaperSize.Location = New System.Drawing.Point(17, 64)
        Me.lblOutPaperSize.Name = "lblOutPaperSize"
        Me.lblOutPaperSize.Size = New System.Drawing.Size(397, 49)
        Me.lblOutPaperSize.TabIndex = 4
        Me.lblOutPaperSize.Text = "Label43"
        '
        'butCustomPaper
        '
        Me.butCustomPaper.Location = New System.Drawing.Point(22, 208)
        Me.butCustomPaper.Name = "butCustomPaper"
        Me.butCustomPaper.Size = New System.Drawing.Size(103, 25)
        Me.butCustomPaper.TabIndex = 18
        Me.butCustomPaper.Text = "カスタム..."
        Me.butCustomPaper.UseVisualStyleBackColor = True
        '
        'cmbOutPaper
        '
        Me.cmbOutPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutPaper.FormattingEnabled = True
        Me.cmbOutPaper.Location = New System.Drawing.Point(110, 37)
        Me.cmbOutPaper.Name = "cmbOutPaper"
        Me.cmbOutPaper.Size = New System.Drawing.Size(307, 21)
        Me.cmbOutPaper.TabIndex = 3
        '
        'lblOutPaper
        '
        Me.lblOutPaper.AutoSize = True
        Me.lblOutPaper.Location = New System.Drawing.Point(15, 40)
        Me.lblOutPaper.Name = "lblOutPaper"
        Me.lblOutPaper.Size = New System.Drawing.Size(35, 13)
        Me.lblOutPaper.TabIndex = 2
        Me.lblOutPaper.Text = "用紙"
        '
        'cmbOutPrinter
        '
        Me.cmbOutPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutPrinter.FormattingEnabled = True
        Me.cmbOutPrinter.Location = New System.Drawing.Point(110, 10)
        Me.cmbOutPrinter.Name = "cmbOutPrinter"
        Me.cmbOutPrinter.Size = New System.Drawing.Size(307, 21)
        Me.cmbOutPrinter.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "出力プリンタ"
        '
        'txtMarginB
        '
        Me.txtMarginB.Location = New System.Drawing.Point(273, 297)
        Me.txtMarginB.Name = "txtMarginB"
        Me.txtMarginB.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginB.TabIndex = 34
        Me.txtMarginB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(218, 301)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "下mm"
        '
        'txtMarginR
        '
        Me.txtMarginR.Location = New System.Drawing.Point(139, 298)
        Me.txtMarginR.Name = "txtMarginR"
        Me.txtMarginR.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginR.TabIndex = 32
        Me.txtMarginR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(90, 301)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "右mm"
        '
        'txtMarginT
        '
        Me.txtMarginT.Location = New System.Drawing.Point(273, 273)
        Me.txtMarginT.Name = "txtMarginT"
        Me.txtMarginT.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginT.TabIndex = 30
        Me.txtMarginT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(218, 276)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "上mm"
        '
        'txtMarginL
        '
        Me.txtMarginL.Location = New System.Drawing.Point(139, 273)
        Me.txtMarginL.Name = "txtMarginL"
        Me.txtMarginL.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginL.TabIndex = 28
        Me.txtMarginL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(90, 276)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "左mm"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 276)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "マージン"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(90, 249)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 13)
        Me.Label30.TabIndex = 23
        Me.Label30.Text = "用紙方向"
        '
        'RadioButYoko
        '
        Me.RadioButYoko.AutoSize = True
        Me.RadioButYoko.Location = New System.Drawing.Point(250, 247)
        Me.RadioButYoko.Name = "RadioButYoko"
        Me.RadioButYoko.Size = New System.Drawing.Size(39, 17)
        Me.RadioButYoko.TabIndex = 25
        Me.RadioButYoko.Text = "ﾖｺ"
        Me.RadioButYoko.UseVisualStyleBackColor = True
        '
        'RadioButTate
        '
        Me.RadioButTate.AutoSize = True
        Me.RadioButTate.Checked = True
        Me.RadioButTate.Location = New System.Drawing.Point(174, 247)
        Me.RadioButTate.Name = "RadioButTate"
        Me.RadioButTate.Size = New System.Drawing.Size(39, 17)
        Me.RadioButTate.TabIndex = 24
        Me.RadioButTate.TabStop = True
        Me.RadioButTate.Text = "ﾀﾃ"
        Me.RadioButTate.UseVisualStyleBackColor = True
        '
        'txtPaperH
        '
        Me.txtPaperH.Location = New System.Drawing.Point(360, 212)
        Me.txtPaperH.Name = "txtPaperH"
        Me.txtPaperH.ReadOnly = True
        Me.txtPaperH.Size = New System.Drawing.Size(49, 20)
        Me.txtPaperH.TabIndex = 22
        Me.txtPaperH.TabStop = False
        Me.txtPaperH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(279, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "用紙縦(mm)"
        '
        'txtPaperw
        '
        Me.txtPaperw.Location = New System.Drawing.Point(218, 212)
        Me.txtPaperw.Name = "txtPaperw"
        Me.txtPaperw.ReadOnly = True
        Me.txtPaperw.Size = New System.Drawing.Size(49, 20)
        Me.txtPaperw.TabIndex = 20
        Me.txtPaperw.TabStop = False
        Me.txtPaperw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(135, 215)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 13)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "用紙横(mm)"
        '
        'cmbEMPaper
        '
        Me.cmbEMPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEMPaper.FormattingEnabled = True
        Me.cmbEMPaper.Location = New System.Drawing.Point(103, 184)
        Me.cmbEMPaper.Name = "cmbEMPaper"
        Me.cmbEMPaper.Size = New System.Drawing.Size(307, 21)
        Me.cmbEMPaper.TabIndex = 17
        '
        'lblEMPaper
        '
        Me.lblEMPaper.AutoSize = True
        Me.lblEMPaper.Location = New System.Drawing.Point(15, 187)
        Me.lblEMPaper.Name = "lblEMPaper"
        Me.lblEMPaper.Size = New System.Drawing.Size(49, 13)
        Me.lblEMPaper.TabIndex = 16
        Me.lblEMPaper.Text = "EM用紙"
        '
        'txtMarginBottom
        '
        Me.txtMarginBottom.Location = New System.Drawing.Point(360, 157)
        Me.txtMarginBottom.Name = "txtMarginBottom"
        Me.txtMarginBottom.ReadOnly = True
        Me.txtMarginBottom.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginBottom.TabIndex = 15
        Me.txtMarginBottom.TabStop = False
        Me.txtMarginBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(334, 161)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 13)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "下"
        '
        'txtMarginRight
        '
        Me.txtMarginRight.Location = New System.Drawing.Point(189, 157)
        Me.txtMarginRight.Name = "txtMarginRight"
        Me.txtMarginRight.ReadOnly = True
        Me.txtMarginRight.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginRight.TabIndex = 11
        Me.txtMarginRight.TabStop = False
        Me.txtMarginRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(162, 161)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(21, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "右"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(247, 161)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(21, 13)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "上"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.Location = New System.Drawing.Point(103, 157)
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.ReadOnly = True
        Me.txtMarginLeft.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginLeft.TabIndex = 9
        Me.txtMarginLeft.TabStop = False
        Me.txtMarginLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(22, 141)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(91, 13)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "ﾊｰﾄﾞﾏｰｼﾞﾝ mm"
        '
        'txtMarginTop
        '
        Me.txtMarginTop.Location = New System.Drawing.Point(274, 157)
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.ReadOnly = True
        Me.txtMarginTop.Size = New System.Drawing.Size(49, 20)
        Me.txtMarginTop.TabIndex = 13
        Me.txtMarginTop.TabStop = False
        Me.txtMarginTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtprnH
        '
        Me.txtprnH.Location = New System.Drawing.Point(273, 324)
        Me.txtprnH.Name = "txtprnH"
        Me.txtprnH.ReadOnly = True
        Me.txtprnH.Size = New System.Drawing.Size(49, 20)
        Me.txtprnH.TabIndex = 38
        Me.txtprnH.TabStop = False
        Me.txtprnH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(218, 327)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "印字高"
        '
        'txtprnW
        '
        Me.txtprnW.Location = New System.Drawing.Point(139, 325)
        Me.txtprnW.Name = "txtprnW"
        Me.txtprnW.ReadOnly = True
        Me.txtprnW.Size = New System.Drawing.Size(49, 20)
        Me.txtprnW.TabIndex = 36
        Me.txtprnW.TabStop = False
        Me.txtprnW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(83, 327)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "印字巾"
        '
        'cmbEMPrinter
        '
        Me.cmbEMPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEMPrinter.FormattingEnabled = True
        Me.cmbEMPrinter.Location = New System.Drawing.Point(110, 116)
        Me.cmbEMPrinter.Name = "cmbEMPrinter"
        Me.cmbEMPrinter.Size = New System.Drawing.Size(307, 21)
        Me.cmbEMPrinter.TabIndex = 6
        '
        'lblPrinter
        '
        Me.lblPrinter.AutoSize = True
        Me.lblPrinter.Location = New System.Drawing.Point(17, 119)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(77, 13)
        Me.lblPrinter.TabIndex = 5
        Me.lblPrinter.Text = "EMプリンタ"
        '
        'fnt
        '
        Me.fnt.Controls.Add(Me.GroupBox4)
        Me.fnt.Controls.Add(Me.GroupBox1)
        Me.fnt.Location = New System.Drawing.Point(4, 23)
        Me.fnt.Name = "fnt"
        Me.fnt.Padding = New System.Windows.Forms.Padding(3)
        Me.fnt.Size = New System.Drawing.Size(442, 354)
        Me.fnt.TabIndex = 1
        Me.fnt.Tag = "0"
        Me.fnt.Text = "フォント・線"
        Me.fnt.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtPenWidth)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.txtSpace)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.txtChain)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.txtDash)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.txtDot)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 118)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(413, 112)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "線の太さ・間隔"
        '
        'txtPenWidth
        '
        Me.txtPenWidth.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPenWidth.Location = New System.Drawing.Point(131, 23)
        Me.txtPenWidth.Name = "txtPenWidth"
        Me.txtPenWidth.Size = New System.Drawing.Size(35, 19)
        Me.txtPenWidth.TabIndex = 1
        Me.txtPenWidth.Text = "0"
        Me.txtPenWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(55, 26)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(63, 13)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "線太さmm"
        '
        'txtSpace
        '
        Me.txtSpace.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSpace.Location = New System.Drawing.Point(131, 77)
        Me.txtSpace.Name = "txtSpace"
        Me.txtSpace.Size = New System.Drawing.Size(35, 19)
        Me.txtSpace.TabIndex = 9
        Me.txtSpace.Text = "1.0"
        Me.txtSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(43, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 13)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "ｽﾍﾟｰｽ長mm"
        '
        'txtChain
        '
        Me.txtChain.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtChain.Location = New System.Drawing.Point(131, 50)
        Me.txtChain.Name = "txtChain"
        Me.txtChain.Size = New System.Drawing.Size(35, 19)
        Me.txtChain.TabIndex = 5
        Me.txtChain.Text = "15.0"
        Me.txtChain.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(55, 53)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "鎖線長mm"
        '
        'txtDash
        '
        Me.txtDash.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDash.Location = New System.Drawing.Point(314, 50)
        Me.txtDash.Name = "txtDash"
        Me.txtDash.Size = New System.Drawing.Size(35, 19)
        Me.txtDash.TabIndex = 7
        Me.txtDash.Text = "2.0"
        Me.txtDash.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(238, 53)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(63, 13)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "破線長mm"
        '
        'txtDot
        '
        Me.txtDot.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDot.Location = New System.Drawing.Point(314, 23)
        Me.txtDot.Name = "txtDot"
        Me.txtDot.Size = New System.Drawing.Size(35, 19)
        Me.txtDot.TabIndex = 3
        Me.txtDot.Text = "1.0"
        Me.txtDot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(238, 26)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(63, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "点線長mm"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.fontItalic)
        Me.GroupBox1.Controls.Add(Me.fontBold)
        Me.GroupBox1.Controls.Add(Me.fontRegular)
        Me.GroupBox1.Controls.Add(Me.FontSize)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cmbMainFont)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(413, 103)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "本文フォント"
        '
        'fontItalic
        '
        Me.fontItalic.AutoSize = True
        Me.fontItalic.Location = New System.Drawing.Point(269, 75)
        Me.fontItalic.Name = "fontItalic"
        Me.fontItalic.Size = New System.Drawing.Size(67, 17)
        Me.fontItalic.TabIndex = 5
        Me.fontItalic.Text = "Italic"
        Me.fontItalic.UseVisualStyleBackColor = True
        '
        'fontBold
        '
        Me.fontBold.AutoSize = True
        Me.fontBold.Location = New System.Drawing.Point(189, 75)
        Me.fontBold.Name = "fontBold"
        Me.fontBold.Size = New System.Drawing.Size(53, 17)
        Me.fontBold.TabIndex = 4
        Me.fontBold.Text = "Bold"
        Me.fontBold.UseVisualStyleBackColor = True
        '
        'fontRegular
        '
        Me.fontRegular.AutoSize = True
        Me.fontRegular.Checked = True
        Me.fontRegular.Location = New System.Drawing.Point(94, 75)
        Me.fontRegular.Name = "fontRegular"
        Me.fontRegular.Size = New System.Drawing.Size(74, 17)
        Me.fontRegular.TabIndex = 3
        Me.fontRegular.TabStop = True
        Me.fontRegular.Text = "Regular"
        Me.fontRegular.UseVisualStyleBackColor = True
        '
        'FontSize
        '
        Me.FontSize.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FontSize.Location = New System.Drawing.Point(198, 49)
        Me.FontSize.Name = "FontSize"
        Me.FontSize.Size = New System.Drawing.Size(44, 19)
        Me.FontSize.TabIndex = 2
        Me.FontSize.Text = "10"
        Me.FontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(93, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "ﾌｫﾝﾄｻｲｽﾞ pt"
        '
        'cmbMainFont
        '
        Me.cmbMainFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainFont.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMainFont.FormattingEnabled = True
        Me.cmbMainFont.Location = New System.Drawing.Point(94, 20)
        Me.cmbMainFont.Name = "cmbMainFont"
        Me.cmbMainFont.Size = New System.Drawing.Size(293, 20)
        Me.cmbMainFont.TabIndex = 0
        '
        'header
        '
        Me.header.Controls.Add(Me.GroupBox5)
        Me.header.Controls.Add(Me.GroupBox2)
        Me.header.Location = New System.Drawing.Point(4, 23)
        Me.header.Name = "header"
        Me.header.Size = New System.Drawing.Size(442, 354)
        Me.header.TabIndex = 2
        Me.header.Tag = "0"
        Me.header.Text = "ヘッダー"
        Me.header.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.txtHeaderLineBrs)
        Me.GroupBox5.Controls.Add(Me.Label32)
        Me.GroupBox5.Controls.Add(Me.txtHeaderLineWidth)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.txtHeaderStyle)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.txtHeaderText)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 95)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(413, 252)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "ヘッダー形式"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.HeaderRadioButton3)
        Me.GroupBox6.Controls.Add(Me.HeaderRadioButton2)
        Me.GroupBox6.Controls.Add(Me.HeaderRadioButton1)
        Me.GroupBox6.Location = New System.Drawing.Point(21, 43)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(367, 31)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "左右位置"
        '
        'HeaderRadioButton3
        '
        Me.HeaderRadioButton3.AutoSize = True
        Me.HeaderRadioButton3.Location = New System.Drawing.Point(293, 10)
        Me.HeaderRadioButton3.Name = "HeaderRadioButton3"
        Me.HeaderRadioButton3.Size = New System.Drawing.Size(39, 17)
        Me.HeaderRadioButton3.TabIndex = 2
        Me.HeaderRadioButton3.Text = "右"
        Me.HeaderRadioButton3.UseVisualStyleBackColor = True
        '
        'HeaderRadioButton2
        '
        Me.HeaderRadioButton2.AutoSize = True
        Me.HeaderRadioButton2.Checked = True
        Me.HeaderRadioButton2.Location = New System.Drawing.Point(192, 10)
        Me.HeaderRadioButton2.Name = "HeaderRadioButton2"
        Me.HeaderRadioButton2.Size = New System.Drawing.Size(53, 17)
        Me.HeaderRadioButton2.TabIndex = 1
        Me.HeaderRadioButton2.TabStop = True
        Me.HeaderRadioButton2.Text = "中央"
        Me.HeaderRadioButton2.UseVisualStyleBackColor = True
        '
        'HeaderRadioButton1
        '
        Me.HeaderRadioButton1.AutoSize = True
        Me.HeaderRadioButton1.Location = New System.Drawing.Point(93, 10)
        Me.HeaderRadioButton1.Name = "HeaderRadioButton1"
        Me.HeaderRadioButton1.Size = New System.Drawing.Size(39, 17)
        Me.HeaderRadioButton1.TabIndex = 0
        Me.HeaderRadioButton1.Text = "左"
        Me.HeaderRadioButton1.UseVisualStyleBackColor = True
        '
        'txtHeaderLineBrs
        '
        Me.txtHeaderLineBrs.BackColor = System.Drawing.Color.Black
        Me.txtHeaderLineBrs.Location = New System.Drawing.Point(141, 200)
        Me.txtHeaderLineBrs.Name = "txtHeaderLineBrs"
        Me.txtHeaderLineBrs.ReadOnly = True
        Me.txtHeaderLineBrs.Size = New System.Drawing.Size(52, 20)
        Me.txtHeaderLineBrs.TabIndex = 8
        Me.txtHeaderLineBrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(21, 204)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(126, 13)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "線の色(Click変更)"
        '
        'txtHeaderLineWidth
        '
        Me.txtHeaderLineWidth.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHeaderLineWidth.Location = New System.Drawing.Point(86, 169)
        Me.txtHeaderLineWidth.Name = "txtHeaderLineWidth"
        Me.txtHeaderLineWidth.Size = New System.Drawing.Size(52, 19)
        Me.txtHeaderLineWidth.TabIndex = 6
        Me.txtHeaderLineWidth.Text = "0"
        Me.txtHeaderLineWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(24, 172)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(63, 13)
        Me.Label31.TabIndex = 5
        Me.Label31.Text = "線の太さ"
        '
        'txtHeaderStyle
        '
        Me.txtHeaderStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHeaderStyle.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHeaderStyle.Location = New System.Drawing.Point(314, 142)
        Me.txtHeaderStyle.Name = "txtHeaderStyle"
        Me.txtHeaderStyle.Size = New System.Drawing.Size(74, 19)
        Me.txtHeaderStyle.TabIndex = 4
        Me.txtHeaderStyle.Text = "0"
        Me.txtHeaderStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(19, 145)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(280, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "形式(矩形5mm以上 線5mm未満　なし０以下)"
        '
        'txtHeaderText
        '
        Me.txtHeaderText.Location = New System.Drawing.Point(101, 16)
        Me.txtHeaderText.Name = "txtHeaderText"
        Me.txtHeaderText.Size = New System.Drawing.Size(286, 20)
        Me.txtHeaderText.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(19, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "ヘッダー文字"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.HeaderItalic)
        Me.GroupBox2.Controls.Add(Me.HeaderBold)
        Me.GroupBox2.Controls.Add(Me.HeaderRegular)
        Me.GroupBox2.Controls.Add(Me.HeaderSize)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.cmbHeaderFont)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(413, 82)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ヘッダーフォント"
        '
        'HeaderItalic
        '
        Me.HeaderItalic.AutoSize = True
        Me.HeaderItalic.Location = New System.Drawing.Point(332, 49)
        Me.HeaderItalic.Name = "HeaderItalic"
        Me.HeaderItalic.Size = New System.Drawing.Size(67, 17)
        Me.HeaderItalic.TabIndex = 6
        Me.HeaderItalic.Text = "Italic"
        Me.HeaderItalic.UseVisualStyleBackColor = True
        '
        'HeaderBold
        '
        Me.HeaderBold.AutoSize = True
        Me.HeaderBold.Location = New System.Drawing.Point(252, 49)
        Me.HeaderBold.Name = "HeaderBold"
        Me.HeaderBold.Size = New System.Drawing.Size(53, 17)
        Me.HeaderBold.TabIndex = 5
        Me.HeaderBold.Text = "Bold"
        Me.HeaderBold.UseVisualStyleBackColor = True
        '
        'HeaderRegular
        '
        Me.HeaderRegular.AutoSize = True
        Me.HeaderRegular.Checked = True
        Me.HeaderRegular.Location = New System.Drawing.Point(157, 49)
        Me.HeaderRegular.Name = "HeaderRegular"
        Me.HeaderRegular.Size = New System.Drawing.Size(74, 17)
        Me.HeaderRegular.TabIndex = 4
        Me.HeaderRegular.TabStop = True
        Me.HeaderRegular.Text = "Regular"
        Me.HeaderRegular.UseVisualStyleBackColor = True
        '
        'HeaderSize
        '
        Me.HeaderSize.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HeaderSize.Location = New System.Drawing.Point(94, 48)
        Me.HeaderSize.Name = "HeaderSize"
        Me.HeaderSize.Size = New System.Drawing.Size(44, 19)
        Me.HeaderSize.TabIndex = 3
        Me.HeaderSize.Text = "10"
        Me.HeaderSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "ﾌｫﾝﾄｻｲｽﾞ pt"
        '
        'cmbHeaderFont
        '
        Me.cmbHeaderFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHeaderFont.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbHeaderFont.FormattingEnabled = True
        Me.cmbHeaderFont.Location = New System.Drawing.Point(94, 20)
        Me.cmbHeaderFont.Name = "cmbHeaderFont"
        Me.cmbHeaderFont.Size = New System.Drawing.Size(293, 20)
        Me.cmbHeaderFont.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(38, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "フォント"
        '
        'footer
        '
        Me.footer.Controls.Add(Me.GroupBox8)
        Me.footer.Controls.Add(Me.GroupBox3)
        Me.footer.Location = New System.Drawing.Point(4, 23)
        Me.footer.Name = "footer"
        Me.footer.Size = New System.Drawing.Size(442, 354)
        Me.footer.TabIndex = 5
        Me.footer.Text = "フッター"
        Me.footer.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.GroupBox10)
        Me.GroupBox8.Controls.Add(Me.txtFooterLineBrs)
        Me.GroupBox8.Controls.Add(Me.Label35)
        Me.GroupBox8.Controls.Add(Me.txtFooterLineWidth)
        Me.GroupBox8.Controls.Add(Me.Label37)
        Me.GroupBox8.Controls.Add(Me.txtFooterStyle)
        Me.GroupBox8.Controls.Add(Me.Label39)
        Me.GroupBox8.Controls.Add(Me.txtFooterText)
        Me.GroupBox8.Controls.Add(Me.Label40)
        Me.GroupBox8.Location = New System.Drawing.Point(7, 91)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(413, 252)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "フッター形式"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.footerRadioButton3)
        Me.GroupBox10.Controls.Add(Me.footerRadioButton2)
        Me.GroupBox10.Controls.Add(Me.footerRadioButton1)
        Me.GroupBox10.Location = New System.Drawing.Point(21, 43)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(367, 31)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "左右位置"
        '
        'footerRadioButton3
        '
        Me.footerRadioButton3.AutoSize = True
        Me.footerRadioButton3.Location = New System.Drawing.Point(293, 10)
        Me.footerRadioButton3.Name = "footerRadioButton3"
        Me.footerRadioButton3.Size = New System.Drawing.Size(39, 17)
        Me.footerRadioButton3.TabIndex = 2
        Me.footerRadioButton3.TabStop = True
        Me.footerRadioButton3.Text = "右"
        Me.footerRadioButton3.UseVisualStyleBackColor = True
        '
        'footerRadioButton2
        '
        Me.footerRadioButton2.AutoSize = True
        Me.footerRadioButton2.Location = New System.Drawing.Point(192, 10)
        Me.footerRadioButton2.Name = "footerRadioButton2"
        Me.footerRadioButton2.Size = New System.Drawing.Size(53, 17)
        Me.footerRadioButton2.TabIndex = 1
        Me.footerRadioButton2.TabStop = True
        Me.footerRadioButton2.Text = "中央"
        Me.footerRadioButton2.UseVisualStyleBackColor = True
        '
        'footerRadioButton1
        '
        Me.footerRadioButton1.AutoSize = True
        Me.footerRadioButton1.Location = New System.Drawing.Point(93, 10)
        Me.footerRadioButton1.Name = "footerRadioButton1"
        Me.footerRadioButton1.Size = New System.Drawing.Size(39, 17)
        Me.footerRadioButton1.TabIndex = 0
        Me.footerRadioButton1.TabStop = True
        Me.footerRadioButton1.Text = "左"
        Me.footerRadioButton1.UseVisualStyleBackColor = True
        '
        'txtFooterLineBrs
        '
        Me.txtFooterLineBrs.BackColor = System.Drawing.Color.Black
        Me.txtFooterLineBrs.Location = New System.Drawing.Point(142, 215)
        Me.txtFooterLineBrs.Name = "txtFooterLineBrs"
        Me.txtFooterLineBrs.ReadOnly = True
        Me.txtFooterLineBrs.Size = New System.Drawing.Size(52, 20)
        Me.txtFooterLineBrs.TabIndex = 8
        Me.txtFooterLineBrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(22, 218)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(126, 13)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "線の色(Click変更)"
        '
        'txtFooterLineWidth
        '
        Me.txtFooterLineWidth.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFooterLineWidth.Location = New System.Drawing.Point(86, 184)
        Me.txtFooterLineWidth.Name = "txtFooterLineWidth"
        Me.txtFooterLineWidth.Size = New System.Drawing.Size(52, 19)
        Me.txtFooterLineWidth.TabIndex = 6
        Me.txtFooterLineWidth.Text = "0"
        Me.txtFooterLineWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(24, 187)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(63, 13)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "線の太さ"
        '
        'txtFooterStyle
        '
        Me.txtFooterStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFooterStyle.Location = New System.Drawing.Point(314, 154)
        Me.txtFooterStyle.Name = "txtFooterStyle"
        Me.txtFooterStyle.Size = New System.Drawing.Size(74, 19)
        Me.txtFooterStyle.TabIndex = 4
        Me.txtFooterStyle.Text = "0"
        Me.txtFooterStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(19, 157)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(280, 13)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "形式(矩形5mm以上 線5mm未満　なし０以下)"
        '
        'txtFooterText
        '
        Me.txtFooterText.Location = New System.Drawing.Point(101, 16)
        Me.txtFooterText.Name = "txtFooterText"
        Me.txtFooterText.Size = New System.Drawing.Size(286, 20)
        Me.txtFooterText.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(19, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(91, 13)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "フッター文字"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.FooterItalic)
        Me.GroupBox3.Controls.Add(Me.FooterBold)
        Me.GroupBox3.Controls.Add(Me.FooterRegular)
        Me.GroupBox3.Controls.Add(Me.cmbFooterFont)
        Me.GroupBox3.Controls.Add(Me.FooterSize)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(413, 78)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "フッターフォント"
        '
        'FooterItalic
        '
        Me.FooterItalic.AutoSize = True
        Me.FooterItalic.Location = New System.Drawing.Point(332, 48)
        Me.FooterItalic.Name = "FooterItalic"
        Me.FooterItalic.Size = New System.Drawing.Size(67, 17)
        Me.FooterItalic.TabIndex = 5
        Me.FooterItalic.Text = "Italic"
        Me.FooterItalic.UseVisualStyleBackColor = True
        '
        'FooterBold
        '
        Me.FooterBold.AutoSize = True
        Me.FooterBold.Location = New System.Drawing.Point(252, 48)
        Me.FooterBold.Name = "FooterBold"
        Me.FooterBold.Size = New System.Drawing.Size(53, 17)
        Me.FooterBold.TabIndex = 4
        Me.FooterBold.Text = "Bold"
        Me.FooterBold.UseVisualStyleBackColor = True
        '
        'FooterRegular
        '
        Me.FooterRegular.AutoSize = True
        Me.FooterRegular.Checked = True
        Me.FooterRegular.Location = New System.Drawing.Point(157, 48)
        Me.FooterRegular.Name = "FooterRegular"
        Me.FooterRegular.Size = New System.Drawing.Size(74, 17)
        Me.FooterRegular.TabIndex = 3
        Me.FooterRegular.TabStop = True
        Me.FooterRegular.Text = "Regular"
        Me.FooterRegular.UseVisualStyleBackColor = True
        '
        'cmbFooterFont
        '
        Me.cmbFooterFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFooterFont.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbFooterFont.FormattingEnabled = True
        Me.cmbFooterFont.Location = New System.Drawing.Point(94, 20)
        Me.cmbFooterFont.Name = "cmbFooterFont"
        Me.cmbFooterFont.Size = New System.Drawing.Size(293, 20)
        Me.cmbFooterFont.TabIndex = 0
        '
        'FooterSize
        '
        Me.FooterSize.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FooterSize.Location = New System.Drawing.Point(94, 47)
        Me.FooterSize.Name = "FooterSize"
        Me.FooterSize.Size = New System.Drawing.Size(44, 19)
        Me.FooterSize.TabIndex = 2
        Me.FooterSize.Text = "10"
        Me.FooterSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "ﾌｫﾝﾄｻｲｽﾞ pt"
        '
        'sheet
        '
        Me.sheet.Controls.Add(Me.butPageEndBlock)
        Me.sheet.Controls.Add(Me.txtPageEndSheet)
        Me.sheet.Controls.Add(Me.Label38)
        Me.sheet.Controls.Add(Me.butPageTopBlock)
        Me.sheet.Controls.Add(Me.txtPageTopSheet)
        Me.sheet.Controls.Add(Me.Label28)
        Me.sheet.Location = New System.Drawing.Point(4, 23)
        Me.sheet.Name = "sheet"
        Me.sheet.Size = New System.Drawing.Size(442, 354)
        Me.sheet.TabIndex = 6
        Me.sheet.Text = "ページシート"
        Me.sheet.UseVisualStyleBackColor = True
        '
        'butPageEndBlock
        '
        Me.butPageEndBlock.Location = New System.Drawing.Point(217, 124)
        Me.butPageEndBlock.Name = "butPageEndBlock"
        Me.butPageEndBlock.Size = New System.Drawing.Size(153, 25)
        Me.butPageEndBlock.TabIndex = 4
        Me.butPageEndBlock.Text = "ブロックデータ選択"
        Me.butPageEndBlock.UseVisualStyleBackColor = True
        '
        'txtPageEndSheet
        '
        Me.txtPageEndSheet.Location = New System.Drawing.Point(27, 155)
        Me.txtPageEndSheet.Name = "txtPageEndSheet"
        Me.txtPageEndSheet.ReadOnly = True
        Me.txtPageEndSheet.Size = New System.Drawing.Size(373, 20)
        Me.txtPageEndSheet.TabIndex = 5
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(24, 129)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(91, 13)
        Me.Label38.TabIndex = 3
        Me.Label38.Text = "エンドシート"
        '
        'butPageTopBlock
        '
        Me.butPageTopBlock.Location = New System.Drawing.Point(217, 20)
        Me.butPageTopBlock.Name = "butPageTopBlock"
        Me.butPageTopBlock.Size = New System.Drawing.Size(153, 25)
        Me.butPageTopBlock.TabIndex = 1
        Me.butPageTopBlock.Text = "ブロックデータ選択"
        Me.butPageTopBlock.UseVisualStyleBackColor = True
        '
        'txtPageTopSheet
        '
        Me.txtPageTopSheet.Location = New System.Drawing.Point(27, 51)
        Me.txtPageTopSheet.Name = "txtPageTopSheet"
        Me.txtPageTopSheet.ReadOnly = True
        Me.txtPageTopSheet.Size = New System.Drawing.Size(373, 20)
        Me.txtPageTopSheet.TabIndex = 2
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(24, 25)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(91, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "トップシート"
        '
        'reg
        '
        Me.reg.Controls.Add(Me.txtSaveComment)
        Me.reg.Controls.Add(Me.Label42)
        Me.reg.Controls.Add(Me.chkNewFile)
        Me.reg.Controls.Add(Me.txtStyleName)
        Me.reg.Controls.Add(Me.Label41)
        Me.reg.Controls.Add(Me.cmdFileOpen)
        Me.reg.Controls.Add(Me.txtFileName)
        Me.reg.Controls.Add(Me.Label27)
        Me.reg.Controls.Add(Me.chkPrinter)
        Me.reg.Controls.Add(Me.butStyleReg)
        Me.reg.Controls.Add(Me.ListView1)
        Me.reg.Location = New System.Drawing.Point(4, 23)
        Me.reg.Name = "reg"
        Me.reg.Size = New System.Drawing.Size(442, 354)
        Me.reg.TabIndex = 4
        Me.reg.Tag = "0"
        Me.reg.Text = "登録"
        Me.reg.UseVisualStyleBackColor = True
        '
        'txtSaveComment
        '
        Me.txtSaveComment.Location = New System.Drawing.Point(118, 289)
        Me.txtSaveComment.Name = "txtSaveComment"
        Me.txtSaveComment.Size = New System.Drawing.Size(296, 20)
        Me.txtSaveComment.TabIndex = 8
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(14, 293)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(63, 13)
        Me.Label42.TabIndex = 7
        Me.Label42.Text = "コメント"
        '
        'chkNewFile
        '
        Me.chkNewFile.AutoSize = True
        Me.chkNewFile.Location = New System.Drawing.Point(358, 249)
        Me.chkNewFile.Name = "chkNewFile"
        Me.chkNewFile.Size = New System.Drawing.Size(54, 17)
        Me.chkNewFile.TabIndex = 4
        Me.chkNewFile.Text = "新規"
        Me.chkNewFile.UseVisualStyleBackColor = True
        '
        'txtStyleName
        '
        Me.txtStyleName.Location = New System.Drawing.Point(118, 262)
        Me.txtStyleName.Name = "txtStyleName"
        Me.txtStyleName.Size = New System.Drawing.Size(165, 20)
        Me.txtStyleName.TabIndex = 6
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(14, 265)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(105, 13)
        Me.Label41.TabIndex = 5
        Me.Label41.Text = "登録スタイル名"
        '
        'cmdFileOpen
        '
        Me.cmdFileOpen.Location = New System.Drawing.Point(384, 218)
        Me.cmdFileOpen.Name = "cmdFileOpen"
        Me.cmdFileOpen.Size = New System.Drawing.Size(30, 28)
        Me.cmdFileOpen.TabIndex = 3
        Me.cmdFileOpen.Text = "..."
        Me.cmdFileOpen.UseVisualStyleBackColor = True
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(80, 222)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(296, 20)
        Me.txtFileName.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(14, 225)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "ファイル名"
        '
        'chkPrinter
        '
        Me.chkPrinter.AutoSize = True
        Me.chkPrinter.Checked = True
        Me.chkPrinter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrinter.Location = New System.Drawing.Point(118, 323)
        Me.chkPrinter.Name = "chkPrinter"
        Me.chkPrinter.Size = New System.Drawing.Size(222, 17)
        Me.chkPrinter.TabIndex = 9
        Me.chkPrinter.Text = "通常プリンタの既定用紙で保存"
        Me.chkPrinter.UseVisualStyleBackColor = True
        '
        'butStyleReg
        '
        Me.butStyleReg.Location = New System.Drawing.Point(327, 319)
        Me.butStyleReg.Name = "butStyleReg"
        Me.butStyleReg.Size = New System.Drawing.Size(87, 25)
        Me.butStyleReg.TabIndex = 10
        Me.butStyleReg.Text = "登録"
        Me.butStyleReg.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.RightToLeftLayout = True
        Me.ListView1.Size = New System.Drawing.Size(442, 211)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(16, 47)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(105, 13)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "スタイルリスト"
        '
        'cmbIniList
        '
        Me.cmbIniList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIniList.FormattingEnabled = True
        Me.cmbIniList.Location = New System.Drawing.Point(127, 44)
        Me.cmbIniList.Name = "cmbIniList"
        Me.cmbIniList.Size = New System.Drawing.Size(332, 21)
        Me.cmbIniList.TabIndex = 5
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(16, 96)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(63, 13)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "コメント"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(127, 93)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(332, 20)
        Me.txtComment.TabIndex = 8
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(314, 509)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(129, 25)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "設定終了(&X)"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ファイル名"
        '
        'txtStyleFileName
        '
        Me.txtStyleFileName.Location = New System.Drawing.Point(127, 13)
        Me.txtStyleFileName.Name = "txtStyleFileName"
        Me.txtStyleFileName.Size = New System.Drawing.Size(289, 20)
        Me.txtStyleFileName.TabIndex = 2
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(192, 510)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(107, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'butStyleOpen
        '
        Me.butStyleOpen.Location = New System.Drawing.Point(433, 10)
        Me.butStyleOpen.Name = "butStyleOpen"
        Me.butStyleOpen.Size = New System.Drawing.Size(26, 24)
        Me.butStyleOpen.TabIndex = 3
        Me.butStyleOpen.Text = "..."
        Me.butStyleOpen.UseVisualStyleBackColor = True
        '
        'butStyleDel
        '
        Me.butStyleDel.Location = New System.Drawing.Point(54, 63)
        Me.butStyleDel.Name = "butStyleDel"
        Me.butStyleDel.Size = New System.Drawing.Size(52, 24)
        Me.butStyleDel.TabIndex = 6
        Me.butStyleDel.Text = "削除"
        Me.butStyleDel.UseVisualStyleBackColor = True
        '
        'taoStyleIni
        '
        Me.AcceptButton = Me.cmdExit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(474, 543)
        Me.Controls.Add(Me.butStyleDel)
        Me.Controls.Add(Me.butStyleOpen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtStyleFileName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.cmbIniList)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(490, 582)
        Me.MinimumSize = New System.Drawing.Size(490, 582)
        Me.Name = "taoStyleIni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "スタイルシート編集"
        Me.TabControl1.ResumeLayout(False)
        Me.prnpaper.ResumeLayout(False)
        Me.prnpaper.PerformLayout()
        Me.fnt.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.header.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.footer.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.sheet.ResumeLayout(False)
        Me.sheet.PerformLayout()
        Me.reg.ResumeLayout(False)
        Me.reg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents prnpaper As System.Windows.Forms.TabPage
    Friend WithEvents fnt As System.Windows.Forms.TabPage
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents cmbEMPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents txtMarginBottom As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtMarginRight As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtMarginTop As System.Windows.Forms.TextBox
    Friend WithEvents txtprnH As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtprnW As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblEMPaper As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents RadioButYoko As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButTate As System.Windows.Forms.RadioButton
    Friend WithEvents txtPaperH As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPaperw As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbEMPaper As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMarginB As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMarginR As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMarginT As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMarginL As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents header As System.Windows.Forms.TabPage
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cmbIniList As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FontSize As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbMainFont As System.Windows.Forms.ComboBox
    Friend WithEvents fontItalic As System.Windows.Forms.RadioButton
    Friend WithEvents fontBold As System.Windows.Forms.RadioButton
    Friend WithEvents fontRegular As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStyleFileName As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents reg As System.Windows.Forms.TabPage
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents chkPrinter As System.Windows.Forms.CheckBox
    Friend WithEvents butStyleReg As System.Windows.Forms.Button
    Friend WithEvents cmbOutPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbOutPaper As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutPaper As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPenWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtSpace As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtChain As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtDash As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtDot As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderItalic As System.Windows.Forms.RadioButton
    Friend WithEvents HeaderBold As System.Windows.Forms.RadioButton
    Friend WithEvents HeaderRegular As System.Windows.Forms.RadioButton
    Friend WithEvents HeaderSize As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbHeaderFont As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents footer As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FooterItalic As System.Windows.Forms.RadioButton
    Friend WithEvents FooterBold As System.Windows.Forms.RadioButton
    Friend WithEvents FooterRegular As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFooterFont As System.Windows.Forms.ComboBox
    Friend WithEvents FooterSize As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtHeaderText As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtHeaderStyle As System.Windows.Forms.TextBox
    Friend WithEvents txtHeaderLineWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtHeaderLineBrs As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents HeaderRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents HeaderRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents footerRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents footerRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents footerRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtFooterLineBrs As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtFooterLineWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtFooterStyle As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtFooterText As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cmdFileOpen As System.Windows.Forms.Button
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtStyleName As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents chkNewFile As System.Windows.Forms.CheckBox
    Friend WithEvents butStyleOpen As System.Windows.Forms.Button
    Friend WithEvents txtSaveComment As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents butStyleDel As System.Windows.Forms.Button
    Friend WithEvents sheet As System.Windows.Forms.TabPage
    Friend WithEvents butPageEndBlock As System.Windows.Forms.Button
    Friend WithEvents txtPageEndSheet As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents butPageTopBlock As System.Windows.Forms.Button
    Friend WithEvents txtPageTopSheet As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents butCustomPaper As System.Windows.Forms.Button
    Friend WithEvents lblOutPaperSize As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
