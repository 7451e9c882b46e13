' Collects user-facing error text in two newline-separated buffers, one for ordinary errors and
' one for fatal ones, and skips any message already contained in a buffer. ValueCheck feeds range
' failures into the ordinary buffer. ErrTrue encodes which buffers hold text as a number.
' ErrorShow passes both buffers to an frmError dialog only when at least one is non-empty;
' otherwise it returns OK without showing anything.
Partial Friend Class Clstaoerror
    Private m_errmsg As String
    Private m_fatalerr As String

    Public Sub Errmsg(ByVal msg As String)
        ' Duplicates are found by substring search, so a message that is part of one already
        ' stored is dropped: with "Size over" stored, a later "Size" adds nothing.
        If m_errmsg = "" Then
            m_errmsg = msg + vbCrLf
        Else
            If (m_errmsg.IndexOf(msg) < 0) Then
                m_errmsg += msg + vbCrLf
            End If
        End If
    End Sub
    Public Sub Errmsg(ByVal msg() As String)
        Errmsg(String.Join(" ", msg))
    End Sub
    Public Sub Fatalmsg(ByVal msg As String)
        If m_fatalerr <> "" Then
            If (m_fatalerr.IndexOf(msg) < 0) Then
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
    ''' <summary>
    ''' Each failed test appends its own message through Errmsg, filling the format with Title, the
    ''' value and a hint, but t keeps only the last one. The result is True only if no test fired:
    ''' value 0 with range 1 to 10 and NoValue 0 adds two messages and returns False.
    ''' </summary>
    Friend Function ValueCheck(ByVal CheckValue As Integer, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal NoValue As Integer, ByVal Title As String) As Boolean
        Dim s As String = "{0} の入力値は {1} です。{2}"
        Dim t As String = ""

        If Not IsNumeric(CheckValue) Then
            t = String.Format(s, Title, CheckValue, " 数値を入力ください。")
            Errmsg(t)
        End If
        If CheckValue < MinValue Then
            t = String.Format(s, Title, CheckValue, " 以上の値としてください。")
            Errmsg(t)
        End If
        If CheckValue > MaxValue Then
            t = String.Format(s, Title, CheckValue, " 以下の値としてください。")
            Errmsg(t)
        End If
        If CheckValue = NoValue Then
            t = String.Format(s, Title, CheckValue, " は許されません。")
            Errmsg(t)
        End If
        Return (t = "")
    End Function
    Friend Function ValueCheck(ByVal CheckValue As Single, ByVal MinValue As Single, ByVal MaxValue As Single, ByVal NoValue As Single, ByVal Title As String) As Boolean
        Dim s As String = "{0} の入力値は {1} です。{2}"
        Dim t As String = ""

        If Not IsNumeric(CheckValue) Then
            t = String.Format(s, Title, CheckValue, " 数値を入力ください。")
            Errmsg(t)
        End If
        If CheckValue < MinValue Then
            t = String.Format(s, Title, CheckValue, " 以上の値としてください。")
            Errmsg(t)
        End If
        If CheckValue > MaxValue Then
            t = String.Format(s, Title, CheckValue, " 以下の値としてください。")
            Errmsg(t)
        End If
        If CheckValue = NoValue Then
            t = String.Format(s, Title, CheckValue, " は許されません。")
            Errmsg(t)
        End If
        Return (t = "")
    End Function
    ''' <summary>
    ''' Fatal text counts 10 and ordinary text adds 1, so the result is 0, 1, 10 or 11, and callers
    ''' can test for 10 or more to detect a fatal error.
    ''' </summary>
    Friend Function ErrTrue() As Integer
        Dim rtn As Integer = 0
        If m_fatalerr <> "" Then
            rtn = 10
        End If
        If m_errmsg <> "" Then
            rtn += 1
        End If
        Return rtn
    End Function
    Friend Function ErrorShow(Optional caption As String = "") As DialogResult
        Dim rtn As DialogResult
        If ((m_fatalerr <> "") Or (m_errmsg <> "")) Then
            Dim f As New frmError
            If (caption <> "") Then
                f.Text = caption
            End If
            ' The dialog's return value is passed back unchanged to the caller.
            rtn = f.FormShow(m_fatalerr, m_errmsg)
        Else
            rtn = DialogResult.OK
        End If
        Return rtn
    End Function
End Class
