' Draws the outline of a region built from one or more GraphicsPath objects onto a Graphics
' surface through the GDI FrameRgn call. The first two overloads frame the region with the stock
' black brush at 3 pixels and return FrameRgn's result. The other three first fill the region with
' fillCol, then frame it with a brush of lineCol at lineWidth, and return nothing. Every overload
' follows the same order: build and combine the Region, take its HRGN, take the HDC, call
' FrameRgn, release the HDC, then free the region handle.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Class PathOutLine
    ' ---------------- BLACK_BRUSH 3 pixel width path outline -----------------
    <DllImport("gdi32.dll")> _
    Private Shared Function FrameRgn(ByVal hDC As IntPtr, ByVal hRgn As IntPtr, _
       ByVal hBrush As IntPtr, ByVal Width As Integer, ByVal Height As Integer) _
       As Boolean
    End Function
    ''' <summary>
    ''' GetStockObject hands back a shared system brush, so the code has no DeleteObject for it,
    ''' unlike the brushes made by CreateSolidBrush.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Private Shared Function GetStockObject(ByVal fnObject As StockObjects) As IntPtr
    End Function
    ''' <summary>
    ''' These are the stock object indexes for GetStockObject; HOLLOW_BRUSH is an alias of
    ''' NULL_BRUSH, and the OutLine overloads only request BLACK_BRUSH.
    ''' </summary>
    Private Enum StockObjects
        WHITE_BRUSH = 0
        LTGRAY_BRUSH = 1
        GRAY_BRUSH = 2
        DKGRAY_BRUSH = 3
        BLACK_BRUSH = 4
        NULL_BRUSH = 5
        HOLLOW_BRUSH = NULL_BRUSH
        WHITE_PEN = 6
        BLACK_PEN = 7
        NULL_PEN = 8
        OEM_FIXED_FONT = 10
        ANSI_FIXED_FONT = 11
        ANSI_VAR_FONT = 12
        SYSTEM_FONT = 13
        DEVICE_DEFAULT_FONT = 14
        DEFAULT_PALETTE = 15
        SYSTEM_FIXED_FONT = 16
        DEFAULT_GUI_FONT = 17
        DC_BRUSH = 18
        DC_PEN = 19
    End Enum
    ' -------------- BLACK_BRUSH 3 pixel width path outline -------------------
    Public Function OutLine(ByVal grfx As Graphics, ByVal path1 As GraphicsPath) As Boolean
        ' rplt stays False unless FrameRgn reports success, and the caller gets that flag.
        Dim rplt As Boolean
        Dim cmp, wk1 As IntPtr
        rplt = False
        ' The HRGN is taken from this Region and released inside the Using block, before the
        ' Region is disposed.
        Using reg As New Region(path1)
            cmp = reg.GetHrgn(grfx)  ' Graphics の Hdc から リージョンの hRegion を取り出す
            ' The HDC is taken only after GetHrgn, because the Graphics cannot serve GDI+ calls
            ' while its HDC is held, until ReleaseHdc.
            wk1 = grfx.GetHdc
            ' path で out line を描く
            rplt = FrameRgn(wk1, cmp, GetStockObject(StockObjects.BLACK_BRUSH), 3, 3)
            ' The HDC is released first so the Graphics is usable again; ReleaseHrgn then frees
            ' the region handle GetHrgn created.
            grfx.ReleaseHdc(wk1)
            reg.ReleaseHrgn(cmp)
        End Using
        Return rplt
    End Function
    ''' <summary>
    ''' This overload works like the single-path one but first merges path2 into path1: Exclude
    ''' leaves path1 minus path2, and Complement leaves the part of path2 outside path1.
    ''' </summary>
    Public Function OutLine(ByVal grfx As Graphics, ByVal path1 As GraphicsPath, ByVal path2 As GraphicsPath, ByVal mode As CombineMode) As Boolean
        Dim rplt As Boolean
        Dim cmp, wk1 As IntPtr
        rplt = False
        Using reg As New Region(path1)
            Select Case mode
                ' Replace has no action, so the framed region is path1 alone.
                Case CombineMode.Replace
                Case CombineMode.Intersect
                    reg.Intersect(path2)
                Case CombineMode.Union
                    reg.Union(path2)
                Case CombineMode.Xor
                    reg.Xor(path2)
                Case CombineMode.Exclude
                    reg.Exclude(path2)
                Case CombineMode.Complement
                    reg.Complement(path2)
            End Select
            cmp = reg.GetHrgn(grfx)  ' Graphics の Hdc から リージョンの hRegion を取り出す
            wk1 = grfx.GetHdc
            ' path で out line を描く
            rplt = FrameRgn(wk1, cmp, GetStockObject(StockObjects.BLACK_BRUSH), 3, 3)
            grfx.ReleaseHdc(wk1)
            reg.ReleaseHrgn(cmp)
        End Using
        Return rplt
    End Function
    ' Graphics へ fill/line path を描く
    Public Sub OutLine(ByVal grfx As Graphics, ByVal path1 As GraphicsPath, ByVal path2 As GraphicsPath, _
        ByVal mode As CombineMode, ByVal fillCol As Color, ByVal lineCol As Color, ByVal lineWidth As Integer)

        ' This overload does the same merge as the previous one, then paints the interior with
        ' fillCol before framing it in lineCol.
        Using reg As New Region(path1)
            Using reg2 As New Region(path2)
                ' combine mode に従っての重合せ
                Select Case mode
                    Case CombineMode.Replace
                    Case CombineMode.Intersect
                        reg.Intersect(reg2)
                    Case CombineMode.Union
                        reg.Union(reg2)
                    Case CombineMode.Xor
                        reg.Xor(reg2)
                    Case CombineMode.Exclude
                        reg.Exclude(reg2)
                    Case CombineMode.Complement
                        reg.Complement(reg2)
                End Select
                Using brs As New SolidBrush(fillCol)
                    grfx.FillRegion(brs, reg)        ' 下地
                End Using
                ' 枠上をアウトラインで描く
                Dim rgn, pen, GraphicsHdc As Integer
                ' GetHrgn runs before GetHdc for the same reason as in the first overload; this
                ' handle is freed with DeleteObject further down instead of ReleaseHrgn.
                rgn = reg.GetHrgn(grfx).ToInt32
                ' RGB packs only red, green and blue, so alpha is ignored; for example, lineCol
                ' (255, 0, 0) gives 255, and (0, 0, 255) gives 16711680.
                pen = CreateSolidBrush(RGB(lineCol.R, lineCol.G, lineCol.B))
                GraphicsHdc = grfx.GetHdc().ToInt32()
                ' lineWidth sets both the width of the vertical strokes and the height of the
                ' horizontal strokes. The result is discarded, so a failed frame goes unreported.
                FrameRgn(GraphicsHdc, rgn, pen, lineWidth, lineWidth)
                grfx.ReleaseHdc(New IntPtr(GraphicsHdc))
                DeleteObject(rgn)
                ' The brush from CreateSolidBrush is deleted only after ReleaseHdc, once nothing
                ' selects or uses it.
                DeleteObject(pen)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' This overload merges two extra paths, path2 then path3, into path1 with the same mode before
    ''' filling and framing.
    ''' </summary>
    Public Sub OutLine(ByVal grfx As Graphics, ByVal path1 As GraphicsPath, ByVal path2 As GraphicsPath, ByVal path3 As GraphicsPath, _
        ByVal mode As CombineMode, ByVal fillCol As Color, ByVal lineCol As Color, ByVal lineWidth As Integer)

        Using reg As New Region(path1)
            Using reg2 As New Region(path2)
                Using reg3 As New Region(path3)
                    ' combine mode に従っての重合せ
                    Select Case mode
                        Case CombineMode.Replace
                        Case CombineMode.Intersect
                            reg.Intersect(reg2)
                        Case CombineMode.Union
                            reg.Union(reg2)
                        Case CombineMode.Xor
                            reg.Xor(reg2)
                        Case CombineMode.Exclude
                            reg.Exclude(reg2)
                        Case CombineMode.Complement
                            reg.Complement(reg2)
                    End Select
                    ' The same mode is applied again with path3: Union gives path1∪path2∪path3,
                    ' and Exclude gives path1 minus path2 minus path3.
                    Select Case mode
                        Case CombineMode.Replace
                        Case CombineMode.Intersect
                            reg.Intersect(reg3)
                        Case CombineMode.Union
                            reg.Union(reg3)
                        Case CombineMode.Xor
                            reg.Xor(reg3)
                        Case CombineMode.Exclude
                            reg.Exclude(reg3)
                        Case CombineMode.Complement
                            reg.Complement(reg3)
                    End Select
                    Using brs As New SolidBrush(fillCol)
                        grfx.FillRegion(brs, reg)       ' 下地
                    End Using
                    ' 枠上をアウトラインで描く
                    Dim rgn, pen, GraphicsHdc As Integer
                    rgn = reg.GetHrgn(grfx).ToInt32
                    pen = CreateSolidBrush(RGB(lineCol.R, lineCol.G, lineCol.B))
                    GraphicsHdc = grfx.GetHdc().ToInt32()
                    FrameRgn(GraphicsHdc, rgn, pen, lineWidth, lineWidth)
                    grfx.ReleaseHdc(New IntPtr(GraphicsHdc))
                    DeleteObject(rgn)
                    DeleteObject(pen)
                End Using
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' path(i) is merged into the running region with mode(i - 1), so mode needs at least
    ''' path.Length - 1 entries.
    ''' </summary>
    Public Sub OutLine(ByVal grfx As Graphics, ByVal path() As GraphicsPath, ByVal mode() As CombineMode, _
        ByVal fillCol As Color, ByVal lineCol As Color, ByVal lineWidth As Integer)

        ' An empty path array throws IndexOutOfRangeException here; a single path leaves the loop
        ' unrun and frames path(0) alone.
        Dim reg0 As New Region(path(0))     ' 最初の path
        ' reg1 starts as an infinite Region only so that the first Dispose in the loop has an
        ' object to free.
        Dim reg1 As New Region()
        For indx As Integer = 1 To path.Length - 1
            reg1.Dispose()
            reg1 = New Region(path(indx))
            ' For example, paths A, B, C with modes Union, Exclude give (A∪B) minus C.
            Select Case mode(indx - 1)
                Case CombineMode.Replace
                Case CombineMode.Intersect
                    reg0.Intersect(reg1)
                Case CombineMode.Union
                    reg0.Union(reg1)
                Case CombineMode.Xor
                    reg0.Xor(reg1)
                Case CombineMode.Exclude
                    reg0.Exclude(reg1)
                Case CombineMode.Complement
                    reg0.Complement(reg1)
            End Select
        Next
        Using brs As New SolidBrush(fillCol)
            grfx.FillRegion(brs, reg0)        ' 下地
        End Using
        ' 枠上をアウトラインで描く
        Dim rgn, pen, GraphicsHdc As Integer
        rgn = reg0.GetHrgn(grfx).ToInt32
        pen = CreateSolidBrush(RGB(lineCol.R, lineCol.G, lineCol.B))
        GraphicsHdc = grfx.GetHdc().ToInt32()
        FrameRgn(GraphicsHdc, rgn, pen, lineWidth, lineWidth)
        grfx.ReleaseHdc(New IntPtr(GraphicsHdc))
        DeleteObject(rgn)
        DeleteObject(pen)
        reg0.Dispose()
        ' Only the last reg1 is still alive here, because each earlier one was disposed at the top
        ' of the loop.
        reg1.Dispose()
    End Sub
    ' Win32API
    Private Declare Function CreateSolidBrush Lib "gdi32.dll" (ByVal crColor As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As Integer) As Integer
End Class
