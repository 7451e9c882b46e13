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

    Friend ReadOnly PdfDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>
    ''' The PDFs there now, each as path|write time (the stand-in may write a job over an older
    ''' file of the same name).
    ''' </summary>
    Friend Function PdfFiles() As String()
        If Not Directory.Exists(PdfDir) Then Return New String() {}
        Return Directory.GetFiles(PdfDir, "*.pdf").Select(Function(f) f & "|" & File.GetLastWriteTimeUtc(f).Ticks).ToArray()
    End Function

    ''' <summary>
    ''' The page count of the first PDF written since before, once the printer stand-in wrote it.
    ''' </summary>
    Friend Function NewPdfPages(ByVal before() As String) As Integer
        For i As Integer = 1 To 120
            Dim made As String = PdfFiles().Except(before).FirstOrDefault()
            If made IsNot Nothing Then
                made = made.Substring(0, made.LastIndexOf("|"c))
                Thread.Sleep(1000)
                Dim info As New ProcessStartInfo("pdfinfo", """" & made & """") With {.RedirectStandardOutput = True, .UseShellExecute = False}
                Using p As Process = Process.Start(info)
                    Dim text As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    Dim line As String = text.Split(ChrW(10)).FirstOrDefault(Function(l) l.StartsWith("Pages:"))
                    If line IsNot Nothing Then Return CInt(line.Substring(6).Trim)
                End Using
            End If
            Thread.Sleep(500)
        Next
        Return 0
    End Function
End Module
