Imports System.Diagnostics
Imports System.IO
Imports System.Threading

' The tests share the printer stand-in, its PDF folder and the screen: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers: act on a modal form once it is shown, and wait for the printer stand-in's PDF.
''' </summary>
Friend Module TestSupport
    ''' <summary>
    ''' Runs act on the first open form of type T once the modal loop is running (call before
    ''' the code that shows it).
    ''' </summary>
    Friend Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   Dim frm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If frm Is Nothing Then Return
                                   timer.Stop()
                                   act(frm)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' The PDFs in the printer stand-in's folder of that queue (~/PDF, ~/PDF2) now, each as
    ''' path|write time (the stand-in may write a job over an older file of the same name).
    ''' </summary>
    Friend Function PdfFiles(Optional ByVal queue As String = "PDF") As String()
        Dim dir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), queue)
        If Not Directory.Exists(dir) Then Return New String() {}
        Return Directory.GetFiles(dir, "*.pdf").Select(Function(f) f & "|" & File.GetLastWriteTimeUtc(f).Ticks).ToArray()
    End Function

    ''' <summary>
    ''' pdfinfo's report on the first PDF written since before, once the printer stand-in wrote
    ''' it; "" when none came.
    ''' </summary>
    Friend Function NewPdfInfo(ByVal before() As String, Optional ByVal queue As String = "PDF") As String
        For i As Integer = 1 To 120
            Dim made As String = PdfFiles(queue).Except(before).FirstOrDefault()
            If made IsNot Nothing Then
                made = made.Substring(0, made.LastIndexOf("|"c))
                Thread.Sleep(1000)
                Dim info As New ProcessStartInfo("pdfinfo", """" & made & """") With {.RedirectStandardOutput = True, .UseShellExecute = False}
                Using p As Process = Process.Start(info)
                    Dim text As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    Return text
                End Using
            End If
            Thread.Sleep(500)
        Next
        Return ""
    End Function

    ''' <summary>The page count of the first PDF written since before (0 when none came).</summary>
    Friend Function NewPdfPages(ByVal before() As String, Optional ByVal queue As String = "PDF") As Integer
        Dim line As String = NewPdfInfo(before, queue).Split(ChrW(10)).FirstOrDefault(Function(l) l.StartsWith("Pages:"))
        Return If(line Is Nothing, 0, CInt(line.Substring(6).Trim))
    End Function
End Module
