' A modal dialog for picking a drawing block, either from the document's own block table or from a
' named section of a .blk profile file, and returning it to the caller. FormShow fills the
' document list and shows the form. Choosing an entry in either list draws a preview and measures
' its inked area. butProgSave fixes the chosen name, which is what enables OK. The caller then
' reads BlockName and BlockSize. The same form also saves the edited text as a block in a file,
' deletes a block from a file and saves the preview as an image.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Collections
Imports System.Math
Imports Microsoft.Win32.Registry
Imports System.Text.Encoding
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports taoMyLibrary.taoMySystem
Imports taoMyLibrary.MyAPI.WINAPI
Imports TALTELIX.Utility

Partial Class taoBlockData


#Region "MEMBER 変数宣言"

    ''' <summary>
    ''' These three helpers are created in FormShow, so FormShow must run before any handler that
    ''' uses them.
    ''' </summary>
    Private m_talteLix As TalteLix
    Private m_taoFile As taoFile
    Private m_taoIniProf As taoIniProf

    'ブロックデータ区切り文字
    Private Const PARA_SEP As Char = Chr(&H1)
    ''' <summary>
    ''' PARA_SEP separates the fields of one stored record, and the preview shows it as a comma.
    ''' LINE_SEP and BLK_SEP come only from MakeSaveData.
    ''' </summary>
    Private Const LINE_SEP As Char = Chr(&H4)
    Private Const BLK_SEP As Char = Chr(&H5)

    ''' <summary>
    ''' Holds the section names that SetBlockList last read from the current file.
    ''' </summary>
    Private m_blocklist() As String = {}

    'ブロックリストファイル関連、定数
    Private Const m_blockdatafilter As String = "ブロックデータファイル(*.blk)|*.blk"
    ''' <summary>
    ''' These three values are the marker that identifies a block data file. BlockDataSave writes
    ''' them into a new file, and GetBlockDataFile checks them with FileCheck before opening an
    ''' existing one.
    ''' </summary>
    Private Const m_blockdatafilesection As String = "TALTELIX"
    Private Const m_blockdatafiletag As String = "FILETAG"
    Private Const m_blockdatafilekey As String = "BLOCKDATA"

    'プロパティー
    Private m_rect As System.Drawing.Rectangle
    ''' <summary>
    ''' m_blocksize is m_rect (pixels of the preview bitmap) converted to millimetres in
    ''' cmbBlock_SelectedIndexChanged.
    ''' </summary>
    Private m_blocksize As System.Drawing.RectangleF

    ''' <summary>
    ''' An empty string means nothing has been chosen. Otherwise it holds a document block name or
    ''' "absolute file path#section name", as set by butProgSave_Click.
    ''' </summary>
    Private m_ProgBlockName As String = ""

    ''' <summary>
    ''' The application path, used as the base that file names in txtFileName are made relative to
    ''' and resolved from.
    ''' </summary>
    Private m_mymath As String = ""

#End Region

