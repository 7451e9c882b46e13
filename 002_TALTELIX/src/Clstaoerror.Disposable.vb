' Shows the error form only when the fatal or ordinary message text is non-empty, and otherwise
' returns OK without any dialog. It also implements IDisposable, where disposedValue turns
' repeated Dispose calls into no-ops.
Partial Friend Class Clstaoerror : Implements IDisposable

    Friend Function ErrorShow(ByVal fnt As Font) As DialogResult


        If m_fatalerr <> "" OrElse m_errmsg <> "" Then
            Dim frm As New frmError()
            Return frm.FormShow(m_fatalerr, m_errmsg, fnt)
        End If

        Return DialogResult.OK

    End Function

    ' IDisposable
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            Me.disposedValue = True
        End If
    End Sub

#Region " IDisposable Support "
    ' Visual Basic によって追加されたコード。正しい実装を保証できるように正しく追加されたコードは変更しない
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        ' Finalization is suppressed because cleanup has already run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
