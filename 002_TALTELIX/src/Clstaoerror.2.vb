Friend Class Clstaoerror : Implements IDisposable

    Dim m_errmsg As String = ""
    Dim m_fatalerr As String = ""

    ''' <summary>
    ''' Each message ends with CRLF. A message already contained anywhere in the text, even as part
    ''' of a longer one, is not added again.
    ''' </summary>
    Public Sub Errmsg(ByVal msg As String)
        If m_errmsg = "" Then
            m_errmsg = msg + vbCrLf
        Else
            If m_errmsg.IndexOf(msg) < 0 Then
                m_errmsg += msg + vbCrLf
            End If
        End If
    End Sub

    Public Sub Errmsg(ByVal msg() As String)
        ' The parts are joined with single spaces and then handled like one message.
        Errmsg(String.Join(" ", msg))

    End Sub


    ''' <summary>
    ''' This follows the same duplicate rule as Errmsg, but the messages are kept separately as
    ''' fatal.
    ''' </summary>
    Public Sub Fatalmsg(ByVal msg As String)
        If m_fatalerr <> "" Then
            If m_fatalerr.IndexOf(msg) < 0 Then
                m_fatalerr += msg + vbCrLf
            End If
        Else
            m_fatalerr = msg + vbCrLf
        End If

    End Sub
    Public Sub Fatalmsg(ByVal msg() As String)
        Fatalmsg(String.Join(" ", msg))
    End Sub

    Public Sub New()

        m_errmsg = ""
        m_fatalerr = ""
    End Sub

    Friend Function ValueCheck(ByVal CheckValue As Integer, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal NoValue As Integer, ByVal Title As String) As Boolean
        Dim Message As String = "{0} の入力値は {1} です。{2}"
        ' This local hides the field, so all messages from this check go to Errmsg and Fatalmsg
        ' text is unchanged.
        Dim m_fatalerr As String = ""

        If Not IsNumeric(CheckValue) Then
            m_fatalerr = DirectCast(String.Format(Message, Title, CheckValue, " 数値を入力ください。"), [String])
            Errmsg(m_fatalerr)
        End If


        ' All checks run. A value below MinValue that also equals NoValue adds two messages.
        If CheckValue < MinValue Then
            m_fatalerr = DirectCast(String.Format(Message, Title, [CheckValue], " 以上の値としてください。"), [String])
            Errmsg(m_fatalerr)
        End If

        If [CheckValue] > [MaxValue] Then
            m_fatalerr = DirectCast(String.Format(Message, Title, [CheckValue], " 以下の値としてください。"), [String])
            Errmsg(m_fatalerr)
        End If

        If [CheckValue] = NoValue Then
            m_fatalerr = DirectCast(String.Format(Message, Title, [CheckValue], " は許されません。"), [String])
            Errmsg(m_fatalerr)
        End If


        ' The result is False when any check added a message.
        Return (m_fatalerr = "")
    End Function

    ''' <summary>
    ''' Messages are recorded through Errmsg just as in the Integer overload.
    ''' </summary>
    Friend Function ValueCheck(ByVal CheckValue As Single, ByVal MinValue As Single, ByVal MaxValue As Single, ByVal NoValue As Single, ByVal Title As String) As Boolean
        Dim Message As [String] = "{0} の入力値は {1} です。{2}"
        Dim m_fatalerr As [String] = ""

        If Not IsNumeric(CheckValue) Then
            m_fatalerr = DirectCast(String.Format(Message, Title, CheckValue, " 数値を入力ください。"), [String])
            Errmsg(m_fatalerr)
        End If


        If CheckValue < MinValue Then
            m_fatalerr = DirectCast(String.Format(Message, Title, [CheckValue], " 以上の値としてください。"), [String])
            Errmsg(m_fatalerr)
        End If

        If [CheckValue] > [MaxValue] Then
            m_fatalerr = DirectCast(String.Format(Message, Title, [CheckValue], " 以下の値としてください。"), [String])
            Errmsg(m_fatalerr)
        End If

        If [CheckValue] = NoValue Then
            m_fatalerr = DirectCast(String.Format(Message, Title, [CheckValue], " は許されません。"), [String])
            Errmsg(m_fatalerr)
        End If

        Return True
    End Function

    Friend Function ErrTrue() As Integer
        ' Example results: 0 means no messages, 1 means input messages only, 10 means fatal only,
        ' and 11 means both.
        Dim tari As Integer = 0

        If (m_fatalerr <> "") Then
            tari = 10
        End If

        If (m_errmsg <> "") Then
            tari = tari + 1
        End If

        Return tari
    End Function

    Friend Function ErrorShow(ByVal fnt As Font) As DialogResult


        ' The dialog opens only when something was recorded. Otherwise OK is returned without
        ' showing anything. Messages are not cleared after showing.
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
        ' The flag makes repeated Dispose calls do nothing. This class releases no resources.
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
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