#Region "メイン用 Method"
    ''' <summary>
    ''' Sets up the helpers and the application path, resets the block size and fills the document
    ''' list, then shows the form modally. OK stays disabled until butProgSave_Click forms a name.
    ''' When this returns, the caller reads BlockName and BlockSize.
    ''' </summary>
    Public Sub FormShow(ByVal ptalteLix As TalteLix)
        m_talteLix = ptalteLix
        m_taoIniProf = New taoIniProf
        m_taoFile = New taoFile

        m_mymath = m_taoFile.GetAppPath
        m_blocksize = New RectangleF

        'ドキュメントブロックデータからのデータセット
        RunBlockDataSet()

        butOK.Enabled = False
        lblmsg.Text = ""
        Me.ShowDialog()

    End Sub
#End Region

#Region "内部 Method"

    Private Sub RunBlockDataSet()

        ' Each key of BlockHash becomes an entry in cmbBlock. That same text is later passed to
        ' BlockRecords for the preview.
        Dim coll As Collections.ICollection = _
            m_talteLix.BlockHash.Keys

        cmbBlock.Items.Clear()
        cmbBlock.BeginUpdate()

        Dim objKey As Object
        For Each objKey In coll
            cmbBlock.Items.Add(objKey.ToString)
        Next
        cmbBlock.EndUpdate()

        ' With no keys, a placeholder fills the disabled list, and butProgSave_Click ignores a
        ' disabled list, so the placeholder never becomes a block name.
        If coll.Count = 0 Then
            cmbBlock.Items.Add("ブロックデータなし")
            cmbBlock.SelectedIndex = 0
            cmbBlock.Enabled = False
        Else
            cmbBlock.Enabled = True
        End If
    End Sub

    'ブロックデータファイル内のセクションネームリストをコンボボックスにセットする
    Private Sub SetBlockList()

        ' With no file chosen, the current list is left as it is.
        If txtFileName.Text = "" Then Exit Sub

        Dim str As String = txtFileName.Text
        ' txtFileName holds a path relative to the application path, so it is resolved before the
        ' file is read.
        str = m_taoFile.Relative2AbsolutePath(m_mymath, str)


        'リストボックスを初期化する
        cmbFileBlock.Items.Clear()

        'ブロック名リストアレイのクリア
        ReDim m_blocklist(-1)

        'sectionnameリストをブロックデータファイルから取得
        m_blocklist = m_taoIniProf.GetIniSectionNames(str)

        Dim i As Integer

        cmbFileBlock.BeginUpdate()
        For i = 0 To m_blocklist.Length - 1
            ' Sections without a positive count, such as the TALTELIX tag section, are left out of
            ' the list.
            If m_taoIniProf.GetIniInteger(m_blocklist(i), "count", 0, str) > 0 Then
                cmbFileBlock.Items.Add(m_blocklist(i))
            End If

        Next
        cmbFileBlock.EndUpdate()


        ' The placeholder appears only when the file has no sections at all. A file whose sections
        ' all lack a positive count leaves the list empty but enabled.
        If m_blocklist.Length = 0 Then
            cmbFileBlock.Items.Add("ブロックデータなし")
            cmbFileBlock.SelectedIndex = 0
            cmbFileBlock.Enabled = False
        Else
            cmbFileBlock.Enabled = True
        End If

    End Sub
    Private Sub GetBlockDataFile()
        Dim ptaofile As String

        ' chkNewFile decides whether a save-as dialog (new file) or an open dialog (existing file)
        ' is shown.
        If chkNewFile.Checked = True Then
            'なら新規ファイル
            ptaofile = m_talteLix.taoGetSaveAsFileName("", _
                "新規ブロックデータファイルの取得", m_blockdatafilter, 1, "")
            If ptaofile <> "" Then
                ' The name is kept relative to the application folder. Every later reader turns it
                ' back into a full path with Relative2AbsolutePath.
                txtFileName.Text = m_taoFile.RelativeFileName(m_mymath, ptaofile)
                m_taoIniProf.GetIniString(m_blockdatafilesection, m_blockdatafiletag, m_blockdatafilekey, ptaofile)
                ' A new file starts with an empty block list, ready for the blocks saved into it.
                cmbFileBlock.Items.Clear()
                cmbFileBlock.Enabled = True
            End If
        Else
            'なら既存ファイル
            ptaofile = m_talteLix.taoGetOpenFileName("", _
                "ブロックデータファイルの取得", m_blockdatafilter, 1, "", False)
            If ptaofile <> "" Then
                ' A file without the TALTELIX/FILETAG marker is rejected before its name replaces
                ' the current one.
                If Not m_taoIniProf.FileCheck(m_blockdatafilesection, m_blockdatafiletag, m_blockdatafilekey, ptaofile) Then
                    MsgBox(ptaofile & vbCrLf & _
                        "このファイルはブロックデータファイルではありません")
                    Exit Sub
                End If

                txtFileName.Text = m_taoFile.RelativeFileName(m_mymath, ptaofile)
                SetBlockList()
            End If
        End If


        ' A cancelled dialog gives an empty name, and a rejected file has already left the method,
        ' so the title changes only for an accepted file.
        If ptaofile <> "" Then
            Me.Text = "BlockData  [ " & ptaofile & " ]" 'ファイルをタイトルに表示
        End If
    End Sub

    Private Function MakeSaveData(ByVal data As String) As String
        ' After the chain, commas and any existing PARA_SEP both end as BLK_SEP, and CRLF ends as
        ' LINE_SEP. For example, "a,b" CRLF "c" becomes "a" & BLK_SEP & "b" & LINE_SEP &
        ' "c".
        Return data.Replace(vbCrLf, LINE_SEP).Replace(",", PARA_SEP).Replace(PARA_SEP, BLK_SEP)
    End Function

    ''' <summary>
    ''' Returns 0 to abort (empty name, wrong extension, or the user declined to overwrite), 1 when
    ''' an existing section will be overwritten, 2 when the file exists but lacks the section, and 3
    ''' when the file does not exist yet.
    ''' </summary>
    Private Function BlockDataCheck(ByVal name As String, ByVal filename As String) As Integer
        If name = "" Then
            MsgBox("ブロックデータには、名前を付けてください。", , "ブロックデータ保存")
            Return 0
        End If

        'ファイルの存在を調べる
        If m_taoFile.FileExist(filename) Then
            ' The extension is compared in lower case, so "A.BLK" passes the same as "a.blk".
            If m_taoFile.GetFileExtension(filename).ToLower <> ".blk" Then
                MsgBox(filename & " はブロックデータファイルではありません", _
                    , "ブロックデータ保存")
                Return 0
            End If
            If m_taoIniProf.IsSection(name, filename) Then
                If MsgBox(name & " は登録されています" & vbCrLf & _
                    "上書きしますか?", _
                           MsgBoxStyle.Information + MsgBoxStyle.YesNo, _
                           "ブロックデータ保存") = MsgBoxResult.No Then
                    Return 0
                Else
                    '同じ名前のセクションがある場合、一旦クリアする
                    Return 1
                End If
            Else
                Return 2
            End If
        Else
            'ファイルがない場合も、データファイルをまえもって作成する必要はない
            'セクションセパレータをコメントとして書いておけば問題がない
            Return 3
        End If


    End Function

    Private Function BlockDataSave( _
                            ByVal name As String, _
                            ByVal comment As String, _
                            ByVal data As String, _
                            ByVal filename As String) As String

        ' BlockDataCheck's code decides the preparation. Code 1 clears the old section so no stale
        ' numbered keys remain, code 3 writes the file marker, and code 2 needs nothing.
        Dim chksta As Integer = BlockDataCheck(name, filename)

        Select Case chksta
            Case 0
                Return ""
            Case 1
                ' A missing file gets the TALTELIX/FILETAG marker first, so GetBlockDataFile's
                ' FileCheck accepts the file when it is opened later.
                m_taoIniProf.IniSectionKeyDel(name, filename)
            Case 3
                m_taoIniProf.WriteIniString(m_blockdatafilesection, m_blockdatafiletag, m_blockdatafilekey, filename)

        End Select

        'この段階でデータファイルは存在している

        'ファイルに書くドキュメントデータの形式は
        '関数、パラーメータ、２次元、マトリクス、ラッピングは実行の都度検出されるので
        '数値のみ，半角スペースを区切りコードとする。
        '複数行にわたる場合はリストはカンマコードで区切られる
        Dim crlf As String = data
        Dim s As String
        ' Starting at -1 makes the first record key "0". The keys run 0, 1, 2 and so on.
        Dim cnt As Integer = -1

        ' The loop ends only when crlf becomes empty, so it depends on taoToken consuming crlf on
        ' each pass.
        While (crlf <> "")
            s = taoToken(crlf, vbCrLf)

            If s <> "" Then
                s = Replace(s, ",", PARA_SEP)
                cnt += 1
                m_taoIniProf.WriteIniString(name, cnt.ToString, s, filename)
            End If
        End While

        ' The count key is written only when at least one record was written. For example, three
        ' non-empty pieces give keys 0, 1 and 2 and a count of 3. With none, there is no count,
        ' and SetBlockList will not list the section.
        If cnt >= 0 Then
            cnt += 1
            m_taoIniProf.WriteIniString(name, "count", cnt.ToString, filename)
        End If
        m_taoIniProf.WriteIniString(name, "Comment", comment, filename)

        ' A non-empty return tells butFileSave_Click that the save happened. An abort returns an
        ' empty string.
        Return name

    End Function

