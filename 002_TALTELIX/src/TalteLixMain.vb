''' <summary>
''' The owner program's side of the dialogs: they take the font of the program's main form.
''' </summary>
Module TalteLixMain
    ''' <summary>
    ''' The font of the owner program's first open form, or Nothing when no form is open.
    ''' </summary>
    Friend Function OwnerFont() As Font
        If Application.OpenForms.Count = 0 Then Return Nothing
        Return Application.OpenForms(0).Font
    End Function

    Friend Sub FontSizeChange(ByVal frm As Form)
        Dim fnt As Font = OwnerFont()
        If fnt Is Nothing OrElse Application.OpenForms(0) Is frm Then Exit Sub
        FormFontSizeChange(frm, fnt.Size)
    End Sub
End Module
