''' <summary>
''' Empty form class; it declares no members of its own.
''' </summary>
Public Class frmpagedata

End Class
