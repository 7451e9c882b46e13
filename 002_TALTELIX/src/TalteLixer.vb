' Queries the installed Windows printers for their names, papers, margins and status, mostly
' through System.Drawing.Printing, with winspool and gdi32 calls where that library gives no
' answer and a WMI query for the offline flag. The helpers build on each other: the name and paper
' checks call GetInstalledPrinters or GetPapers and compare the results, and GetPaperSize and
' GetDefaultPrinterDefaultPaper fall back on DefaultPrinterName. Results come back through ByRef
' arrays or values, with an Integer count or status code as the return value. Paper sizes and
' margins are given in millimetres rounded to two places.
Imports System.Drawing.Printing
Imports System.Management
Imports System.Runtime.InteropServices
Imports TALTELIX.mdlTalteLix
Imports TALTELIX.TalteLixer
Imports System.ComponentModel

Partial Friend Class TalteLixer

    ''' <summary>
    ''' Indices passed to GetDeviceCaps: the physical offsets and page size are in device pixels,
    ''' HORZRES and VERTRES give the printable area in pixels, and HORZSIZE and VERTSIZE give it in
    ''' millimetres.
    ''' </summary>
    Private Const PHYSICALOFFSETX As Int32 = 112
    Private Const PHYSICALOFFSETY As Int32 = 113
    Private Const PHYSICALWIDTH As Int32 = 110
    Private Const PHYSICALHEIGHT As Int32 = 111
'印刷可能領域の計算に必要
    Private Const HORZRES As Int32 = 8
    Private Const VERTRES As Int32 = 10
'印刷可能領域の計算に必要
    Private Const HORZSIZE As Int32 = 4
    Private Const VERTSIZE As Int32 = 6

    <DllImport("gdi32.dll", EntryPoint:="GetDeviceCaps", CharSet:=CharSet.Auto)>
    Private Shared Function GetDeviceCaps(ByVal Phdc As IntPtr,
            ByVal cIndex As Int32) As Int32
    End Function

    <DllImport("winspool.drv", EntryPoint:="EnumJobs", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function EnumJobs(ByVal hPrinter As IntPtr,
                                     ByVal FirstJob As Integer,
                                     ByVal NoJobs As Integer,
                                     ByVal Level As Integer,
                                     ByRef pJob As Byte, ByVal cdBuf As IntPtr,
                                     ByRef pcbNeeded As IntPtr,
                                     ByRef pcReturned As Integer) As Integer
    End Function

    <DllImport("winspool.drv", EntryPoint:="OpenPrinter", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function OpenPrinter(ByVal pPrinterName As String,
                ByRef hPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="ClosePrinter", SetLastError:=True)>
    Private Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' GetPrinterInfo calls this twice: once with a null buffer to learn the required size, and
    ''' once to fill the buffer.
    ''' </summary>
    <DllImport("winspool.drv", EntryPoint:="GetPrinter", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetPrinter(ByVal hPrinter As IntPtr,
        ByVal dwLevel As Integer, ByVal pPrinter As IntPtr, ByVal cbBuf As Integer,
                                                        ByRef pcbNeeded As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Opens the printer and asks for level 2 information to get the buffer size. It then allocates
    ''' that many bytes, fills them and copies them into a PRINTER_INFO_2. PtrToStructure copies the
    ''' string fields into managed strings, so the unmanaged buffer can be freed after the return.
    ''' </summary>
    Public Shared Function GetPrinterInfo(printerName As String) As PRINTER_INFO_2
        Dim hPrinter As IntPtr
        ' A failed open throws with the Win32 error code before the Try block, so ClosePrinter is
        ' only reached with an opened handle.
        If (Not OpenPrinter(printerName, hPrinter, Nothing)) Then _
            Throw New Win32Exception(Marshal.GetLastWin32Error())

        Dim numBytes As Integer
        Dim pInfo As IntPtr = IntPtr.Zero
        Try
            ' Only numBytes matters from this call; zero means the printer reported no data to
            ' read.
            GetPrinter(hPrinter, 2, IntPtr.Zero, 0, numBytes)
            If (numBytes <= 0) Then _
                Throw New Exception("失敗しました。")
            pInfo = Marshal.AllocHGlobal(numBytes)
            If (Not GetPrinter(hPrinter, 2, pInfo, numBytes, numBytes)) Then _
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            Return CType(Marshal.PtrToStructure(pInfo, GetType(PRINTER_INFO_2)), PRINTER_INFO_2)

        Finally
            ' Runs on success and on every throw inside the Try block. FreeHGlobal does nothing
            ' when pInfo is still IntPtr.Zero because the size query threw.
            ClosePrinter(hPrinter)
            Marshal.FreeHGlobal(pInfo)
        End Try
    End Function


    ''' <summary>
    ''' Copies the installed printer names into a new array sized to the count. With no printers,
    ''' ReDim to -1 leaves an empty array and the function returns 0.
    ''' </summary>
    Friend Function GetInstalledPrinters(ByRef PrinterList() As String) As Integer
        '戻り値はインストールされたプリンタの数
        Dim PrintingList As PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters
        Dim n As Integer = PrintingList.Count
        ReDim PrinterList(n - 1)
        For i As Integer = 0 To n - 1
            PrinterList(i) = PrintingList(i)
        Next
        Return n
    End Function
    ''' <summary>
    ''' Compares each installed name with PrinterName, ignoring case. PrinterIsValid relies on this
    ''' to reject unknown names before building a PrintDocument.
    ''' </summary>
    Friend Function IsPrinterName(ByVal PrinterName As String) As Boolean
        Dim PrinterList(-1) As String
        Dim n As Integer = GetInstalledPrinters(PrinterList)
        Dim i As Integer
        Dim ret As Boolean = False
        For i = 0 To n - 1
            If String.Compare(PrinterList(i), PrinterName, True) = 0 Then
                ret = True
                Exit For
            End If
        Next
        Return ret
    End Function
        ''' <summary>
        ''' Hands back the array returned by Families, together with its length.
        ''' </summary>
        Friend Function GetFontList(ByRef FontList() As System.Drawing.FontFamily) As Integer
        Dim AvailableFonts As New System.Drawing.Text.InstalledFontCollection
        Dim Fonts() As FontFamily = AvailableFonts.Families
        Dim n As Integer = Fonts.Length
        FontList = Fonts
        Return n
    End Function

    ''' <summary>
    ''' PaperSize overload. It returns 0 and leaves pSize as it was when the name does not resolve
    ''' to a valid printer.
    ''' </summary>
    Friend Function GetPapers(ByVal PrinterName As String, ByRef pSize() As Printing.PaperSize) As Integer
        Dim i As Integer
        Dim n As Integer = 0

        Dim PrinterSetting As Printing.PrinterSettings
        PrinterSetting = New Printing.PrinterSettings
        PrinterSetting.PrinterName = PrinterName

        If PrinterSetting.IsValid = False Then
            Return n
        End If
        Dim PList As PrinterSettings.PaperSizeCollection = PrinterSetting.PaperSizes

        n = PList.Count
        ReDim pSize(n - 1)
        For i = 0 To n - 1
            pSize(i) = PList.Item(i)
        Next
        Return n
    End Function

    ''' <summary>
    ''' Name overload. It returns -1 for an invalid printer and leaves PaperName as it was, so
    ''' callers that loop to n - 1 do nothing.
    ''' </summary>
    Friend Function GetPapers(ByVal PrinterName As String, ByRef PaperName() As String) As Integer
        Dim pDoc As Printing.PrintDocument
        pDoc = New Printing.PrintDocument
        pDoc.PrinterSettings.PrinterName = PrinterName

        If pDoc.PrinterSettings.IsValid = False Then
            Return -1
        End If

        Dim i As Integer
        Dim n As Integer = pDoc.PrinterSettings.PaperSizes.Count
        ReDim PaperName(n - 1)
        If n > 0 Then
            For i = 0 To n - 1
                PaperName(i) = pDoc.PrinterSettings.PaperSizes(i).PaperName
            Next
        End If

        pDoc.Dispose()
        Return n
    End Function
    ''' <summary>
    ''' Paper names match here without regard to case, unlike in the name overload of GetPaperSize.
    ''' </summary>
    Friend Function IsPaperName(ByVal PrinterName As String, ByVal PaperName As String) As Boolean
        Dim List(-1) As String
        Dim n As Integer = GetPapers(PrinterName, List)

        Dim i As Integer
        Dim ret As Boolean = False
        For i = 0 To n - 1
            If String.Compare(List(i), PaperName, True) = 0 Then
                ret = True
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' PaperSize.Width and Height are in hundredths of an inch, and multiplying by 0.254 gives
    ''' millimetres; for example, 827 x 1169 becomes 210.06 x 296.93. Returns 1 on the first
    ''' matching kind, or else 0 with Width and Height unchanged.
    ''' </summary>
    Friend Function GetPaperSize(ByVal PrinterName As String, ByVal pKind As Printing.PaperKind, ByRef Width As Single, ByRef Height As Single) As Integer
        Dim List(-1) As Printing.PaperSize
        Dim n As Integer = GetPapers(PrinterName, List)

        Dim i As Integer
        Dim ret As Integer = 0
        For i = 0 To n - 1
            If List(i).Kind = pKind Then
                Width = List(i).Width
                Height = List(i).Height
                Width = Math.Round(Width * 0.254, 2)
                Height = Math.Round(Height * 0.254, 2)
                ret = 1
                Exit For
            End If
        Next
        Return ret
    End Function
    Friend Function GetPaperSize(ByVal PrinterName As String, ByVal PaperName As String, ByRef Width As Single, ByRef Height As Single) As Integer
        ' An empty printer name falls back to the default printer.
        If PrinterName = "" Then
            PrinterName = DefaultPrinterName()
        End If
        Dim List(-1) As Printing.PaperSize
        Dim n As Integer = GetPapers(PrinterName, List)
        ' With no papers the function exits, returning 0, the default value.
        If n = 0 Then Exit Function

        Dim i As Integer
        Dim ret As Integer = 0
        For i = 0 To n - 1
            ' Compares paper names exactly, so case must match.
            If List(i).PaperName = PaperName Then
                Width = List(i).Width
                Height = List(i).Height
                Width = Math.Round(Width * 0.254, 2)
                Height = Math.Round(Height * 0.254, 2)
                ret = 1
                Exit For
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' A new PrinterSettings starts on the default printer. Its name is returned only when it is
    ''' valid and flagged as the default; otherwise the result is an empty string.
    ''' </summary>
    Friend Function DefaultPrinterName() As String
        Dim PrinterSetting As New Printing.PrinterSettings
        Dim Pr As String = ""

        If PrinterSetting.IsValid = True Then
            If PrinterSetting.IsDefaultPrinter Then
                Pr = PrinterSetting.PrinterName
            End If
        End If
        Return Pr
    End Function

    ''' <summary>
    ''' Computes the non-printable margins in millimetres from the device capabilities of a
    ''' measurement Graphics. Returns 1 on success. An invalid printer exits with 0 and leaves
    ''' Margin as it was.
    ''' </summary>
    Friend Function PrinterMarginByApi(ByVal PrinterName As String, ByRef Margin As PrintMargin) As Integer
        Dim pDoc As Printing.PrintDocument
        pDoc = New Printing.PrintDocument
        pDoc.PrinterSettings.PrinterName = PrinterName
        If Not pDoc.PrinterSettings.IsValid Then Exit Function
        Dim gpx As System.Drawing.Graphics
        gpx = pDoc.PrinterSettings.CreateMeasurementGraphics()

        Dim hDC As IntPtr = gpx.GetHdc()

        Dim dpiX As Int32
        Dim dpiY As Int32
        Dim w As Int32
        Dim h As Int32
        ' dpiX and dpiY receive HORZSIZE and VERTSIZE, which are the printable width and height in
        ' millimetres.
        dpiX = GetDeviceCaps(hDC, HORZSIZE)
        dpiY = GetDeviceCaps(hDC, VERTSIZE)
        w = GetDeviceCaps(hDC, HORZRES)
        h = GetDeviceCaps(hDC, VERTRES)

        ' Pixels per millimetre; each pixel value below is divided by these to convert it to
        ' millimetres.
        Dim xCoeff As Single = w / dpiX
        Dim yCoeff As Single = h / dpiY

        Dim x As Int32
        Dim y As Int32
        x = GetDeviceCaps(hDC, PHYSICALOFFSETX)
        y = GetDeviceCaps(hDC, PHYSICALOFFSETY)

        ' The left and top margins are the physical offsets of the printable area, converted to
        ' millimetres.
        Dim lp As Single = x / xCoeff
        Dim top As Single = y / yCoeff

        Dim PWidth As Int32
        Dim PHeight As Int32
        PWidth = GetDeviceCaps(hDC, PHYSICALWIDTH)
        PHeight = GetDeviceCaps(hDC, PHYSICALHEIGHT)

        Dim Right As Int32
        Dim Bottom As Int32
        ' Assigning to Int32 rounds the full paper size to whole millimetres.
        Right = PWidth / xCoeff
        Bottom = PHeight / yCoeff

        ' Right margin = paper width - left margin - printable width. For example, take a
        ' 4960-pixel page, a 4760-pixel printable width, HORZSIZE 201 and an offset of 100. Then
        ' xCoeff is about 23.68, lp is about 4.22, Right rounds 209.45 to 209, and the right
        ' margin is about 3.78.
        Dim rMergin As Single = Right - lp - dpiX
        Dim bMergin As Single = Bottom - top - dpiY

        ' The HDC is released before the Graphics that supplied it is disposed.
        gpx.ReleaseHdc(hDC)
        gpx.Dispose()

        pDoc.Dispose()

        Margin.Left = Math.Round(lp, 2)
        Margin.Top = Math.Round(top, 2)
        Margin.Right = Math.Round(rMergin, 2)
        Margin.Bottom = Math.Round(bMergin, 2)
        Return 1
    End Function
    ''' <summary>
    ''' Returns an empty string when there is no default printer or when its default paper has no
    ''' name.
    ''' </summary>
    Friend Function GetDefaultPrinterDefaultPaper() As String
        Dim P As String = DefaultPrinterName()
        Dim Ps As String = ""
        If GetPrinterDefaultPaper(P, Ps) > 0 Then
            Return Ps
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Status codes: 1 with DefaultPaper set, 0 when the default paper name is empty, and -10 for
    ''' an invalid printer.
    ''' </summary>
    Friend Function GetPrinterDefaultPaper(ByVal PrinterName As String, ByRef DefaultPaper As String) As Integer
        Dim pDoc As Printing.PrintDocument
        pDoc = New Printing.PrintDocument
        Dim ret As Integer = 0
        pDoc.PrinterSettings.PrinterName = PrinterName
        If pDoc.PrinterSettings.IsValid = True Then
            Dim R As String = pDoc.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
            If R <> "" Then
                DefaultPaper = R
                ret = 1
            End If
        Else
            ret = -10
        End If
        pDoc.Dispose()
        Return ret
    End Function

    Friend Function PrinterIsValid(ByVal PrinterName As String) As Boolean
        Dim ret As Boolean = False
        ' An empty or uninstalled name is reported as invalid without creating a PrintDocument
        ' (Mono throws on an unknown printer name).
        If PrinterName <> "" AndAlso IsPrinterName(PrinterName) Then
            Dim pDoc As New PrintDocument
            pDoc.PrinterSettings.PrinterName = PrinterName
            ret = pDoc.PrinterSettings.IsValid
            pDoc.Dispose()
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Finds the printer in WMI Win32_Printer by name, ignoring case, and returns the inverse of
    ''' its WorkOffline flag: False when it works offline, True otherwise. A name with no match
    ''' leaves the loop and returns False, the default value.
    ''' </summary>
    Friend Function GetPrinterOffLine(ByVal PrinterName As String) As Boolean
        Using query As New ManagementObjectSearcher("Select * from Win32_Printer"), printers As ManagementObjectCollection = query.Get()
            For Each printer As ManagementObject In printers
                Dim name As String = (printer("Name")).ToString()
                If PrinterName.Equals(name, StringComparison.OrdinalIgnoreCase) Then
                    If CBool((printer("WorkOffline"))) = True Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            Next
        End Using
    End Function

    ''' <summary>
    ''' Returns 1 with the default PaperSize object. For an invalid printer it returns 0, the
    ''' default value, and Paper keeps its value.
    ''' </summary>
    Friend Function GetPrinterDefaultPaper(ByVal PrinterName As String, ByRef Paper As PaperSize) As Integer
        Dim pDoc As Printing.PrintDocument
        pDoc = New Printing.PrintDocument
        pDoc.PrinterSettings.PrinterName = PrinterName
        If pDoc.PrinterSettings.IsValid = True Then
            Paper = pDoc.PrinterSettings.DefaultPageSettings.PaperSize
            pDoc.Dispose()
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Follows the field order of the spooler's level 1 job record, with the string fields held as
    ''' Integer pointer values rather than strings.
    ''' </summary>
    Private Structure JOB_INFO_1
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

    ''' <summary>
    ''' The Sequential layout with the Auto charset lets PtrToStructure map the level 2 buffer from
    ''' GetPrinter, so the field order and types must match that buffer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure PRINTER_INFO_2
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

    ''' <summary>
    ''' Holds the same eight 16-bit fields as the Win32 SYSTEMTIME and is embedded as the job's
    ''' submission time.
    ''' </summary>
    Private Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure
End Class
