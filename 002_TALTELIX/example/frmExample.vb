''' <summary>
''' The library's example: the host's part. It creates a TalteLix and opens each dialog entry
''' point, prints or previews its sample page with the current style, and shows the page data.
''' </summary>
Public Class frmExample
    Inherits Form

    Private ReadOnly m_taltelix As New TALTELIX.TalteLix

    <STAThread>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmExample)
    End Sub

    Public Sub New()
        Text = "TALTELIX example"
        ClientSize = New Size(240, 250)
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown}
        Controls.Add(panel)
        AddButton(panel, "新規スタイル", Sub() m_taltelix.tao_StyleEdit(0))
        AddButton(panel, "スタイル編集", Sub() m_taltelix.tao_StyleEdit())
        AddButton(panel, "スタイル選択", Sub() m_taltelix.tao_StyleSelect())
        AddButton(panel, "印刷", Sub() m_taltelix.tao_Print(TALTELIX.taoPreviewData.TalteLixMode.DirectPrintMode, "TALTELIX sample"))
        AddButton(panel, "プレビュー", Sub() m_taltelix.tao_Print(TALTELIX.taoPreviewData.TalteLixMode.PreviewMode, "TALTELIX sample"))
        AddButton(panel, "ページデータ", Sub() m_taltelix.tao_PageDataShow())
        SamplePage()
    End Sub

    Private Sub AddButton(ByVal panel As FlowLayoutPanel, ByVal caption As String, ByVal click As Action)
        Dim but As New Button With {.Text = caption, .Width = 220, .Height = 32}
        AddHandler but.Click, Sub() click()
        panel.Controls.Add(but)
    End Sub

    ''' <summary>
    ''' One sample page: a frame, a title, a filled box, a grid, and a dashed line drawn with the
    ''' pen after its style is set through TalteLix's Tao_pen.
    ''' </summary>
    Private Sub SamplePage()
        With m_taltelix
            .tao_Rectangle(0, 0, 150, 200, .tao_Pen.BlackPenData(0.5F))
            .tao_String("TALTELIX サンプル", 75, 10, 1, 0, .tao_Font.FontData("ＭＳ ゴシック", 20, FontStyle.Bold))
            .tao_FillRectangle(10, 30, 60, 20, .tao_Brush.SolidBrushData(Color.LightCyan))
            .tao_Table(10, 60, {30, 30, 30}, {10, 10}, .tao_Pen.SolidPenData(Color.Blue, 0.3F))
            .tao_Pen.PenDashStyle = Drawing2D.DashStyle.Dash
            .tao_Line(10, 90, 140, 90)
        End With
    End Sub
End Class
