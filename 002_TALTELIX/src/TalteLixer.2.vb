Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Management

Friend Class TalteLixer
    Implements IDisposable

    ''' <summary>
    ''' The field order and types must match the Win32 PRINTER_INFO_2 layout exactly. CharSet.Auto
    ''' matches GetPrinter's declaration, so the string fields are read with the same width the API
    ''' wrote.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> Public Structure PRINTER_INFO_2
        Public pServerName As String
        Public pPrinterName As String
        Public pShareName As String
        Public pPortName As String
        Public pDriverName As String
        Public pComment As String
        Public pLocation As String
        Public pDevMode As IntPtr
        Public pSepFile As String
        Public pPrintProcessor As String
        Public pDatatype As String
        Public pParameters As String
        Public pSecurityDescriptor As IntPtr
        Public Attributes As UInteger
        Public Priority As UInteger
        Public DefaultPriority As UInteger
        Public StartTime As UInteger
        Public UntilTime As UInteger
        Public Status As UInteger
        Public cJobs As UInteger
        Public AveragePPM As UInteger

    End Structure

    Private Declare Auto Function GetDeviceCaps Lib "gdi32.dll" (ByVal Phdc As IntPtr, ByVal cIndex As Integer) As Integer
    Private Declare Auto Function EnumJobs Lib "winspool.drv" (ByVal hPrinter As IntPtr, ByVal FirstJob As Integer, ByVal NoJobs As Integer, ByVal Level As Integer, ByRef pJob As Byte, ByVal cdBuf As IntPtr, ByRef pcbNeeded As IntPtr, ByRef pcReturned As Integer) As Integer
    Private Declare Auto Function OpenPrinter Lib "winspool.drv" (ByVal pPrinterName As String, ByRef hPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> Private Structure JOB_INFO_1
        Public JobId As Integer
        Public pPrinterName As Integer
        Public pMachineName As Integer
        Public pUserName As Integer
        Public pDocument As Integer
        Public pDatatype As Integer
        Public pStatus As Integer
        Public Status As Integer
        Public Priority As Integer
        Public Position As Integer
        Public TotalPages As Integer
        Public PagesPrinted As Integer
        Public Submitted As SYSTEMTIME
    End Structure
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> Private Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    ''' <summary>
    ''' GetDeviceCaps indexes. HORZSIZE and VERTSIZE are in millimetres. HORZRES, VERTRES and the
    ''' PHYSICAL values are in device pixels.
    ''' </summary>
    Private Const PHYSICALOFFSETX As Integer = 112
    Private Const PHYSICALOFFSETY As Integer = 113
    Private Const PHYSICALWIDTH As Integer = 110
    Private Const PHYSICALHEIGHT As Integer = 111
    Private Const HORZRES As Integer = 8
    Private Const VERTRES As Integer = 10
    Private Const HORZSIZE As Integer = 4
    Private Const VERTSIZE As Integer = 6

    Public Shared Function GetPrinterInfo(ByVal printerName As String) As PRINTER_INFO_2
        Dim hPrinter As IntPtr
        If Not OpenPrinter(printerName, hPrinter, IntPtr.Zero) Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If

        Dim pBuffer As IntPtr = IntPtr.Zero
        Dim pNeeded As Integer
        Dim pReturned As Integer
        Try
            ' Called with no buffer only to learn the byte count for level 2 in pNeeded. The
            ' Boolean result is ignored because this call reports failure when the buffer is too
            ' small.
            GetPrinter(hPrinter, 2, IntPtr.Zero, 0, pNeeded)
            ' A size of zero or less means the printer could not be queried, so nothing is
            ' allocated.
            If pNeeded <= 0 Then
                Throw New Exception("失敗しました。")
            End If

            pBuffer = Marshal.AllocHGlobal(pNeeded)

            If Not GetPrinter(hPrinter, 2, pBuffer, pNeeded, pReturned) Then
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If

            ' PtrToStructure copies the string fields out of pBuffer, so it must run before the
            ' Finally frees the buffer.
            Dim printerInfo As PRINTER_INFO_2 = CType( _
                    Marshal.PtrToStructure(pBuffer, GetType(PRINTER_INFO_2)), PRINTER_INFO_2)

            Return printerInfo
        Finally
            ' Runs on every path once OpenPrinter has succeeded. pBuffer may still be IntPtr.Zero
            ' here, and FreeHGlobal does nothing with a zero pointer.
            ClosePrinter(hPrinter)
            Marshal.FreeHGlobal(pBuffer)
        End Try
    End Function

    <DllImport("winspool.drv", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function GetPrinter( _
                    ByVal hPrinter As IntPtr, _
                    ByVal dwLevel As Int32, _
                    ByVal pPrinter As IntPtr, _
                    ByVal cbBuf As Int32, _
                    ByRef pcbNeeded As Int32 _
                    ) As Boolean
    End Function

    'インストールされているプリンタ名の列挙
    Friend Function GetInstalledPrinters(ByRef PrinterList() As String) As Integer
        Dim printerName As String

        Dim FindPrinterCount As Integer = 0

        For Each printerName In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' The array grows by one slot per printer. With no printers installed, PrinterList
            ' stays as passed in and the result is 0.
            ReDim Preserve PrinterList(FindPrinterCount)
            PrinterList(FindPrinterCount) = printerName
            FindPrinterCount += 1
        Next

        Return FindPrinterCount
    End Function

    'インストールされているかのチェック
    Friend Function IsPrinterName(ByVal PrinterName As String) As Boolean
        Dim tPrinterList() As String = {}
        Dim FindPrinterCount As Integer = GetInstalledPrinters(tPrinterList)
        Dim ii As Integer
        Dim FindFlg As Boolean = False

        For ii = 0 To FindPrinterCount - 1
            ' The name match ignores case.
            If (String.Compare(tPrinterList(ii), PrinterName, True) = 0) Then
                FindFlg = True
                Exit For
            End If
        Next

        Return FindFlg
    End Function

    Friend Function GetPrinterFontList(ByVal PrinterName As String, ByRef FontList() As System.Drawing.FontFamily) As Integer
        Dim pd As New System.Drawing.Printing.PrintDocument
        Dim ret As Integer
        pd.PrinterSettings.PrinterName = PrinterName
        ' An invalid printer exits with 0 and leaves FontList untouched. The printer name is used
        ' only for this check; the list comes from the machine's installed font families.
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
        Dim Fonts As New System.Drawing.Text.InstalledFontCollection
        Dim FamilyList As FontFamily() = Fonts.Families
        FontList = FamilyList
        Return FamilyList.Length
    End Function

    ''' <summary>
    ''' 使用可能なフォントリストを取得
    ''' </summary>
    ''' <param name="FontList">フォントリスト</param>
    ''' <returns>フォント数</returns>
    ''' <remarks></remarks>
    Friend Function GetFontList(ByRef FontList() As System.Drawing.FontFamily) As Integer
        Dim Fonts As New System.Drawing.Text.InstalledFontCollection
        Dim FamilyList As FontFamily() = Fonts.Families
        Dim FCount As Integer = FamilyList.Length
        FontList = FamilyList
        Return FCount
    End Function

    ''' <summary>
    '''使用可能なペーパリストを取得
    ''' </summary>
    ''' <param name="PrinterName">プリンタ名</param>
    ''' <param name="pSize">ペーパリスト</param>
    ''' <returns>ペーパの数</returns>
    ''' <remarks></remarks>
    Friend Function GetPapers(ByVal PrinterName As String, ByRef pSize() As Printing.PaperSize) As Integer
        Dim ret As Integer = 0
        Dim wPrinter As New Printing.PrinterSettings
        wPrinter.PrinterName = PrinterName
        If wPrinter.IsValid = False Then
            Return ret
        End If
        Dim SizeCollection As Printing.PrinterSettings.PaperSizeCollection = wPrinter.PaperSizes
        ret = SizeCollection.Count
        ' When there are no sizes, ret - 1 is -1 and the result is an empty array. An invalid
        ' printer returns 0 with pSize unchanged.
        ReDim pSize(ret - 1)
        Dim ii As Integer
        For ii = 0 To ret - 1
            pSize(ii) = SizeCollection(ii)

        Next ii
        Return ret

    End Function

    Friend Function GetPapers(ByVal PrinterName As String, ByRef PaperName() As String) As Integer
        'PrinterIsValidで有効性を調べなくても
        '有効でないプリンタ名を渡したとき
        'PrintDocument.PrinterSettings.PaperSizes.Count = -1
        'となる
        Dim dpage As New PrintDocument
        dpage.PrinterSettings.PrinterName = PrinterName

        ' This overload returns -1 for an invalid printer, not 0. Callers that loop 0 To count - 1
        ' then do no iterations.
        If dpage.PrinterSettings.IsValid = False Then
            Return -1
        End If

        Dim ret As Integer = dpage.PrinterSettings.PaperSizes.Count
        ReDim PaperName(ret - 1)
        If ret > 0 Then
            Dim ii As Integer
            For ii = 0 To ret - 1
                PaperName(ii) = dpage.PrinterSettings.PaperSizes.Item(ii).PaperName
            Next ii
        End If

        dpage.Dispose()
        Return ret
    End Function

    Friend Function IsPaperName(ByVal PrinterName As String, ByVal PaperName As String) As Boolean
        Dim PaperList() As String = {}
        Dim FindPaperCount As Integer = GetPapers(PrinterName, PaperList)
        Dim FindFlg As Boolean = False
        Dim ii As Integer

        For ii = 0 To FindPaperCount - 1
            ' The paper name match ignores case here, unlike the string overload of GetPaperSize.
            If (String.Compare(PaperList(ii), PaperName, True) = 0) Then
                FindFlg = True
                Exit For
            End If
        Next

        Return FindFlg
    End Function

    Friend Function GetPaperSize(ByVal PrinterName As String, ByVal pKind As PaperKind, ByRef Width As Single, ByRef Height As Single) As Integer
        Dim pSize() As PaperSize = {}
        Dim PaperCount As Integer = GetPapers(PrinterName, pSize)
        Dim ii As Integer
        Dim ret As Integer = 0
        ' Returns 1 when pKind is found and 0 otherwise. When it is not found, Width and Height
        ' are left as they were.
        For ii = 0 To PaperCount - 1
            If pSize(ii).Kind = pKind Then
                Width = pSize(ii).Width
                Height = pSize(ii).Height
                '1/100 inch
                '1/100 inch*0.254=mm
                Width = Math.Round(Width * 0.254, 2)
                Height = Math.Round(Height * 0.254, 2)
                ret = 1
                Exit For
            End If
        Next
        Return ret
    End Function

    Friend Function GetPaperSize(ByVal PrinterName As String, ByVal PaperName As String, ByRef Width As Single, ByRef Height As Single) As Integer

        ' An empty name falls back to the default printer. If there is no valid default, GetPapers
        ' finds no sizes and the result is 0.
        If PrinterName = "" Then
            PrinterName = DefaultPrinterName()
        End If
        Dim pSize() As PaperSize = {}
        Dim PaperCount As Integer = GetPapers(PrinterName, pSize)

        ' With no papers, the function's return value stays at its default of 0.
        If PaperCount = 0 Then
        Else
            Dim ii As Integer
            Dim ret As Integer = 0
            For ii = 0 To PaperCount - 1
                ' The name match here is case-sensitive.
                If (pSize(ii).PaperName = PaperName) Then
                    Width = pSize(ii).Width
                    Height = pSize(ii).Height
                    '1/100 inch
                    '1/100 inch*0.254=mm
                    Width = Math.Round(Width * 0.254, 2)
                    Height = Math.Round(Height * 0.254, 2)
                    ret = 1
                    Exit For
                End If
            Next
            GetPaperSize = ret
        End If
    End Function

    Friend Function DefaultPrinterName() As String
        ' A new PrinterSettings starts on the system default printer. The result is "" unless that
        ' printer is valid and reports itself as the default.
        Dim sPrinterSettings As New System.Drawing.Printing.PrinterSettings
        Dim sDefaultName As String = ""
        If sPrinterSettings.IsValid Then
            If sPrinterSettings.IsDefaultPrinter Then
                sDefaultName = sPrinterSettings.PrinterName
            End If
        End If
        Return sDefaultName
    End Function

    Friend Function PrinterMarginByApi(ByVal PrinterName As String, ByRef Margin As PrintMargin) As Integer
        Dim pd As New Printing.PrintDocument()
        pd.PrinterSettings.PrinterName = PrinterName

        ' Returns 0 for an invalid printer and leaves Margin untouched. On success it returns 1,
        ' with all four margins in millimetres rounded to 2 places.
        If pd.PrinterSettings.IsValid = False Then
            Return 0
        End If
        Dim g As Graphics = pd.PrinterSettings.CreateMeasurementGraphics
        Dim w, h As Integer   ' * printable width/height (mm)
        Dim pw, ph, opw, oph As Integer   ' * printable/total width/height (pixels)
        ' The HDC must be released before g is disposed, and no Graphics drawing may happen while
        ' it is held.
        Dim hdcPrinter As IntPtr = g.GetHdc
        w = GetDeviceCaps(hdcPrinter, HORZSIZE)
        h = GetDeviceCaps(hdcPrinter, VERTSIZE)
        pw = GetDeviceCaps(hdcPrinter, HORZRES)
        ph = GetDeviceCaps(hdcPrinter, VERTRES)
        ' This gives device pixels per millimetre. For example, 4724 px across 200 mm gives about
        ' 23.62 px/mm.
        Dim wRatio As Single = pw / w
        Dim hRatio As Single = ph / h
        Dim ow, oh As Single
        Dim ofsX As Integer = GetDeviceCaps(hdcPrinter, PHYSICALOFFSETX)
        Dim ofsY As Integer = GetDeviceCaps(hdcPrinter, PHYSICALOFFSETY)
        ' An offset of 118 px at 23.62 px/mm gives a left margin of about 5.0 mm.
        Dim mLeft As Single = ofsX / wRatio
        Dim mTop As Single = ofsY / hRatio
        ' * Calculate the total width and height of the page
        opw = GetDeviceCaps(hdcPrinter, PHYSICALWIDTH)
        oph = GetDeviceCaps(hdcPrinter, PHYSICALHEIGHT)
        ow = opw / wRatio
        oh = oph / hRatio

        ' * Calculate the dead zone of the page
        ' *    (width and height not available to print)
        Dim mRight As Single = ow - mLeft - w
        Dim mBottom As Single = oh - mTop - h
        g.ReleaseHdc(hdcPrinter)
        g.Dispose()
        pd.Dispose()

        Margin.Left = Math.Round(mLeft, 2)
        Margin.Top = Math.Round(mTop, 2)
        Margin.Right = Math.Round(mRight, 2)
        Margin.Bottom = Math.Round(mBottom, 2)
        Return 1
    End Function


    'デフォルトプリンタ用紙
    Friend Function GetDefaultPrinterDefaultPaper() As String
        Dim pName As String = DefaultPrinterName()
        Dim pDefault As String = ""
        ' With no default printer, the lookup returns -10 and this function returns "".
        If GetPrinterDefaultPaper(pName, pDefault) > 0 Then
            Return pDefault
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    '''プリンタのグラフィックスオブジェクトからデフォルトの用紙を取得する
    ''' </summary>
    ''' <param name="PrinterName">プリンタ名</param>
    ''' <param name="DefaultPaper">用紙名</param>
    ''' <returns>成功時　1,用紙名なし 0,無効なプリンタ -10</returns>
    ''' <remarks></remarks>
    Friend Function GetPrinterDefaultPaper(ByVal PrinterName As String, ByRef DefaultPaper As String) As Integer
        Dim ret As Integer = 0
        'グラフィックス領域の取得
        Dim prdoc As New PrintDocument
        prdoc.PrinterSettings.PrinterName = PrinterName
        If prdoc.PrinterSettings.IsValid Then
            Dim pName As String = prdoc.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
            ' An empty paper name returns 0 and leaves DefaultPaper unchanged.
            If pName <> "" Then
                DefaultPaper = pName
                ret = 1
            End If
        Else
            ret = -10

        End If

        prdoc.Dispose()
        Return ret
    End Function


    Friend Function PrinterIsValid(ByVal PrinterName As String) As Boolean
        Dim ret As Boolean = False
        ' An empty name returns False without building a PrintDocument.
        If PrinterName <> "" Then
            Dim prdoc As New PrintDocument
            prdoc.PrinterSettings.PrinterName = PrinterName
            ret = prdoc.PrinterSettings.IsValid
            prdoc.Dispose()
        End If
        Return ret
    End Function

    ''' <summary>
    ''' True means the printer was found and is not set to WorkOffline. False covers both an offline
    ''' printer and a name that matches no Win32_Printer instance.
    ''' </summary>
    Friend Function GetPrinterOffLine(ByVal PrinterName As String) As Boolean
        Dim rsl As Boolean

        '"Win32_Printer"からインスタンスをすべて取得
        Dim searcher As New System.Management.ManagementObjectSearcher( _
            "Select * from Win32_Printer")
        For Each printer As System.Management.ManagementObject In searcher.Get()
            Dim strPrinterName As String

            'プリンタ名の取得
            strPrinterName = printer("Name").ToString()
            'プリンタ状態の取得
            If PrinterName.Equals(strPrinterName, StringComparison.OrdinalIgnoreCase) Then
                If DirectCast(printer("WorkOffline"), Boolean) Then
                    'オフラインの場合
                    rsl = False
                Else
                    rsl = True
                End If
                Exit For
            End If
        Next

        Return rsl
    End Function

    ''' <summary>
    ''' This only writes each printer's name, offline state and port to the debug output.
    ''' </summary>
    Private Sub printerstatus()
        'インストールされているすべてのプリンタの
        'プリンタ状態を取得する

        '"Win32_Printer"からインスタンスをすべて取得
        Dim searcher As New System.Management.ManagementObjectSearcher( _
            "Select * from Win32_Printer")
        Dim strPrinterStatus As String
        Dim strPrinterName As String
        Dim strPrinterPort As String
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
        ' Status is the PRINTER_INFO_2 status bit field. A name that cannot be opened raises
        ' Win32Exception from GetPrinterInfo.
        GetPrinterStatus = GetPrinterInfo(PrinterName).Status
    End Function

    ''' <summary>
    '''プリンタの既定の用紙情報を取得する
    ''' </summary>
    ''' <param name="PrinterName">プリンタ名</param>
    ''' <param name="Paper">用紙の情報</param>
    ''' <returns>成功時　1,失敗 0</returns>
    ''' <remarks></remarks>
    Friend Function GetPrinterDefaultPaper(ByVal PrinterName As String, ByRef Paper As PaperSize) As Integer
        Dim ret As Integer = 0

        Dim prdoc As New PrintDocument
        prdoc.PrinterSettings.PrinterName = PrinterName
        ' An invalid printer returns 0 and leaves Paper as passed in.
        If prdoc.PrinterSettings.IsValid = False Then
            Return ret
        End If
        Paper = prdoc.PrinterSettings.DefaultPageSettings.PaperSize
        prdoc.Dispose()
        ret = 1

        Return ret
    End Function


#Region " IDisposable Support "
    Private disposedValue As Boolean 'To detect redundant calls
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The class holds no resources of its own. The flag only makes repeated Dispose calls do
        ' nothing.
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
