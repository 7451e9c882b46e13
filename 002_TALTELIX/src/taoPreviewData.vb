'
' 2011.04.20   11.12 対応
'
Imports System.Drawing.Printing
''' <summary>
''' Holds the print document and checks the printer and paper before printing.
''' </summary>
Public Class taoPreviewData
    Public Enum TalteLixMode
        PreviewMode = 0             ' プレヴュー モード
        PageSetMode = 1             ' ページセット
        DirectPrintMode = 2         ' 直接印刷モード  
    End Enum
    Public Enum TaoPaperOrient
        Portrait = 0        ' 縦
        Landscape = 1       ' 横
    End Enum
    Private m_taoerror As Clstaoerror   ' エラーオブジェクト
    Private mc_talteLixer As TalteLixer ' プリンター源を保護
    Private m_prndoc As Printing.PrintDocument
    Private m_docname As String         ' 印刷データ名
    Private m_printerlist() As String
    Private m_ownerfont As Font         ' add 2011.04.20 オーナー画面のフォント
    Private m_orient As TaoPaperOrient   ' 横
    ''' <summary>
    ''' When no printer is installed, the error is shown and the helper objects are disposed, and
    ''' the owner font is not stored.
    ''' </summary>
    Public Sub New(ByVal fnt As Font)            ' add 2011.04.20
        m_taoerror = New Clstaoerror
        mc_talteLixer = New TalteLixer
        Dim prnCount As Integer = mc_talteLixer.GetInstalledPrinters(m_printerlist) ' インスト-ルされたプリンタ
        If prnCount = 0 Then                ' プリンター源が未定義
            Dim message As String
            message = "登録プリンタがありません" & vbCrLf & "TALTELIX.DLL の動作は保障されません"
            m_taoerror.Fatalmsg(message)
            m_taoerror.ErrorShow(fnt)
            m_taoerror.Dispose()
            mc_talteLixer.Dispose()
            Return
        End If
        m_ownerfont = fnt
    End Sub
    ''' <summary>
    ''' Document 関連の初期化
    ''' </summary>
    ''' <param name="DocumentName"></param>
    ''' <param name="PrinterName"></param>
    ''' <param name="papername"></param>
    ''' <param name="paperorient"></param>
    ''' <returns></returns>
    Public Function StartDoc(ByVal DocumentName As String _
                          , ByVal PrinterName As String _
                          , ByVal papername As String _
                          , ByVal paperorient As TaoPaperOrient) As Integer
        ' Returns 0 when ready, -10 when the printer is not valid and -3 when it does not support
        ' the paper. A new PrintDocument is made on every call, before PrinterNameCheck, which
        ' writes into its settings.
        m_prndoc = New Printing.PrintDocument       ' printer document

        ' プリンター名のチェック
        Dim rtn As Integer = PrinterNameCheck(PrinterName)
        ' PrinterNameCheck takes PrinterName by reference, so by the paper check below a blank
        ' name has become the default printer's name.
        If rtn < 0 Then Return rtn                  ' 解消されず終結
        If mc_talteLixer.IsPaperName(PrinterName, papername) = False Then
            Dim errmsg As String = PrinterName & " で " & papername & " は、サポートされていません"
            m_taoerror.Fatalmsg(errmsg)
            m_taoerror.ErrorShow(m_ownerfont)
            Return -3
        End If
        m_docname = DocumentName                    ' 印刷データ名
        ' VB string comparison treats Nothing as equal to "", so both get the default name.
        If m_docname = "" Then m_docname = "印刷TALTELIX"
        m_prndoc.DocumentName = m_docname
        StartInit(DocumentName, papername, paperorient, 0)
        m_prndoc.DefaultPageSettings.Landscape = (m_orient = TaoPaperOrient.Landscape)
        Return 0
    End Function
    ''' <summary>
    ''' The document StartDoc prepared for the printer, with its name and orientation.
    ''' </summary>
    Friend ReadOnly Property PrintDocument As Printing.PrintDocument
        Get
            Return m_prndoc
        End Get
    End Property
    ''' <summary>
    ''' 呼び出し側から PaperName と PaperOrient をセットする
    ''' </summary>
    ''' <param name="DocumentName"></param>
    ''' <param name="papername"></param>
    ''' <param name="LandScape"></param>
    ''' <param name="PrintMode"></param>
    ''' <returns></returns>
    Private Function StartInit(ByVal DocumentName As String _
                           , ByVal papername As String _
                           , ByVal LandScape As TaoPaperOrient _
                           , ByVal PrintMode As Integer) As Integer
        ' Only the orientation is kept; the other arguments are not used.
        m_orient = LandScape
    End Function
    ''' <summary>
    ''' プリンター名の妥当性と印刷準備チェック
    ''' </summary>
    ''' <returns>0=プレヴューモード   エラー<0 </returns>
    ''' <remarks></remarks>
    Friend Function PrinterNameCheck(ByRef PrinterName As String) As Integer
        ' プリンターチェック
        m_taoerror = New Clstaoerror
        ' Blank or Nothing means the default printer. On success the resolved name goes back to
        ' the caller and to g_outprnname; on failure -10 is returned and PrinterName is left
        ' unchanged. m_prndoc must already exist.
        Dim prnname As String = PrinterName
        If prnname = "" Then       ' ブランクの時は、既定のプリンターを採用
            prnname = mc_talteLixer.DefaultPrinterName()
        End If
        ' The name is set after validation: Mono throws on an unknown printer name.
        If mc_talteLixer.PrinterIsValid(prnname) = False Then
            ' エラークラス設定
            m_taoerror.Fatalmsg("PrinterNameCheck = プリンタ未接続 ( " & prnname & " )")
            m_taoerror.ErrorShow(m_ownerfont)       ' add 2011.04.20
            Return -10
        End If
        m_prndoc.PrinterSettings.PrinterName = prnname
        g_outprnname = prnname
        PrinterName = prnname
        Return 0        ' プレヴューデーターモード
    End Function
End Class
