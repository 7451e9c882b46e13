' Drives a calendar-printing form. Load creates the Clscalender helper, fills the printer and
' raw-data combo boxes, and sets the year spinner's bounds. The print button copies each checkbox
' and spinner value into that helper and then calls its Calender method. m_calender is the state
' every handler shares, and choosing a raw file resets the year range through NumYearSet.
' ComboSelectColor draws both combo boxes.
Imports TALTELIX
Imports System.Drawing.Text

Public Class frmcarender
    Private m_calender As Clscalender
    '印刷用
    Private ReadOnly m_taltelix As TALTELIX.TalteLix = New TALTELIX.TalteLix

    Private m_prnname As String '現在のプリンター名
    Private m_version As String = ""

    Private Sub PrinterListSet()

        '現在のプリンターにコンボボックスをセットする
        m_prnname = m_taltelix.tao_DefaultPrinter  ' ｱｸｾｽするプリンターをセットする
        m_taltelix.talteLixerSet(cmbprinter, ClsPrint.PrinterName) '共通フォームだけ
    End Sub

    Private Sub frmcarender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Created before anything else because the combo selection below runs NumYearSet, which
        ' uses m_calender without a Nothing check.
        m_calender = New Clscalender

        Dim version As String = My.Application.Info.Version.ToString
        Me.Text = "カレンダー　< Ver " & version & " >"
        PrinterListSet()  '印刷プリンタのセット

        '生規定データがある場合のコンボボックスのセット
        Dim rawlist() As String = m_calender.RawFileList
        cmbraw.Items.Clear()
        cmbraw.Items.AddRange(rawlist)
        ' Setting index 0 raises cmbraw_SelectedIndexChanged, so that file's year bounds are
        ' applied and chkraw is cleared before the lines below run.
        If cmbraw.Items.Count > 0 Then
            '1番目に登録されている生規定データは令和に対応
            cmbraw.SelectedIndex = 0
        End If

        '年のセット 単なる便宜的な設定
        NumYear.Maximum = Now.Year + 1
        ' By this point Maximum has been replaced by next year, even when a raw file set it. The
        ' 2019 floor applies only when no raw file is listed.
        If cmbraw.Items.Count = 0 Then
            NumYear.Minimum = 2019 '生規定データの時に元号の最大年は2019年
        End If
        NumYear.Value = Now.Year
        lblwareki.Text = m_calender.WarekiYearName(Now.Year)

    End Sub

    Private Sub cmdprint_Click(sender As Object, e As EventArgs) Handles cmdprint.Click
        ' NumYear.Value is narrowed to Short here. The month range and the whole-year flag go
        ' unchanged to Calender.
        Dim yy As Short = NumYear.Value

        '年と月を取得する
        m_calender.CheckRaw = chkraw.Checked
        Dim m1 As Integer = NumMonth1.Value
        Dim m2 As Integer = NumMonth2.Value
        Dim mm As Boolean = chkyear.Checked
        m_calender.RokuyouOut = chkrokuyou.Checked

        ' Checked selects portrait and unchecked selects landscape.
        If chkorient.Checked Then
            m_calender.PaperOrient = TALTELIX.TalteLix.taoPaperOrient.ePortrait
        Else
            m_calender.PaperOrient = TALTELIX.TalteLix.taoPaperOrient.eLandscape
        End If


        '印刷する

        m_calender.Calender(yy, m1, m2, mm)

        Return

    End Sub
    Private Sub cmdexit_Click(sender As Object, e As EventArgs) Handles cmdexit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 年が変わったら元号も表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>年のチェンジィベントに連動して</remarks>
    Private Sub NumYear_ValueChanged(sender As Object, e As EventArgs) Handles NumYear.ValueChanged
        ' ValueChanged can fire before Load assigns m_calender, so the era label is left alone
        ' until then.
        If m_calender Is Nothing Then
        Else
            Dim yy As Integer = NumYear.Value
            lblwareki.Text = m_calender.WarekiYearName(yy)
        End If
    End Sub

    Private Sub cmbraw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbraw.SelectedIndexChanged
        '生規定データのコンボボックスが変われば発生する
        NumYearSet()
        ' Every change of raw file clears chkraw, so the raw option has to be ticked again
        ' afterwards.
        chkraw.Checked = False

    End Sub
    Private Sub NumYearSet()
        '生規程データを選択したときの処理
        If (cmbraw.SelectedIndex) < 0 Then
        Else
            ' Reached only with a valid selection. The file name becomes SyujituRawFile, and the
            ' helper's RawMinYear and RawMaxYear then bound the year spinner.
            Dim filename As String = cmbraw.SelectedItem.ToString
            m_calender.SyujituRawFile = filename

            '年の設定
            NumYear.Maximum = m_calender.RawMaxYear
            NumYear.Minimum = m_calender.RawMinYear
        End If

    End Sub
    ''' <summary>
    ''' 備え付けのプリンタを選択したときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbprinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbprinter.SelectedIndexChanged

        ' The combo text is kept in m_prnname and forwarded to the helper's PrinterName.
        m_prnname = cmbprinter.Text

        '印刷クラスに印刷デバイスを設定
        m_calender.PrinterName = m_prnname  ' 印刷するプリンター名
    End Sub

    Public Sub ComboSelectColor(ByVal sender As Object, _
    ByVal e As DrawItemEventArgs)

        '背景を描画する
        e.DrawBackground()

        'ComboBoxを取得
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)

        '項目が選択されている時は背景を塗りつぶす
        If (e.BackColor.ToString() = Color.FromKnownColor(KnownColor.Highlight).ToString()) Then
            ' Runs when the item's back color, compared as a string, equals the system Highlight
            ' color, meaning the row is selected; LightCyan is painted over it.
            e.Graphics.FillRectangle(Brushes.LightCyan, _
                New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

        End If

        '描画する文字列を決定
        Dim txt As String
        ' Index is -1 when there is no list item to draw, so the combo's own Text is shown
        ' instead.
        If e.Index > -1 Then
            txt = cmb.Items(e.Index).ToString()
        Else
            txt = cmb.Text
        End If

        'テキストが描画される位置を計算
        Dim p As Single = (e.Bounds.Height - e.Graphics.MeasureString(txt, cmb.Font).Height) / 2
        ' p centers the text vertically; for example, a 20-pixel row with 14-pixel-high text gives
        ' p = 3.
        e.Graphics.DrawString(txt, cmb.Font, _
            Brushes.Black, e.Bounds.X, e.Bounds.Y + p)

        'フォーカスを示す四角形を描く
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' One handler serves both combo boxes, and sender tells ComboSelectColor which list to read.
    ''' </summary>
    Private Sub cmbprinter_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbprinter.DrawItem, cmbraw.DrawItem
        '一覧を描画する
        ComboSelectColor(sender, e)
    End Sub

End Class
