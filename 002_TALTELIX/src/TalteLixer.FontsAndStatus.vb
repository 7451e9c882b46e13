' Printer-side helpers for the partial class: font-family lookups, a WMI dump of every installed
' printer's state, a status accessor, and a dispose pattern. GetPrinterFontList first checks
' through a PrintDocument's settings that the named printer is valid, and only then hands off to
' GetFontList. GetGraphicsFontList reads the system's installed font collection. printerstatus
' writes each printer to the debug output, and GetPrinterStatus reads the Status of what
' GetPrinterInfo returns for a name.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Management

Partial Friend Class TalteLixer
    Implements IDisposable

    ''' <summary>
    ''' Returns 0 and leaves FontList as passed when the name is not a valid printer, because Exit
    ''' Function returns the default Integer.
    ''' </summary>
    Friend Function GetPrinterFontList(ByVal PrinterName As String, ByRef FontList() As System.Drawing.FontFamily) As Integer
        Dim pd As New System.Drawing.Printing.PrintDocument
        Dim ret As Integer
        pd.PrinterSettings.PrinterName = PrinterName
        If Not pd.PrinterSettings.IsValid Then
            Exit Function
        End If
        ret = GetFontList(FontList)

        Return ret
    End Function

    ''' <summary>
    '''プリンタのグラフィックスオブジェクトから使用可能なフォントリストを取得する
    ''' </summary>
    ''' <param name="grfx">グラフィックスオブジェクト</param>
    ''' <param name="FontList">使用可能なフォントリスト</param>
    ''' <returns>フォントの数</returns>
    ''' <remarks></remarks>
    Friend Function GetGraphicsFontList(ByVal grfx As Graphics, ByRef FontList() As System.Drawing.FontFamily) As Integer
        ' The list comes from the fonts installed on the system, so FontList receives that
        ' families array and the count returned is its length.
        Dim Fonts As New System.Drawing.Text.InstalledFontCollection
        Dim FamilyList As FontFamily() = Fonts.Families
        FontList = FamilyList
        Return FamilyList.Length
    End Function

    Private Sub printerstatus()
        'インストールされているすべてのプリンタの
        'プリンタ状態を取得する

        '"Win32_Printer"からインスタンスをすべて取得
        Dim searcher As New System.Management.ManagementObjectSearcher( _
            "Select * from Win32_Printer")
        Dim strPrinterStatus As String
        Dim strPrinterName As String
        Dim strPrinterPort As String
        ' Each WMI instance yields one block of debug lines; only WorkOffline decides the status
        ' text, so any printer not marked offline is reported as ready.
        For Each printer As System.Management.ManagementObject In searcher.Get()
            'プリンタ名の取得
            strPrinterName = printer("Name").ToString()
            'ポート名の取得
            strPrinterPort = printer("PortName").ToString()

            'プリンタ状態の取得
            If DirectCast(printer("WorkOffline"), Boolean) Then
                'オフラインの場合
                strPrinterStatus = "オフライン"
            Else
                '準備完了の場合
                strPrinterStatus = "準備完了"
            End If
            Debug.WriteLine("----------------------------------------")
            Debug.WriteLine("プリンター名：" & strPrinterName)
            Debug.WriteLine("状態        ：" & strPrinterStatus)
            Debug.WriteLine("場所        ：" & strPrinterPort)
        Next

    End Sub

    Friend Function GetPrinterStatus(ByVal PrinterName As String) As UInteger
        ' The value is the Status member of whatever GetPrinterInfo finds for this name.
        GetPrinterStatus = GetPrinterInfo(PrinterName).Status
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean 'To detect redundant calls
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes any second Dispose call a no-op; neither branch releases resources.
        If Not Me.disposedValue Then
            If disposing Then
            End If
            Me.disposedValue = True
        End If
    End Sub

    'This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
