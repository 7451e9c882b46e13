Imports TALTELIX

''' <summary>
''' The printer helpers against the printer stand-in (stubs/printer.sh): a queue named PDF, the default.
''' </summary>
Public Class PrinterTests
    <Fact>
    Public Sub TalteLixerSeesThePdfPrinterAsInstalledValidAndDefaultWithA4()
        Dim lixer As New TalteLixer
        Dim printers() As String = {}
        Assert.True(lixer.GetInstalledPrinters(printers) > 0)
        Assert.Contains("PDF", printers)
        Assert.True(lixer.IsPrinterName("pdf"))
        Assert.True(lixer.PrinterIsValid("PDF"))
        Assert.Equal("PDF", lixer.DefaultPrinterName())
        Dim papers() As String = {}
        Assert.True(lixer.GetPapers("PDF", papers) > 0)
        Assert.Contains("A4", papers)
        Assert.True(lixer.IsPaperName("PDF", "A4"))
    End Sub
End Class