#End Region

#Region "画像保存関連関数"

    ''' <summary>
    ''' SaveType picks the default file name, the preselected filter entry and the image format.
    ''' Values 1 to 4 match the four filter entries. Value 5 has a format but no default name or
    ''' filter.
    ''' </summary>
    Private Sub ImageSave(ByVal SaveType As Integer)

        Dim pb_col As Drawing.Color = PictureBox1.BackColor

        Dim bm As New Bitmap(PictureBox1.Image)
        Using bm

            If bm Is Nothing Then Exit Sub


            ' Only the m_rect area is cloned, so the saved image holds just the inked part of the
            ' preview, not the whole picture box.
            Dim bm2 As System.Drawing.Image = bm.Clone(m_rect, bm.PixelFormat)
            Dim filename As String = ""
            Dim tf = New taoFile


            Dim filters As String = "ビットマップ(*.bmp)|*.bmp|" & _
                                    "GIF(*.gif)|*.gif|" & _
                                    "JPEG(*.jpg)|*.jpg|" & _
                                    "PNG(*.png)|*.png"
            Using bm2
                Select Case SaveType
                    Case 1
                        filename = "NewFile.BMP"
                    Case 2
                        filename = "NewFile.GIF"
                    Case 3
                        filename = "NewFile.JPEG"
                    Case 4
                        filename = "NewFile.PNG"

                End Select

                ' SaveType is also passed as the filter index, so the dialog opens on the matching
                ' file type.
                filename = tf.GetSaveAsFileName(filename, "", filters, SaveType, "")
                If filename = "" Then Exit Sub


                Select Case SaveType
                    Case 1
                        bm2.Save(filename, Drawing.Imaging.ImageFormat.Bmp)
                    Case 2
                        bm2.Save(filename, Drawing.Imaging.ImageFormat.Gif)
                    Case 3
                        bm2.Save(filename, Drawing.Imaging.ImageFormat.Jpeg)
                    Case 4
                        bm2.Save(filename, Drawing.Imaging.ImageFormat.Png)
                    Case 5
                        bm2.Save(filename, Drawing.Imaging.ImageFormat.Icon)

                End Select
            End Using

        End Using


    End Sub
#End Region


    ''' <summary>
    ''' OK returns DialogResult.OK only when butProgSave_Click has set a block name. Otherwise the
    ''' result is Cancel.
    ''' </summary>
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click

        If m_ProgBlockName <> "" Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub butImageSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImageSave.Click


        Try
            ' The button always saves as BMP. Any exception from building or saving the image is
            ' shown in a message box instead of ending the dialog.
            ImageSave(1)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub butFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFileOpen.Click
        GetBlockDataFile()

    End Sub

#Region "プロパティー"

    ReadOnly Property BlockName() As String
        Get
            Return m_ProgBlockName
        End Get
    End Property
    ReadOnly Property BlockSize() As RectangleF
        Get
            Return m_blocksize
        End Get
    End Property
#End Region

    Private Sub butFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFileSave.Click

        Dim blname As String = txtRegName.Text
        Dim blcomment As String = txtComment.Text
        Dim blocdatafile As String = m_taoFile.Relative2AbsolutePath(m_mymath, txtFileName.Text)
        Dim blockdata As String = MakeSaveData(Me.txtBlockData.Text)

        '保存したブロック名をコンボボックスに追加する
        If BlockDataSave(blname, blcomment, blockdata, blocdatafile) <> "" Then
            ' After an overwrite the name is already listed, so Contains prevents a duplicate
            ' entry.
            If Not cmbFileBlock.Items.Contains(blname) Then
                cmbFileBlock.Items.Add(blname)
            End If
        End If

    End Sub

    Private Sub butProgSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butProgSave.Click
        Dim progblockname As String = ""
        ' Select Case True runs the first Case whose radio button is checked. With neither
        ' checked, the name is cleared and OK is disabled.
        Select Case True
            Case RadioButton1.Checked
                ' A disabled list shows only its placeholder, which names no block.
                If cmbBlock.Enabled Then progblockname = cmbBlock.Text
            Case RadioButton2.Checked
                If cmbFileBlock.Enabled Then progblockname = cmbFileBlock.Text
                If progblockname <> "" Then
                    Dim filename As String = Trim(txtFileName.Text)
                    filename = m_taoFile.Relative2AbsolutePath(m_mymath, filename)
                    ' The key has the form "full path#section", the same form
                    ' cmbBlock_SelectedIndexChanged builds to fetch a file block's records.
                    progblockname = filename & "#" & progblockname
                End If
        End Select

        m_ProgBlockName = progblockname
        ' OK is enabled only while a usable name exists, which keeps butOk_Click from closing with
        ' an empty selection.
        butOK.Enabled = (m_ProgBlockName <> "")

    End Sub


    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        Dim blname As String = cmbFileBlock.Text
        ' The relative name is shown in the prompt, and the full path is resolved only after the
        ' user confirms.
        Dim blocdatafile As String = txtFileName.Text
        Dim txt As String = blocdatafile & " から " & vbCrLf & blname & " を削除してよろしいか?"
        Dim tit As String = "ブロックデータ削除確認"
        If MsgBox(txt, MsgBoxStyle.YesNo + MsgBoxStyle.Information, tit) = MsgBoxResult.No Then Exit Sub
        blocdatafile = m_taoFile.Relative2AbsolutePath(m_mymath, blocdatafile)

        ' The entry is removed from the list only when the section was actually found in the file.
        If m_taoIniProf.IsSection(blname, blocdatafile) Then
            m_taoIniProf.IniSectionKeyDel(blname, blocdatafile)
            cmbFileBlock.Items.Remove(blname)
        End If
    End Sub

#Region "MouseHover方式　ヒントメッセージ処理"

    Private Sub butFileSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles butFileSave.MouseHover
        Dim mes As String

        If txtFileName.Text = "" Then
            mes = "ファイル名を設定ください。"
        ElseIf txtRegName.Text = "" Then
            mes = "登録データ名を入力ください。"
        Else
            mes = txtFileName.Text & " に、名前を " & txtRegName.Text & " として保存します。"
        End If
        lblmsg.Text = mes
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. When no name is chosen, the first Select leaves a prompt to
    ''' pick a name, and the second Select overrides it only when a name exists.
    ''' </summary>
    Private Sub butImageSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles butImageSave.MouseHover, butProgSave.MouseHover
        Dim mes As String = ""
        Dim BlockName As String = ""
        Select Case True
            Case RadioButton1.Checked
                BlockName = cmbBlock.Text
                If BlockName = "" Then
                    mes = "ドキュメントブロック名リストからデータ名を選択ください。"
                End If
            Case RadioButton2.Checked
                BlockName = cmbFileBlock.Text
                If BlockName = "" Then
                    mes = "ファイルブロック名リストからデータ名を選択ください。"
                End If

        End Select

        Select Case True
            Case sender Is butImageSave
                If BlockName <> "" Then
                    mes = BlockName & " の画像を保存します。"
                End If

            Case sender Is butProgSave
                If BlockName <> "" Then
                    mes = BlockName & " を「OK」で、ドキュメントへのデータ名として保持し、フォームを閉じます。"
                End If
        End Select

        lblmsg.Text = mes

    End Sub

    Private Sub butDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDelete.MouseHover
        Dim mes As String = ""
        Dim blname As String = cmbFileBlock.Text
        ' With no name or no file, the label is left unchanged.
        If blname = "" Then Exit Sub
        If txtFileName.Text = "" Then Exit Sub

        If blname <> "" Then
            mes = txtFileName.Text & " から " & blname & " を削除します"
        End If

        lblmsg.Text = mes

    End Sub


    Private Sub butFileOpen_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles butFileOpen.MouseHover
        Dim mes As String
        If chkNewFile.Checked = True Then
            '新規ファイル
            mes = "新規ブロックデータファイルとして開きます。ファイル名を設定ください。"
        Else
            '既存ファイル
            mes = "既存ブロックデータファイルを開きます。ファイル名を選択ください。"
        End If
        lblmsg.Text = mes
    End Sub

    ''' <summary>
    ''' One handler clears the hint label for all five buttons that set it on hover.
    ''' </summary>
    Private Sub butFileSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles butFileSave.MouseLeave, butImageSave.MouseLeave, butProgSave.MouseLeave, butDelete.MouseLeave, butFileOpen.MouseLeave
        lblmsg.Text = ""
    End Sub

