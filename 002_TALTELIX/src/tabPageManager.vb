''' <summary>
''' Hides and shows a TabControl's pages: a hidden page is taken out of the control and put back
''' in its own place.
''' </summary>
Friend Class tabPageManager
    Private ReadOnly m_tab As TabControl
    Private ReadOnly m_pages() As TabPage

    Public Sub New(ByVal tab As TabControl)
        m_tab = tab
        Dim pages(tab.TabPages.Count - 1) As TabPage
        For i As Integer = 0 To pages.Length - 1
            pages(i) = tab.TabPages(i)
        Next
        m_pages = pages
    End Sub

    ''' <summary>
    ''' index is the page's place among all the pages the control started with.
    ''' </summary>
    Public Sub ChangeTabPageVisible(ByVal index As Integer, ByVal visible As Boolean)
        Dim page As TabPage = m_pages(index)
        If Not visible Then
            m_tab.TabPages.Remove(page)
        ElseIf Not m_tab.TabPages.Contains(page) Then
            Dim before As Integer = 0
            For i As Integer = 0 To index - 1
                If m_tab.TabPages.Contains(m_pages(i)) Then before += 1
            Next
            m_tab.TabPages.Insert(before, page)
        End If
    End Sub
End Class
