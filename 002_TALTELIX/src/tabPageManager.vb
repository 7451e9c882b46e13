''' <summary>
''' Hides and shows a TabControl's pages: a hidden page is taken out of the control and put back
''' in its own place.
''' </summary>
Friend Class tabPageManager
    Private ReadOnly m_tab As TabControl
    Private ReadOnly m_pages() As TabPage

    Public Sub New(ByVal tab As TabControl)
        m_tab = tab
        m_pages = tab.TabPages.Cast(Of TabPage)().ToArray()
    End Sub

    ''' <summary>
    ''' index is the page's place among all the pages the control started with.
    ''' </summary>
    Public Sub ChangeTabPageVisible(ByVal index As Integer, ByVal visible As Boolean)
        Dim page As TabPage = m_pages(index)
        If Not visible Then
            m_tab.TabPages.Remove(page)
        ElseIf Not m_tab.TabPages.Contains(page) Then
            Dim before As Integer = m_pages.Take(index).Count(Function(p) m_tab.TabPages.Contains(p))
            m_tab.TabPages.Insert(before, page)
        End If
    End Sub
End Class