#End Region

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub


    ''' <summary>
    ''' A picked block shows its records (one a line, fields by commas) and its picture; m_rect
    ''' and m_blocksize take the area its drawing covers.
    ''' </summary>
    Private Sub cmbBlock_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBlock.SelectedIndexChanged, cmbFileBlock.SelectedIndexChanged
        Dim block As String = CType(sender, ComboBox).Text
        ' For the file list, the name is prefixed with the resolved file path and "#" so that
        ' BlockRecords reads that section from that file.
        If sender Is cmbFileBlock Then block = m_taoFile.Relative2AbsolutePath(m_mymath, Trim(txtFileName.Text)) & "#" & block
        Dim records() As String = m_talteLix.BlockRecords(block)
        ' When no records come back, the previous text, preview and sizes are kept.
        If records.Length = 0 Then Exit Sub
        txtBlockData.Text = String.Join(vbCrLf, records).Replace(PARA_SEP, ",")
        ' The bitmap is at least 1 by 1 pixel, because a Bitmap cannot be created with a zero
        ' width or height.
        Dim bm As New Bitmap(Math.Max(PictureBox1.Width, 1), Math.Max(PictureBox1.Height, 1))
        Dim mm As Single
        Using g As Graphics = Graphics.FromImage(bm)
            g.Clear(Color.White)
            ' With the page unit in millimetres, BlockDraw's coordinates are taken as millimetres.
            ' mm is millimetres per pixel, for example 25.4 / 96 ≈ 0.2646 at 96 DPI.
            g.PageUnit = GraphicsUnit.Millimeter
            mm = 25.4F / g.DpiX
            m_talteLix.BlockDraw(g, records)
        End Using
        PictureBox1.Image = bm
        m_rect = InkBounds(bm)
        ' The horizontal DPI is used for both axes. At 96 DPI, an ink area of 100 by 50 pixels
        ' gives about 26.46 by 13.23 mm.
        m_blocksize = New RectangleF(m_rect.X * mm, m_rect.Y * mm, m_rect.Width * mm, m_rect.Height * mm)
    End Sub

    ''' <summary>
    ''' The smallest rectangle holding every pixel that is not white (all of the bitmap when none).
    ''' </summary>
    Private Function InkBounds(ByVal bm As Bitmap) As Rectangle
        ' The bounds start inverted (x1 and y1 at the full size, x2 and y2 at -1), so the first
        ' non-white pixel sets all four. GetPixel is called once for every pixel.
        Dim x1 As Integer = bm.Width, y1 As Integer = bm.Height, x2 As Integer = -1, y2 As Integer = -1
        For y As Integer = 0 To bm.Height - 1
            For x As Integer = 0 To bm.Width - 1
                If bm.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then
                    x1 = Math.Min(x1, x) : y1 = Math.Min(y1, y) : x2 = Math.Max(x2, x) : y2 = Math.Max(y2, y)
                End If
            Next
        Next
        If x2 < 0 Then Return New Rectangle(0, 0, bm.Width, bm.Height)
        ' FromLTRB treats right and bottom as exclusive, hence the +1. For example, ink at x 10 to
        ' 19 and y 5 to 7 gives Rectangle(10, 5, 10, 3).
        Return Rectangle.FromLTRB(x1, y1, x2 + 1, y2 + 1)
    End Function

    Private Sub taoBlockData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TalteLixMain.FontSizeChange(Me)

    End Sub
End Class
