''' <summary>
''' Shows the messages that Clstaoerror collected: fatal ones in red above, the others below.
''' </summary>
Public Class frmError
    Friend Function FormShow(ByVal fatal As String, ByVal err As String) As DialogResult
        txtFatal.Text = fatal
        txtError.Text = err
        Return ShowDialog()
    End Function

    ''' <summary>
    ''' The owner's font, when given, is used on the whole form.
    ''' </summary>
    Friend Function FormShow(ByVal fatal As String, ByVal err As String, ByVal fnt As Font) As DialogResult
        FormFontChange(Me, fnt)
        Return FormShow(fatal, err)
    End Function
End Class
