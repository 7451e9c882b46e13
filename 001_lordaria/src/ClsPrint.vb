''' <summary>
''' 印刷: カレンダーのページを TALTELIX に記録して、選ばれたプリンターで出力する
''' </summary>
Public Class ClsPrint
    ''' <summary>
    ''' 印刷するプリンター名 (空は既定のプリンター)。フォームのプリンター一覧はこれを選ぶ
    ''' </summary>
    Public Shared Property PrinterName As String = ""

    Private ReadOnly m_taltelix As New TALTELIX.TalteLix

    Public Sub New(ByVal orient As TALTELIX.TalteLix.taoPaperOrient)
        If PrinterName <> "" Then m_taltelix.tao_PrinterName = PrinterName
        m_taltelix.tao_PaperOrient = orient
    End Sub

    ''' <summary>
    ''' ページを記録する TALTELIX
    ''' </summary>
    Public ReadOnly Property TalteLix As TALTELIX.TalteLix
        Get
            Return m_taltelix
        End Get
    End Property

    ''' <summary>
    ''' 記録したページを印刷する (0 = 印刷した)
    ''' </summary>
    Public Function Print() As Integer
        Return m_taltelix.tao_Print(, "カレンダー")
    End Function
End Class
