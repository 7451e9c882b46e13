' Declares an empty TaoEllipse class that has no members.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Resources

Public Class TaoEllipse
End Class
