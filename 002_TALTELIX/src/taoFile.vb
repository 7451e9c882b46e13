Imports System.IO

''' <summary>
''' File names: relative and absolute paths, the program's folder, the save dialog.
''' </summary>
Public Class taoFile
    ''' <summary>
    ''' The path made absolute against BaseDir; "" stays "".
    ''' </summary>
    Public Function Relative2AbsolutePath(ByVal BaseDir As String, ByVal FilePath As String) As String
        If FilePath = "" Then Return ""
        Return Path.GetFullPath(Path.Combine(BaseDir, FilePath))
    End Function

    ''' <summary>
    ''' The file's path relative to BaseDir ("" stays "").
    ''' </summary>
    Public Function RelativeFileName(ByVal BaseDir As String, ByVal FileName As String) As String
        If FileName = "" Then Return ""
        Dim baseUri As New Uri(Path.GetFullPath(BaseDir).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar)
        Dim rel As String = Uri.UnescapeDataString(baseUri.MakeRelativeUri(New Uri(Path.GetFullPath(FileName))).ToString())
        Return rel.Replace("/"c, Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' The folder of the running program.
    ''' </summary>
    Public Function GetAppPath() As String
        Return Application.StartupPath
    End Function

    ''' <summary>
    ''' The name chosen in a save dialog, "" on cancel.
    ''' </summary>
    Public Function GetSaveAsFileName(ByVal FileName As String, ByVal Title As String, ByVal Filter As String,
                                      ByVal FilterIndex As Integer, ByVal InitialDir As String) As String
        Using dlg As New SaveFileDialog With {.FileName = FileName, .Title = Title, .Filter = Filter,
                                              .FilterIndex = FilterIndex, .InitialDirectory = InitialDir}
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.FileName
        End Using
    End Function

    ''' <summary>
    ''' The extension with its dot, e.g. ".blk".
    ''' </summary>
    Public Function GetFileExtension(ByVal FileName As String) As String
        Return Path.GetExtension(FileName)
    End Function

    Public Function FileExist(ByVal FileName As String) As Boolean
        Return File.Exists(FileName)
    End Function
End Class
