' Debug window that pages through an array of page strings, where Chr(2) marks a line break.
' PageData and PageCount are set separately. The navigation buttons only rewrite the one-based
' page number in TextBox2, and its TextChanged handler is the single place that validates the
' number and shows the page in TextBox1.
<System.Diagnostics.Conditional("DEBUG")>
Partial Public Class codedebug
    Dim m_pagedata() As String = {}
    Dim m_pageCount As Integer = 0
    Friend WriteOnly Property PageData As String()
        Set(ByVal Value As String())
            m_pagedata = value
            ' Resetting to page 1 shows the first page through TextBox2_TextChanged, but only when
            ' the text actually changes.
            TextBox2.Text = 1
        End Set
    End Property
    Friend WriteOnly Property PageCount As Integer
        Set(ByVal Value As Integer)
            m_pageCount = value
            TextBox3.Text = m_pageCount
        End Set
    End Property
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        Dim PageNo As Integer
        If Not Integer.TryParse(TextBox2.Text, PageNo) Then Return
        ' Converts to a zero-based index; text that is not a number, or that lies outside the
        ' array, leaves the display unchanged.
        PageNo -= 1
        If PageNo < 0 OrElse PageNo >= m_pagedata.Length Then Return
        ' Moves the caret to the start so the view opens at the top of the page.
        TextBox1.Text = Replace(m_pagedata(PageNo), Chr(2), vbNewLine)
        TextBox1.SelectionStart = 0
        TextBox1.SelectionLength = 0

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TextBox2.Text = 1
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim PageNo As Integer = CInt(Val(TextBox2.Text)) - 1
        ' Stops at page 1: from "1" the result 0 becomes 1.
        If PageNo <= 0 Then
            PageNo = 1
        End If
        TextBox2.Text = PageNo
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim PageNo As Integer = CInt(Val(TextBox2.Text)) + 1
        ' Clamps to PageCount, not to the array length; a number past the array is then ignored by
        ' TextChanged.
        If PageNo > m_pageCount Then
            PageNo = m_pageCount
        End If
        TextBox2.Text = PageNo

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TextBox2.Text = m_pageCount
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub codedebug_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TalteLixMain.FontSizeChange(Me)
    End Sub

End Class
