' Edits one print style. FormShow copies the values of a TalteLix object into the controls and
' then opens the form as a modal dialog. While it is open, the output-printer and EM-printer paper
' combos are kept in step, and sizes one printer lacks can be added to both lists as "(custom)"
' papers. On exit, PaperMarginCheck validates the input, StyleData packs the controls into a slot
' array and toTalteLixValue writes that array back. The same slot array can also be registered in
' an ini style file, and StyleListSet, StyleFileRead and StyleData2Control read saved styles back
' into the controls. The m_custompaper array is shared with the TalteLix object, and
' m_offlinecheck switches off the offline prompt while the form is being filled.
Imports System.IO

''' <summary>
''' スタイル登録設定フォーム
''' </summary>
Friend Class taoStyleIni
    Inherits System.Windows.Forms.Form

    '*** TextBox Keypress
    Private Const EM_SETMARGINS As Integer = &HD3       '*** = 211
    Private Const EC_LEFTMARGIN As Integer = &H1        '***  = 1
    Private Const EC_RIGHTMARGIN As Integer = &H2       '*** = 2
    '*** TextBox scroll
    Private Const EM_GETLINECOUNT As Integer = &HBA     '*** = 186
    Private Const EM_LINEFROMCHAR As Integer = &HC9     '*** = 201
    Private Const EM_GETFIRSTVISIBLELINE As Integer = &HCE    ' = 206
    Private Const EM_LINESCROLL As Integer = &HB6       '*** = 182
    '*** TextBox scroll
    Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" _
                (ByVal hWnd As Integer, _
                ByVal MSG As Integer, _
                ByVal wParam As Integer, _
                ByVal lParam As Integer) As Integer
    '***
    Private m_TalteLix As TalteLix                ' スタイル定義クラス
    '*** プリンター・用紙----------------------------
    Private m_outpaperlist() As Printing.PaperSize = {}
    ''' <summary>
    ''' Paper lists loaded for the EM printer and the output printer. CutomPaperListAdd also
    ''' searches m_outpaperlist to decide whether a size is already available from the printer.
    ''' </summary>
    Private m_empaperlist() As Printing.PaperSize = {}
    ''' <summary>
    ''' FormShow assigns the TalteLix object's array reference, so both start as the same array.
    ''' CutomPaperListAdd replaces it with a longer array, and butCustomPaper_Click and toTalteLix
    ''' then hand the new array back.
    ''' </summary>
    Friend m_custompaper() As Printing.PaperSize = {}
    '-----------------------------------------------
    Private m_tabenabled As Integer = 1         'コントロール使用可(新規スタイル時)
    Private _tabPageManager As tabPageManager
    Private cfile As taoFile             ' 入出力ファイル情報
    Private m_dir As String 'TalteLix.iniのpath
    Private cini As taoIniProf
    ''' <summary>
    ''' Stays False while FormShow fills the controls, so PrinterOffLineMsg returns True without
    ''' checking or prompting. It is set True only after every fill method has run.
    ''' </summary>
    Private m_offlinecheck As Boolean
    Private Const SAME As String = _
        "通常、プリンタ・用紙は出力プリンタとEMプリンタで同じです。異なる場合EMプリンタの" & _
        "ハードマージン・EM用紙で出力プリンタに出力します。" & vbCrLf & _
        "EM用紙にないサイズは「カスタム」で設定ください。"

    '***
    '*** データセット starget: 呼出元 0:新規 1:選択スタイル
    '***
    Friend Sub FormShow(ByVal TalteLix As TalteLix, Optional ByVal TabVisible As Integer = 1)
        '*** タブページ(0:新規　以外 選択スタイルからの呼び出し）
        _tabPageManager = New tabPageManager(Me.TabControl1)
        ' Page 5 is the page whose selection makes TabControl1_SelectedIndexChanged rebuild the
        ' style list. For a new style (TabVisible 0) the page is hidden.
        If TabVisible = 0 Then
            '新規作成
            _tabPageManager.ChangeTabPageVisible(5, False)
        End If
        m_tabenabled = TabVisible
        ' The row height is fixed once here, before StyleListView adds any rows.
        LisViewRowHeight()
        '***
        '*** 各部のデータセット
        '***
        m_TalteLix = TalteLix
        cfile = New taoFile
        cini = New taoIniProf
        m_dir = m_TalteLix.tao_DllPath
        ' The offline prompt stays off while PrinterSet hands cmbOutPrinter to talteLixerSet,
        ' which may raise cmbOutPrinter's change handler during loading.
        m_offlinecheck = False
        ' This copies the array reference and does not copy the papers. Until CutomPaperListAdd
        ' grows the array, both objects see the same custom papers.
        m_custompaper = m_TalteLix.m_custompaper
        '***
        lblOutPaperSize.Text = SAME
        PrinterSet()
        FontSet()
        FontSizeSet()
        FontStyleSet()
        PenSet()
        PaperOrientSet()
        MarginSet()
        HeaderSet()
        FooterSet()
        m_offlinecheck = True
        '***
        Me.ShowDialog()
        Exit Sub
    End Sub

    '*** ヘッダーデータセット
    Private Sub HeaderSet()
        With Me.m_TalteLix
            Me.txtHeaderText.Text = .tao_HeaderText
            ' StringAlignment Near, Center and Far map to the three radio buttons in order.
            ' StyleData writes them back as 0, 1 and 2 in slot 27.
            Select Case .tao_HeaderAlignX
                Case StringAlignment.Near
                    HeaderRadioButton1.Checked = True
                Case StringAlignment.Center
                    HeaderRadioButton2.Checked = True
                Case StringAlignment.Far
                    HeaderRadioButton3.Checked = True
            End Select
            ' The header pen supplies both the swatch colour and the line width. StyleData stores
            ' the colour by its Name, and StyleData2Control converts that name back through
            ' ColorName2Color.
            Dim HeaderBrshColor As Color = .tao_HeaderPen.Color
            Dim HeaderLineWidth As Single = .tao_HeaderPen.Width
            Me.txtHeaderLineWidth.Text = CStr(HeaderLineWidth)
            Me.txtHeaderLineBrs.BackColor = HeaderBrshColor
            Me.txtHeaderStyle.Text = CStr(.tao_HeaderStyle)
        End With
    End Sub
    '*** フッターデータセット
    Private Sub FooterSet()
        With Me.m_TalteLix
            Me.txtFooterText.Text = .tao_FooterText
            ' Same mapping as the header: slot 32 receives 0, 1 or 2 from footerRadioButton1 to 3.
            Select Case .tao_FooterAlignX
                Case StringAlignment.Near
                    footerRadioButton1.Checked = True
                Case StringAlignment.Center
                    footerRadioButton2.Checked = True
                Case StringAlignment.Far
                    footerRadioButton3.Checked = True
            End Select
            Dim FooterBrshColor As Color = .tao_FooterPen.Color
            Dim FooterLineWidth As Single = .tao_FooterPen.Width
            Me.txtFooterLineWidth.Text = CStr(FooterLineWidth)
            Me.txtFooterLineBrs.BackColor = FooterBrshColor
            Me.txtFooterStyle.Text = CStr(.tao_FooterStyle)
        End With
    End Sub

    '*** プリンタデータセット
    Private Sub PrinterSet()
        ''***
        ''*** 各PCのインストールプリンタ名はどれも異なる。
        ''*** 異なる場所に製品をセットする・・・プリンタ名は異なる
        ''*** 初期値を前回値・通常プリンタ値に設定する
        ''***
        Dim prnname As String = g_outprnname
        ' Each printer combo is passed to talteLixerSet together with the name held in
        ' g_outprnname or g_emprnname. The two combos differ only in that starting name.
        m_TalteLix.talteLixerSet(cmbOutPrinter, prnname)
        prnname = g_emprnname
        m_TalteLix.talteLixerSet(cmbEMPrinter, prnname)
    End Sub

    '*** フォント
    Private Sub FontSet()
        ' A single enumeration of the installed font families feeds all three font combos.
        Dim fonts As FontFamily() = FontFamily.Families()
        cmbMainFont.DisplayMember = "Name"  '値ではなく名前を表示させる
        cmbMainFont.DataSource = fonts
        cmbMainFont.Text = m_TalteLix.tao_FontName
        cmbHeaderFont.DisplayMember = "Name"  '値ではなく名前を表示させる
        ' The header and footer combos each get their own cloned array. Combos bound to one shared
        ' list object share a CurrencyManager, so a font chosen in one would move the others.
        cmbHeaderFont.DataSource = fonts.Clone()
        cmbHeaderFont.Text = m_TalteLix.tao_HeaderFontName
        cmbFooterFont.DisplayMember = "Name"  '値ではなく名前を表示させる
        cmbFooterFont.DataSource = fonts.Clone()
        cmbFooterFont.Text = m_TalteLix.tao_FooterFontName
    End Sub
    '*** フォントサイズ
    Private Sub FontSizeSet()
        With Me.m_TalteLix
            FontSize.Text = CStr(.tao_FontSize)
            HeaderSize.Text = CStr(.tao_HeaderFontSize)
            FooterSize.Text = CStr(.tao_FooterFontSize)
        End With
    End Sub
    '*** フォントスタイル
    Private Sub FontStyleSet()
        With Me.m_TalteLix
            ' Only plain Regular, Bold or Italic is matched. A combined value such as Bold Or
            ' Italic leaves all three buttons unchecked, and StyleData then leaves slot 11 as
            ' Nothing.
            Select Case .tao_FontStyle
                Case FontStyle.Regular
                    fontRegular.Checked = True
                Case FontStyle.Bold
                    fontBold.Checked = True
                Case FontStyle.Italic
                    fontItalic.Checked = True
            End Select
            Select Case .tao_HeaderFontStyle
                Case FontStyle.Regular
                    HeaderRegular.Checked = True
                Case FontStyle.Bold
                    HeaderBold.Checked = True
                Case FontStyle.Italic
                    HeaderItalic.Checked = True
            End Select
            Select Case .tao_FooterFontStyle
                Case FontStyle.Regular
                    FooterRegular.Checked = True
                Case FontStyle.Bold
                    FooterBold.Checked = True
                Case FontStyle.Italic
                    FooterItalic.Checked = True
            End Select
        End With
    End Sub
    '*** 線太さ・間隔
    Private Sub PenSet()
        With Me.m_TalteLix
            ' The pen width and the dot, chain, dash and space lengths go into boxes whose
            ' KeyPress handler admits only numeric input.
            txtPenWidth.Text = CStr(.tao_PenWidth)
            txtDot.Text = CStr(.tao_DotLength)
            txtChain.Text = CStr(.tao_DashDotLength)
            txtDash.Text = CStr(.tao_DashLength)
            txtSpace.Text = CStr(.tao_DashSpaceLen)
        End With
    End Sub

    '*** 用紙方向
    Private Sub PaperOrientSet()
        ' A value of 0 checks RadioButTate and any other value checks RadioButYoko. StyleData
        ' writes these back as "0" or "1".
        If m_TalteLix.tao_PaperOrient = 0 Then
            RadioButTate.Checked = True
        Else
            RadioButYoko.Checked = True
        End If
    End Sub

    '*** EMPrinter 用紙 index
    Private Function EMPaperIndex(ByVal Paper As Printing.PaperSize) As Integer
        ' Matching uses the PaperSize width and height in hundredths of an inch, so an output
        ' paper finds the EM entry of the same size even when the names differ. A "(custom)" paper
        ' must also match by name. The first match is returned, or -1 when none matches.
        Dim ebcdWidth As Integer = Paper.Width
        Dim ebcdHeight As Integer = Paper.Height
        Dim crr As Integer = Paper.PaperName.IndexOf("(custom)")
        '***
        Dim obj As Printing.PaperSize
        Dim i As Integer
        For i = 0 To cmbEMPaper.Items.Count - 1
            obj = CType(cmbEMPaper.Items(i), Printing.PaperSize)
            If ebcdWidth = obj.Width AndAlso ebcdHeight = obj.Height Then
                If crr >= 0 Then
                    If Paper.PaperName <> obj.PaperName Then Continue For
                    Return i
                Else
                    Return i
                End If
            End If
        Next
        '***
        Return -1
    End Function
    Private Function CustomPaperMake(ByVal Width As Integer, ByVal Height As Integer) As Printing.PaperSize
        ' Multiplying by 0.254 turns hundredths of an inch into millimetres, and CInt rounds the
        ' result. For example, 827 x 1169 gives 210.058 and 296.926, so the name becomes
        ' "(custom)W210H297".
        Dim cmW As Integer = CInt(Width * 0.254F)
        Dim cmH As Integer = CInt(Height * 0.254F)
        Dim cusname As String = "(custom)W" & CStr(cmW) & "H" & CStr(cmH)
        ' The new PaperSize keeps the original hundredths-of-an-inch width and height. Only its
        ' name carries millimetres.
        Dim cuspaper As New Printing.PaperSize(cusname, Width, Height)
        Return cuspaper
    End Function

    '*** スタイルデータセット
    '*** EMPrinter 選択時
    Private Sub cmbEMPrinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEMPrinter.SelectedIndexChanged
        ' An empty name means no printer is selected, so the EM paper list is left as it was.
        Dim prnname As String = Me.cmbEMPrinter.Text
        If prnname = "" Then Exit Sub
        ' The form is repainted before the paper query, which may be slow, so it is not left
        ' half-drawn under the wait cursor.
        Me.Refresh()
        Me.Cursor = Cursors.WaitCursor
        '***
        Me.m_TalteLix.taoGetPaperList(prnname, Me.m_empaperlist)
        '***
        Me.cmbEMPaper.Visible = False
        Me.cmbEMPaper.Items.Clear()
        Me.cmbEMPaper.DisplayMember = "PaperName"                       '値ではなく名前を表示させる
        ' The items are PaperSize objects, and other methods cast SelectedItem and Items(i) back
        ' to PaperSize. Only PaperSize objects may therefore be added.
        Me.cmbEMPaper.Items.AddRange(m_empaperlist)
        Me.cmbEMPaper.Visible = True
        '***
        Me.m_TalteLix.taoPaperSet(prnname, Me.cmbEMPaper, g_paper)
        '***
        lblEMPaper.Text = "EM用紙(" & CStr(Me.cmbEMPaper.Items.Count) & ")"
        '***
        Me.GetHardMargin(prnname)
        '***
        Me.Cursor = Cursors.Default
    End Sub
    '*** ハードマージンデータセット
    Private Sub GetHardMargin(ByVal prnname As String)
        '*** ハードマージンデータセット
        Dim mleft As Single
        Dim mTop As Single
        Dim mBottom As Single
        Dim mRight As Single
        ' Only a return value of 1 copies the hard margins. Otherwise the four boxes keep their
        ' previous text, and PaperMarginCheck compares against those old values.
        If Me.m_TalteLix.taoGetPrinterMargin(prnname, mleft, mTop, mRight, mBottom) = 1 Then
            Me.txtMarginLeft.Text = mleft.ToString                  '*** a
            Me.txtMarginTop.Text = mTop.ToString                    '*** b
            Me.txtMarginBottom.Text = mBottom.ToString              '*** c
            Me.txtMarginRight.Text = mRight.ToString                '*** d
        End If
    End Sub

    '***
    '*** データ出力・・・スタイル
    '*** スタイル設定終了
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' toTalteLix returns False when the margin or paper check reports problems. The dialog
        ' then stays open and m_styleread is left unchanged.
        If Me.toTalteLix() Then
            Me.m_TalteLix.m_styleread = 1
            '***
            Me.Close()
        End If
    End Sub

    '***
    '*** スタイルデータ(ini.file)のデータ
    '***
    Private Function StyleData() As String()
        ' The array has one slot per entry of m_stylekey. Indexes up to 39 are written here, so
        ' m_stylekey needs at least 40 entries. Slots 12, 16 and 20 are never filled and stay
        ' Nothing, as do 38 and 39 when the sheet boxes are empty.
        Dim sdata(m_stylekey.Length - 1) As String
        sdata(0) = Me.cmbOutPrinter.Text
        Dim outpaper As Printing.PaperSize = CType(Me.cmbOutPaper.SelectedItem, Printing.PaperSize)
        Dim empaper As Printing.PaperSize = CType(Me.cmbEMPaper.SelectedItem, Printing.PaperSize)

        ' A custom EM paper takes priority, then a custom output paper. Otherwise the output paper
        ' name is stored with the millimetre sizes from txtPaperw and txtPaperH. For a custom
        ' paper, slots 2 and 3 hold the PaperSize Width and Height instead.
        If empaper.PaperName.IndexOf("(custom)") >= 0 Then         '*** カスタム用紙
            sdata(1) = empaper.PaperName
            sdata(37) = empaper.PaperName
            sdata(2) = CStr(empaper.Width)
            sdata(3) = CStr(empaper.Height)
        ElseIf outpaper.PaperName.IndexOf("(custom)") >= 0 Then    '*** カスタム用紙
            sdata(1) = outpaper.PaperName
            sdata(37) = outpaper.PaperName
            sdata(2) = CStr(outpaper.Width)
            sdata(3) = CStr(outpaper.Height)
        Else
            sdata(1) = Me.cmbOutPaper.Text
            sdata(37) = Me.cmbOutPaper.Text
            sdata(2) = Me.txtPaperw.Text
            sdata(3) = Me.txtPaperH.Text
        End If
        ' Orientation is stored as "0" when RadioButTate is checked and as "1" otherwise, matching
        ' PaperOrientSet.
        If Me.RadioButTate.Checked Then
            sdata(4) = "0"
        Else
            sdata(4) = "1"
        End If
        sdata(5) = Me.txtMarginL.Text
        sdata(6) = Me.txtMarginT.Text
        sdata(7) = Me.txtMarginR.Text
        sdata(8) = Me.txtMarginB.Text
        sdata(9) = Me.cmbMainFont.Text
        sdata(10) = Me.FontSize.Text
        ' Select Case True takes the first checked button: Regular is 0, Bold is 1 and Italic is
        ' 2. StyleData2Control reads the same codes back, treating any other value as italic.
        Select Case True
            Case Me.fontRegular.Checked
                sdata(11) = CStr(0)
            Case Me.fontBold.Checked
                sdata(11) = CStr(1)
            Case Me.fontItalic.Checked
                sdata(11) = CStr(2)
        End Select
        sdata(13) = Me.cmbHeaderFont.Text
        sdata(14) = Me.HeaderSize.Text
        Select Case True
            Case Me.HeaderRegular.Checked
                sdata(15) = CStr(0)
            Case Me.HeaderBold.Checked
                sdata(15) = CStr(1)
            Case Me.HeaderItalic.Checked
                sdata(15) = CStr(2)
        End Select
        sdata(17) = Me.cmbFooterFont.Text
        sdata(18) = Me.FooterSize.Text
        Select Case True
            Case Me.FooterRegular.Checked
                sdata(19) = CStr(0)
            Case Me.FooterBold.Checked
                sdata(19) = CStr(1)
            Case Me.FooterItalic.Checked
                sdata(19) = CStr(2)
        End Select
        sdata(22) = Me.txtDot.Text
        sdata(23) = Me.txtDash.Text
        sdata(24) = Me.txtChain.Text
        sdata(25) = Me.txtSpace.Text
        sdata(21) = Me.txtPenWidth.Text
        sdata(36) = Me.cmbEMPrinter.Text
        ' Slot 37 was set from a paper name above. It is empty only when that name was empty, and
        ' in that case it falls back to the EM paper text.
        If sdata(37) = "" Then
            sdata(37) = Me.cmbEMPaper.Text
        End If
        sdata(26) = Me.txtHeaderText.Text        'ヘッダー
        Select Case True
            Case Me.HeaderRadioButton1.Checked
                sdata(27) = CStr(0)
            Case Me.HeaderRadioButton2.Checked
                sdata(27) = CStr(1)
            Case Me.HeaderRadioButton3.Checked
                sdata(27) = CStr(2)
        End Select
        sdata(28) = Me.txtHeaderStyle.Text 'ヘッダーフレーム(矩形)
        sdata(29) = Me.txtHeaderLineWidth.Text    'ヘッダーライン幅
        ' The colour is stored by Color.Name. For a colour that is not a known named colour, this
        ' is its ARGB value as hex text.
        sdata(30) = Me.txtHeaderLineBrs.BackColor.Name    'ヘッダー
        sdata(31) = Me.txtFooterText.Text        'フッター
        Select Case True
            Case Me.footerRadioButton1.Checked
                sdata(32) = CStr(0)
            Case Me.footerRadioButton2.Checked
                sdata(32) = CStr(1)
            Case Me.footerRadioButton3.Checked
                sdata(32) = CStr(2)
        End Select
        sdata(33) = Me.txtFooterStyle.Text 'フッターフレーム(矩形)
        sdata(34) = Me.txtFooterLineWidth.Text    'フッターライン幅
        sdata(35) = Me.txtFooterLineBrs.BackColor.Name
        Dim blkdt As String
        Dim chno As Integer
        Dim blkname As String
        ' The sheet boxes hold text of the form "path#block", with the path relative to m_dir. The
        ' path is resolved to an absolute one and the block name appended again, so
        ' "sub\top.dat#B1" becomes the absolute path plus "#B1". Text without "#", or beginning
        ' with it, is stored unchanged.
        If Me.txtPageTopSheet.Text <> "" Then
            blkdt = Me.txtPageTopSheet.Text
            chno = blkdt.IndexOf("#")
            If chno > 0 Then
                blkname = blkdt.Substring(chno + 1)
                blkdt = blkdt.Substring(0, chno)
                blkdt = cfile.Relative2AbsolutePath(Me.m_dir, blkdt)
                blkdt = blkdt & "#" & blkname
            End If
            sdata(38) = blkdt                               'トップシート
        End If
        If Me.txtPageEndSheet.Text <> "" Then
            blkdt = Me.txtPageEndSheet.Text
            chno = blkdt.IndexOf("#")
            If chno > 0 Then
                blkname = blkdt.Substring(chno + 1)
                blkdt = blkdt.Substring(0, chno)
                blkdt = cfile.Relative2AbsolutePath(Me.m_dir, blkdt)
                blkdt = blkdt & "#" & blkname
            End If
            sdata(39) = blkdt                               'エンドシート
        End If
        Return sdata
    End Function

    '*** タブコントロール変更
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Only tab 5 does anything: its list is rebuilt from the current control values each time
        ' it is selected.
        Select Case Me.TabControl1.SelectedIndex
            Case 5
                StyleListView()
        End Select
    End Sub

    '*** スタイル保存
    Private Sub StyleSave()
        ' The values come from the controls rather than from m_TalteLix, so the registered style
        ' includes edits not yet applied with cmdExit.
        Dim sdata() As String = StyleData()
        Dim copypaper As Integer = 0
        '*** カスタム用紙・・・通常プリンタの既定用紙で保存
        If Me.chkPrinter.Checked AndAlso sdata(1).IndexOf("(custom)") >= 0 Then
            Dim ct As String = "カスタム用紙が設定されてます" & vbCrLf & _
                               "通常使うプリンタの既定用紙に変更されます" & vbCrLf & vbCrLf & _
                               "よろしいですか?"
            Select Case MsgBox(ct, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "")
                Case MsgBoxResult.Yes
                    copypaper = 1
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        '*** 用紙をEMプリンタの既定用紙とする
        If copypaper = 1 Then
            sdata(0) = ""
            sdata(1) = ""
            sdata(2) = ""
            sdata(3) = ""
            sdata(36) = ""
            sdata(37) = ""
        End If
        '*** スタイル保存(登録)
        Dim comment As String = Me.txtComment.Text
        Dim stylename As String = Me.txtStyleName.Text
        ' txtFileName is resolved against m_dir. A positive return adds the name to cmbIniList,
        ' even when that name is already listed.
        If StyleFileSave(cfile.Relative2AbsolutePath(Me.m_dir, Me.txtFileName.Text), stylename, comment, sdata) > 0 Then
            Me.cmbIniList.Items.Add(stylename)
        End If
    End Sub

    '*** 設定中止
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '*** データセットしない
        m_TalteLix = Nothing
        '***
        Me.Close()
    End Sub

    '*** マージンデータセット
    Private Sub MarginSet()
        With Me.m_TalteLix                                   'tao_FormActivate() ReadStyle() で スタイルデータ出力済み
            txtMarginL.Text = CStr(.tao_MarginLeft)         '*** e
            txtMarginT.Text = CStr(.tao_MarginTop)          '*** f
            txtMarginR.Text = CStr(.tao_MarginRight)        '*** g
            txtMarginB.Text = CStr(.tao_MarginBottom)       '*** h
            ' The printable width and length are rounded to whole millimetres. PrintablSizeSet
            ' overwrites these boxes once the paper or a margin changes.
            txtprnW.Text = CStr(CInt(.talteLixableWidth))  '*** 印字巾(mm)
            txtprnH.Text = CStr(CInt(.talteLixableHeight)) '*** 印字長(mm)
        End With
    End Sub

    '***
    '*** 印字幅・印字長データセット
    '***
    Private Sub PrintablSizeSet()
        Dim pw As Single = CSng(Val(txtPaperw.Text))        '*** i 用紙横(パーツとの幅)
        Dim ph As Single = CSng(Val(txtPaperH.Text))        '*** j 用紙縦(パーツとの幅)
        ' Each margin box raises TextChanged on every keystroke and when it is filled. Leaving
        ' early on an empty box keeps the last printable size. Val reads only a leading number and
        ' gives 0 for other text.
        If Me.txtMarginL.Text = "" OrElse Me.txtMarginR.Text = "" OrElse _
            Me.txtMarginT.Text = "" OrElse Me.txtMarginB.Text = "" Then Exit Sub
        Dim w As Single                                     '*** a
        Dim h As Single                                     '*** b
        ' With RadioButTate the paper is used as it is; otherwise width and height swap. A 210 x
        ' 297 paper with 10 mm margins gives 190 x 277, or 277 x 190 with the other button.
        If RadioButTate.Checked Then
            w = CSng(pw - Val(txtMarginL.Text) - Val(txtMarginR.Text))
            h = CSng(ph - Val(txtMarginT.Text) - Val(txtMarginB.Text))
        Else
            w = CSng(ph - Val(txtMarginL.Text) - Val(txtMarginR.Text))
            h = CSng(pw - Val(txtMarginT.Text) - Val(txtMarginB.Text))
        End If
        ' CInt rounds to whole millimetres, rounding a value ending in .5 to the even neighbour.
        txtprnH.Text = CStr(CInt(h))
        txtprnW.Text = CStr(CInt(w))
    End Sub
    '***
    '*** マージンチェック
    '***
    Private Function PaperMarginCheck() As String
        ' Every margin, hard-margin and frame box is parsed with CSng, so all of them must hold
        ' numeric text when the check runs.
        Dim mgL As Single = CSng(txtMarginL.Text)           '*** e
        Dim mgT As Single = CSng(txtMarginT.Text)           '*** f
        Dim mgR As Single = CSng(txtMarginR.Text)           '*** g
        Dim mgB As Single = CSng(txtMarginB.Text)           '*** h
        Dim mghL As Single = CSng(txtMarginLeft.Text)       '*** ハードマージン a
        Dim mghT As Single = CSng(txtMarginTop.Text)        '*** 　　　〃　b
        Dim mghR As Single = CSng(txtMarginRight.Text)      '*** 　　　〃　c
        Dim mghB As Single = CSng(txtMarginBottom.Text)     '*** 　　　〃　d
        Dim hderflmw As Single = CSng(txtHeaderStyle.Text)  '*** ヘッダースタイル
        Dim fterflmw As Single = CSng(txtFooterStyle.Text)  '*** フッタースタイル
        Dim ct As String = ""

        '*** 用紙外
        If mghL > mgL Then ct = "左マージンがハードマージンより小さい" & vbCrLf
        If mghT > mgT Then ct &= "上マージンがハードマージンより小さい" & vbCrLf
        If mghR > mgR Then ct &= "右マージンがハードマージンより小さい" & vbCrLf
        If mghB > mgB Then ct &= "下マージンがハードマージンより小さい" & vbCrLf
        ' The frame must fit in what is left after the hard margin. With a 15 mm top margin and a
        ' 5 mm hard margin, the frame value may be at most 10.
        If hderflmw > (mgT - mghT) Then ct &= "上マージンにヘッダー矩形(線位置)の余裕がありません" & vbCrLf
        If fterflmw > (mgB - mghB) Then ct &= "下マージンにフッター矩形(線位置)の余裕がありません" & vbCrLf

        '*** ヘッダースタイル
        If Me.txtHeaderText.Text <> "" Then
            ' Points are converted to millimetres (1 pt = 25.4/72 mm), so 10.5 pt is about 3.7 mm.
            ' The room is the top margin minus the hard margin, minus the frame width when it lies
            ' strictly between 0 and 5, and the text needs 1 mm to spare. For example, 15 − 5 − 2
            ' = 8, and 3.7 ≤ 7 passes.
            Dim fsz As Single = CSng(CSng(Me.HeaderSize.Text) * 25.4 / 72)
            mgT = CSng(mgT - mghT)
            If hderflmw > 0 AndAlso hderflmw < 5 Then mgT = mgT - hderflmw
            If fsz > mgT - 1.0F Then ct &= "上マージンにヘッダー文字の余裕がありません" & vbCrLf
        End If
        '*** フッタースタイル
        If Me.txtFooterText.Text <> "" Then
            ' Same rule for the footer: the bottom margin minus the hard margin, minus a frame
            ' width between 0 and 5, must exceed the footer text height by 1 mm.
            Dim fsz As Single = CSng(CSng(Me.FooterSize.Text) * 25.4 / 72)
            mgB = CSng(mgB - mghB)
            If fterflmw > 0 AndAlso fterflmw < 5 Then mgB = mgB - fterflmw
            If fsz > mgB - 1.0F Then ct &= "下マージンにフッター文字の余裕がありません" & vbCrLf
        End If

        '*** 用紙チェック
        Dim outp As String = cmbOutPaper.Text
        Dim emp As String = cmbEMPaper.Text
        ' Unless the output paper is a custom one, the output and EM paper combos must show the
        ' same name.
        If outp.IndexOf("(custom)") < 0 AndAlso outp <> emp Then
            ct &= "用紙が異なります"
        End If

        Return ct
    End Function

    '***
    '***スタイル登録値のデータセット
    '***
    Private Function toTalteLix() As Boolean
        ' Validation comes first. The style object is only changed when the message is empty.
        Dim ct As String = PaperMarginCheck()
        If ct <> "" Then
            MsgBox(ct, MsgBoxStyle.Exclamation, "マージン・用紙チェック")
            Return False
        End If
        '***
        With Me.m_TalteLix
            ' ReDim Preserve in CutomPaperListAdd replaces the array, so any added custom papers
            ' reach m_TalteLix only through this copy. An empty list leaves its own list
            ' untouched.
            If m_custompaper.Length > 0 Then .m_custompaper = m_custompaper
            ' The slot array is rebuilt here from the controls, after the custom paper list has
            ' been handed over, and passed to toTalteLixValue as a whole.
            Dim sdata() As String = StyleData()
            .toTalteLixValue(sdata)
        End With
        Return True
    End Function

    '***
    '*** スタイルリストビュー
    '***
    Private Sub StyleListView()
        ' The labels come from m_stylekeyname and the values from StyleData. Rows are built only
        ' up to the shorter of the two arrays.
        Dim stylename As String() = m_stylekeyname
        Dim sdata As String() = StyleData()
        Me.ListView1.Items.Clear()
        Dim mxcnt As Integer = Math.Min(stylename.Length, sdata.Length)
        '***
        With Me.ListView1
            Dim lvsumWidth As Integer = 120
            ' The data column gets the remaining width: the list width minus the 120 px name
            ' column minus a further 25 px.
            Dim lvWidth As Integer = .Width - lvsumWidth - 25
            .View = View.Details              '*** View.Details にしないと見た目がぜんぜん
            .Items.Clear()
            .Columns.Clear()
            ' Grid lines are off while the rows are rebuilt and switched on again after the last
            ' row is added.
            .GridLines = False
            Dim clm1 As New ColumnHeader() With {.Text = "名前", .Width = lvsumWidth}
            Dim clm2 As New ColumnHeader() With {.Text = "データ", .Width = lvWidth}
            Dim clms() As ColumnHeader = New ColumnHeader() {clm1, clm2}
            Me.ListView1.Columns.AddRange(clms)
            For cnt As Integer = 0 To mxcnt - 1
                Dim item As New System.Windows.Forms.ListViewItem(stylename(cnt))
                item.SubItems.Add(sdata(cnt))
                Me.ListView1.Items.Add(item)
            Next
            ' Scrolls so the last row is visible. The check avoids calling EnsureVisible on an
            ' empty list.
            If ListView1.Items.Count > 0 Then ListView1.EnsureVisible(ListView1.Items.Count - 1)
            .GridLines = True
            Me.ListView1.Refresh()
        End With
    End Sub

    '***
    '*** 登録
    '***
    Private Sub butStyleReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStyleReg.Click
        Me.StyleSave()
        '***
    End Sub

    '***
    '*** 用紙方向
    '***
    Private Sub RadioButYoko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButYoko.Click
        Me.PrintablSizeSet()
    End Sub
    '***
    '***
    Private Sub RadioButTate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButTate.Click
        Me.PrintablSizeSet()
    End Sub

    '***
    '*** ListView 行の高さを書き換え
    '***
    Private Sub LisViewRowHeight()
        ' A 1 x 18 pixel image list makes every ListView row 18 px high, although no image is ever
        ' shown.
        Dim imgList As ImageList = New ImageList
        imgList.ImageSize = New Size(1, 18)
        Me.ListView1.SmallImageList = imgList
    End Sub

    '***
    '*** プリンター変更
    '***
    Private Sub cmbOutPrinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutPrinter.SelectedIndexChanged
        Dim prnname As String = Me.cmbOutPrinter.Text
        If prnname = "" Then Exit Sub
        Me.Refresh()
        Me.Cursor = Cursors.WaitCursor
        '***
        Me.Label2.ForeColor = Color.Red
        Me.Label2.BringToFront()
        Me.Label2.Text = "出力プリンタ　オフラインチェック中..."
        Me.Label2.Refresh()
        ' PrinterOffLineMsg returns True when the printer may be used. Only then is the output
        ' paper list reloaded; otherwise the old list stays.
        Dim offline As Boolean = PrinterOffLineMsg(prnname)
        '***
        Me.Label2.ForeColor = Color.Black
        Me.Label2.Text = "出力プリンタ"
        Me.Label2.Refresh()
        If offline Then
            Me.m_TalteLix.taoGetPaperList(prnname, Me.m_outpaperlist)
            Me.cmbOutPaper.Visible = False
            Me.cmbOutPaper.Items.Clear()
            Me.cmbOutPaper.DisplayMember = "PaperName"                       '値ではなく名前を表示させる
            Me.cmbOutPaper.Items.AddRange(m_outpaperlist)
            Me.cmbOutPaper.Visible = True
            '***
            Me.m_TalteLix.taoPaperSet(prnname, Me.cmbOutPaper, g_paper)
            '***
            lblOutPaper.Text = "用紙(" & CStr(Me.cmbOutPaper.Items.Count) & ")"
        End If
        '***
        Me.Cursor = Cursors.Default
    End Sub

    Private Function PrinterOffLineMsg(ByVal PrinterName As String) As Boolean
        ' Returns at once while FormShow is still filling the controls.
        If Not Me.m_offlinecheck Then Return True
        ' A True result from talteLixerOffLine is accepted without a prompt. Otherwise the user
        ' decides.
        Dim offline As Boolean = m_TalteLix.talteLixerOffLine(PrinterName)
        ' A True result from talteLixerOffLine is accepted directly. Only a False result leads to
        ' the Yes/No question.
        If offline Then Return True
        If MsgBox(PrinterName & " はオフラインです。" & vbCrLf & _
                  "このプリンタを使用しますか?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "プリンタチェック") = MsgBoxResult.Yes Then
            '***
            '***
            Return True
        Else
            MsgBox("プリンタを変更ください。", MsgBoxStyle.OkOnly, "プリンタチェック")
            Return False
        End If
    End Function

    '***
    '***
    '***
    Private Sub ListView1_DrawColumnHeader(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        ' These Draw handlers run only when ListView1 is owner-drawn. Headers use the default
        ' drawing, DrawItem draws nothing, and each cell is drawn as plain text by DrawSubItem.
        e.DrawDefault = True
        Exit Sub
    End Sub
    '****
    Private Sub ListView1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListView1.DrawItem
        Exit Sub
    End Sub
    '****
    Private Sub ListView1_DrawSubItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        e.DrawText()
        Exit Sub
    End Sub
    '****
    Private Sub ListView1_MouseCaptureChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.MouseCaptureChanged
        Exit Sub
    End Sub
    '****
    Private Sub ListView1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseWheel
        ' The whole list is redrawn after a wheel scroll so the owner-drawn cells are repainted.
        Me.ListView1.Refresh()
        Exit Sub
    End Sub
    '****
    Private Sub txtMarginB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMarginB.TextChanged
        ' Editing any of the four margins recomputes the printable width and length through
        ' PrintablSizeSet.
        Me.PrintablSizeSet()
    End Sub
    '****
    Private Sub txtMarginL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMarginL.TextChanged
        Me.PrintablSizeSet()
    End Sub
    '****
    Private Sub txtMarginR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMarginR.TextChanged
        Me.PrintablSizeSet()
    End Sub
    '****
    Private Sub txtMarginT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMarginT.TextChanged
        Me.PrintablSizeSet()
    End Sub

    '****
    Private Sub txtHeaderLineBrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeaderLineBrs.Click
        ' The text box serves as a colour swatch. A click passes its current colour to
        ' GetColorDialog, and the returned colour becomes the new swatch colour, which StyleData
        ' later saves by name.
        Dim tmp As Color = txtHeaderLineBrs.BackColor
        Me.txtHeaderLineBrs.BackColor = GetColorDialog(tmp)
    End Sub
    Private Sub txtFooterLineBrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFooterLineBrs.Click
        Dim tmp As Color = txtFooterLineBrs.BackColor
        Me.txtFooterLineBrs.BackColor = GetColorDialog(tmp)
    End Sub
    Private Sub txtHeaderStyle_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                    Handles txtHeaderStyle.KeyPress, txtHeaderLineWidth.KeyPress, txtFooterStyle.KeyPress, txtFooterLineWidth.KeyPress, _
                    FontSize.KeyPress, txtDash.KeyPress, txtChain.KeyPress, HeaderSize.KeyPress, txtDot.KeyPress, txtSpace.KeyPress, _
                    FooterSize.KeyPress, txtPenWidth.KeyPress, txtMarginB.KeyPress, txtMarginR.KeyPress, txtMarginT.KeyPress, txtMarginL.KeyPress
        '--------------------------------------------------------------------------
        '  条件：テキストボックスに値を入力する場面
        '
        '  処理：数値、小数点、編集キー以外はキャンセルする。
        '--------------------------------------------------------------------------
        TextBoxSingleKeyPress(e)
    End Sub


    '***
    '***
    '***
    Private Sub StyleListSet(ByVal FileName As String)
        ' A missing file leaves the current list unchanged.
        If Not File.Exists(FileName) Then Exit Sub
        Dim cini As New taoIniProf(FileName)
        '*** スタイル数
        Dim exccnt As Integer = CInt(Val(cini("Styles", "Count")))
        cmbIniList.Items.Clear()
        cmbIniList.Enabled = True
        For i As Integer = 0 To exccnt - 1
            Dim stylename As String = cini("Styles", "Name" & CStr(i))
            If stylename <> "" Then Me.cmbIniList.Items.Add(stylename)
        Next
        ' With no named styles, a single placeholder entry is shown and selected, and the combo is
        ' disabled.
        If Me.cmbIniList.Items.Count = 0 Then
            cmbIniList.Items.Add("登録スタイルリストはありません")
            cmbIniList.SelectedIndex = 0
            cmbIniList.Enabled = False
        End If
    End Sub

    '****
    '*** スタイル一覧選択
    '****
    Private Sub cmbIniList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIniList.SelectedIndexChanged
        ' The combo index is used directly as N in the CommentN key. It matches the file only
        ' while the combo lists the names in file order with no gaps.
        Dim ndx As Integer = Me.cmbIniList.SelectedIndex
        If ndx < 0 Then Exit Sub
        Dim fname As String = cfile.Relative2AbsolutePath(Me.m_dir, txtStyleFileName.Text)
        Dim cini As New taoIniProf(fname)
        txtComment.Text = cini("Styles", "Comment" & CStr(ndx))      '***.Text
        Me.txtSaveComment.Text = Me.txtComment.Text
        '***
        Me.txtStyleName.Text = Me.cmbIniList.Text
        ' A Nothing result leaves every control as it was. Only the comment and name boxes have
        ' been updated by then.
        Dim styledata() As String = StyleFileRead(Me.txtStyleName.Text, fname)
        If styledata Is Nothing Then Exit Sub
        StyleData2Control(styledata)
    End Sub
    Private Sub cmdFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileOpen.Click
        ' chkNewFile is passed to StyleFileOpen. The chosen path is shown relative to m_dir and
        ' resolved again in StyleSave.
        Dim fname As String = StyleFileOpen(m_dir, chkNewFile.Checked)
        If fname = "" Then Exit Sub
        Me.txtFileName.Text = cfile.RelativeFileName(m_dir, fname)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Reads the layout returned by StyleFileRead, which differs from StyleData's slot layout. Here
    ''' 0 is the printer, 1 the EM paper, 2 the orientation, 3 to 6 the margins L, T, R, B, and 32
    ''' and 33 the sheets.
    ''' </summary>
    Private Sub StyleData2Control(ByVal styledata() As String)
        '***
        If cmbOutPrinter.Text <> styledata(0) Then
            cmbOutPrinter.Text = styledata(0)
        End If
        If styledata(2) = "0" Then
            RadioButTate.Checked = True
        Else
            RadioButYoko.Checked = True
        End If
        txtMarginL.Text = styledata(3)
        txtMarginT.Text = styledata(4)
        txtMarginR.Text = styledata(5)
        txtMarginB.Text = styledata(6)
        ' The EM paper is set after the margins, so its change handler recomputes the printable
        ' size with the new margins and selects the matching output paper.
        cmbEMPaper.Text = styledata(1)
        cmbMainFont.Text = styledata(7)
        FontSize.Text = styledata(8)
        ' "0" means regular and "1" bold; any other value, including an empty one, selects italic.
        ' The header and footer use the same rule.
        If styledata(9) = "0" Then
            fontRegular.Checked = True
        ElseIf styledata(9) = "1" Then
            fontBold.Checked = True
        Else
            fontItalic.Checked = True
        End If
        cmbHeaderFont.Text = styledata(10)
        HeaderSize.Text = styledata(11)
        If styledata(12) = "0" Then
            HeaderRegular.Checked = True
        ElseIf styledata(12) = "1" Then
            HeaderBold.Checked = True
        Else
            HeaderItalic.Checked = True
        End If
        cmbFooterFont.Text = styledata(13)
        FooterSize.Text = styledata(14)
        If styledata(15) = "0" Then
            FooterRegular.Checked = True
        ElseIf styledata(15) = "1" Then
            FooterBold.Checked = True
        Else
            FooterItalic.Checked = True
        End If
        txtDot.Text = styledata(16)
        txtDash.Text = styledata(17)
        txtChain.Text = styledata(18)
        txtSpace.Text = styledata(19)
        txtPenWidth.Text = styledata(20)
        cmbEMPrinter.Text = styledata(21)
        txtHeaderText.Text = styledata(22)
        ' Alignment is applied only when there is header text. Otherwise the radio buttons keep
        ' their current state.
        If styledata(22) <> "" Then
            If styledata(23) = "0" Then
                HeaderRadioButton1.Checked = True
            ElseIf styledata(23) = "1" Then
                HeaderRadioButton2.Checked = True
            Else
                HeaderRadioButton3.Checked = True
            End If
        End If
        txtHeaderStyle.Text = styledata(24)
        txtHeaderLineWidth.Text = styledata(25)
        ' The colour name saved by StyleData is converted back into a Color for the swatch.
        txtHeaderLineBrs.BackColor = taltelixcommon.ColorName2Color(styledata(26))

        txtFooterText.Text = styledata(27)
        If styledata(27) <> "" Then
            If styledata(28) = "0" Then
                footerRadioButton1.Checked = True
            ElseIf styledata(28) = "1" Then
                footerRadioButton2.Checked = True
            Else
                footerRadioButton3.Checked = True
            End If
        End If

        txtFooterStyle.Text = styledata(29)
        txtFooterLineWidth.Text = styledata(30)
        txtFooterLineBrs.BackColor = taltelixcommon.ColorName2Color(styledata(31))

        txtPageTopSheet.Text = styledata(32)
        txtPageEndSheet.Text = styledata(33)

    End Sub
    Private Sub butStyleOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStyleOpen.Click
        ' Opening a file here fills the style list and makes the same file the save target through
        ' txtFileName.
        Dim fname As String = StyleFileOpen(m_dir, False)
        If fname = "" Then Exit Sub
        Call StyleListSet(fname)
        Me.txtStyleFileName.Text = cfile.RelativeFileName(m_dir, fname)
        Me.txtFileName.Text = Me.txtStyleFileName.Text
    End Sub
    '*** Style 削除
    Private Sub butStyleDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStyleDel.Click
        ' The file is resolved from txtStyleFileName. ndx refers to the entry currently selected
        ' in cmbIniList.
        Dim fname As String = cfile.Relative2AbsolutePath(Me.m_dir, Me.txtStyleFileName.Text)
        Dim ndx As Integer = Me.cmbIniList.SelectedIndex
        Dim stylename As String = Me.cmbIniList.Text
        Dim cini As New taoIniProf
        Dim exccnt As Integer = cini.GetIniInteger("Styles", "Count", 0, fname)
        ' With several styles, every Name and Comment key is read and then deleted, the selected
        ' entry is blanked, and the remaining entries are rewritten with fresh numbers. For
        ' example, A, B, C with index 1 removed become Name0 = A, Name1 = C and Count = 2.
        If exccnt > 1 Then
            Dim stylekey(exccnt - 1) As String
            Dim stylecomment(exccnt - 1) As String
            For i As Integer = 0 To exccnt - 1
                stylekey(i) = cini.GetIniString("Styles", "Name" & CStr(i), "", fname)
                stylecomment(i) = cini.GetIniString("Styles", "Comment" & CStr(i), "", fname)
                cini.IniKeyDel("Styles", "Name" & CStr(i), fname)
                cini.IniKeyDel("Styles", "Comment" & CStr(i), fname)
            Next
            stylekey(ndx) = "" : stylecomment(ndx) = ""
            Dim scnt As Integer = 0
            For i As Integer = 0 To exccnt - 1
                If stylekey(i) <> "" Then
                    cini.WriteIniString("Styles", "Name" & scnt.ToString, stylekey(i), fname)
                    cini.WriteIniString("Styles", "Comment" & scnt.ToString, stylecomment(i), fname)
                    scnt += 1
                End If
            Next
            cini.WriteIniString("Styles", "Count", scnt.ToString, fname)
            Me.cmbIniList.Items.Remove(cmbIniList.SelectedItem)
        ElseIf exccnt = 1 Then
            ' With exactly one style, that style's own section and all of its Styles keys,
            ' including Count, are deleted. With a count of 0, nothing happens.
            cini.IniSectionKeyDel(stylename, fname)
            cini.IniKeyDel("Styles", "Name0", fname)
            cini.IniKeyDel("Styles", "Comment0", fname)
            cini.IniKeyDel("Styles", "Count", fname)
        End If
    End Sub
    Private Sub butPageTopBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPageTopBlock.Click, butPageEndBlock.Click
        '*** M_TalteLix Form loadとform shownの間に実行される
        Dim blkform As New taoBlockData
        blkform.FormShow(Me.m_TalteLix)
        ' A cancelled block dialog leaves both sheet boxes unchanged.
        If blkform.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim blkdt As String = blkform.BlockName
        Dim blkname As String
        Dim chno As Integer = blkdt.IndexOf("#")
        If chno > 0 Then
            blkname = blkdt.Substring(chno + 1)
            blkdt = blkdt.Substring(0, chno)
            ' Only the path before "#" is made relative to m_dir for display. StyleData turns it
            ' back into an absolute path when saving.
            blkdt = cfile.RelativeFileName(Me.m_dir, blkdt)
            blkdt = blkdt & "#" & blkname
        End If
        ' One handler serves both buttons; the sender decides which box receives the text.
        If sender Is Me.butPageTopBlock Then
            Me.txtPageTopSheet.Text = blkdt
        Else
            Me.txtPageEndSheet.Text = blkdt
        End If
    End Sub
    '***
    '***
    Private Sub cmbOutPaper_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutPaper.SelectedIndexChanged
        ' Selects the EM paper of the same size so both printers use the same paper. No change is
        ' made when no size matches.
        Dim outpaper As Printing.PaperSize = CType(cmbOutPaper.SelectedItem, Printing.PaperSize)
        Dim ndx As Integer = Me.EMPaperIndex(outpaper)
        If ndx >= 0 Then Me.cmbEMPaper.SelectedIndex = ndx
    End Sub
    Private Sub butCustomPaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCustomPaper.Click
        ' The current custom list is handed to the style object first, so the custompaper form
        ' sees sizes added earlier in this session.
        Me.m_TalteLix.m_custompaper = Me.m_custompaper
        Dim pform As New custompaper
        pform.FormShow(Me.m_TalteLix)
        If pform.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim paper As Printing.PaperSize = pform.CustomPaper
            If paper IsNot Nothing Then
                ' The paper is added only when the output list has no entry of that size, or of
                ' that name for custom papers.
                If Me.OutPaperIndex(paper) < 0 Then Me.CustomPaperAdd(paper)
            End If
        End If
    End Sub
    Private Sub cmbEMPaper_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEMPaper.SelectedIndexChanged
        If Me.cmbEMPaper.SelectedItem Is Nothing Then Exit Sub
        Dim EMPaper As Printing.PaperSize = CType(cmbEMPaper.SelectedItem, Printing.PaperSize)
        ' The size is converted from hundredths of an inch to millimetres and rounded. For
        ' example, 827 x 1169 shows as 210 x 297.
        Dim pw As Single = EMPaper.Width * 0.254F
        Dim ph As Single = EMPaper.Height * 0.254F
        pw = CInt(pw)
        ph = CInt(ph)
        txtPaperw.Text = pw.ToString
        txtPaperH.Text = ph.ToString
        Me.PrintablSizeSet()
        Dim ndx As Integer = Me.cmbEMPaper.SelectedIndex
        '***
        If cmbOutPrinter.Text = cmbEMPrinter.Text Then
            Me.cmbOutPaper.SelectedIndex = ndx                  '*** 出力プリンタ＝EMプリンタ
            Exit Sub
        End If
        '***
        '***
        ndx = Me.OutPaperIndex(EMPaper)
        If ndx >= 0 Then
            Me.cmbOutPaper.SelectedIndex = ndx                  '*** EMPaper=OutPrinter
        Else
            ' The output printer has no paper of this size, so the user is asked whether to add it
            ' as a custom paper.
            CustomAddCheck(EMPaper)
        End If
    End Sub

    ''' <summary>
    ''' Same matching rules as EMPaperIndex, but against cmbOutPaper: equal size, plus equal name
    ''' for "(custom)" papers, first match, or -1.
    ''' </summary>
    Private Function OutPaperIndex(ByVal Paper As Printing.PaperSize) As Integer
        Dim ebcdWidth As Integer = Paper.Width
        Dim ebcdHeight As Integer = Paper.Height
        Dim crr As Integer = Paper.PaperName.IndexOf("(custom)")
        Dim i As Integer
        Dim obj As Printing.PaperSize
        For i = 0 To cmbOutPaper.Items.Count - 1
            obj = CType(cmbOutPaper.Items(i), Printing.PaperSize)
            If ebcdWidth = obj.Width AndAlso ebcdHeight = obj.Height Then
                If crr >= 0 Then
                    If Paper.PaperName <> obj.PaperName Then Continue For
                    Return i
                Else
                    Return i
                End If
            End If
        Next
        Return -1
    End Function
    Private Sub CustomPaperAdd(ByVal Paper As Printing.PaperSize)
        Dim custom As Printing.PaperSize
        ' A printer paper is renamed through CustomPaperMake. A paper that is already custom keeps
        ' its name.
        If Paper.PaperName.IndexOf("(custom)") < 0 Then
            custom = CustomPaperMake(Paper.Width, Paper.Height)
        Else
            custom = Paper
        End If
        ' A non-negative result means m_outpaperlist already contains that size, so nothing is
        ' added to the combos.
        Dim crr As Integer = Me.CutomPaperListAdd(custom)
        If crr >= 0 Then Exit Sub
        ' The paper is added to both combos and selected in each by name, which makes their change
        ' handlers run for the new paper.
        Me.cmbOutPaper.Items.Add(custom)
        Dim razu As Integer = Me.cmbOutPaper.Items.Count
        Me.lblOutPaper.Text = "用紙(" & CStr(razu) & ")"
        Me.cmbEMPaper.Items.Add(custom)
        razu = Me.cmbEMPaper.Items.Count
        lblEMPaper.Text = "用紙(" & CStr(razu) & ")"
        Me.cmbEMPaper.Text = custom.PaperName
        Me.cmbOutPaper.Text = custom.PaperName
    End Sub
    Private Sub CustomAddCheck(ByVal Paper As Printing.PaperSize)
        If MsgBox("出力プリンタは、" & Paper.PaperName & " をサポートしていません" & _
                  vbCrLf & "カスタム用紙としますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, _
                  "カスタム用紙としますか？") <> MsgBoxResult.Yes Then Exit Sub
        CustomPaperAdd(Paper)
    End Sub

    '***
    '*** PaperSize[]の既存項目
    '***
    Private Function PaperListIndex(ByVal PaperList() As Printing.PaperSize, ByVal Paper As Printing.PaperSize) As Integer
        ' Only size counts here; names are ignored. Returns the first index with equal width and
        ' height, or -1.
        Dim ebcdWidth As Integer = Paper.Width
        Dim ebcdHeight As Integer = Paper.Height
        Dim i As Integer
        For i = 0 To PaperList.Length - 1
            If ebcdWidth = PaperList(i).Width AndAlso ebcdHeight = PaperList(i).Height Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Function CutomPaperListAdd(ByVal Paper As Printing.PaperSize) As Integer
        ' The check runs against the printer's own output list, not against m_custompaper itself.
        Dim crr As Integer = Me.PaperListIndex(m_outpaperlist, Paper)
        If crr >= 0 Then Return crr
        Dim len As Integer = m_custompaper.Length
        ' ReDim Preserve allocates a new array one element longer and copies the old entries. With
        ' len 2, the bounds become 0 to 2 and the paper goes in slot 2. A result of -1 means the
        ' paper was appended.
        ReDim Preserve Me.m_custompaper(0 To len)
        Me.m_custompaper(len) = Paper
        Return -1
    End Function

    Private Sub taoStyleIni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load runs when ShowDialog in FormShow first displays the form, so every control has
        ' already been filled.
        TalteLixMain.FontSizeChange(Me)
    End Sub
End Class
