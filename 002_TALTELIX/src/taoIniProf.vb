Imports System.IO

''' <summary>
''' Profile (.ini) files: plain [section] / key=value text in UTF-8, in the argument order of the
''' Windows private-profile functions. Section and key names ignore case.
''' </summary>
Public Class taoIniProf
    Private ReadOnly m_file As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal FileName As String)
        m_file = FileName
    End Sub

    ''' <summary>
    ''' The value in the constructor's file, "" when missing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Section As String, ByVal Key As String) As String
        Get
            Return GetIniString(Section, Key, "", m_file)
        End Get
    End Property

    Public Function GetIniString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String, ByVal FileName As String) As String
        Dim lines As List(Of String) = ReadLines(FileName)
        Dim ndx As Integer = KeyLine(lines, Section, Key)
        If ndx < 0 Then Return DefaultValue
        Return lines(ndx).Substring(lines(ndx).IndexOf("="c) + 1)
    End Function

    ''' <summary>
    ''' The value as a number (Val); DefaultValue when the key is missing.
    ''' </summary>
    Public Function GetIniInteger(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Integer, ByVal FileName As String) As Integer
        Dim value As String = GetIniString(Section, Key, Nothing, FileName)
        If value Is Nothing Then Return DefaultValue
        Return CInt(Val(value))
    End Function

    ''' <summary>
    ''' Writes the key, adding the section (and the file) when missing; nothing for no file name.
    ''' </summary>
    Public Sub WriteIniString(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String)
        If FileName = "" Then Exit Sub
        Dim lines As List(Of String) = ReadLines(FileName)
        Dim ndx As Integer = KeyLine(lines, Section, Key)
        If ndx >= 0 Then
            lines(ndx) = Key & "=" & Value
        Else
            Dim sec As Integer = SectionLine(lines, Section)
            If sec < 0 Then
                lines.Add("[" & Section & "]")
                lines.Add(Key & "=" & Value)
            Else
                Dim last As Integer = sec
                For i As Integer = sec + 1 To SectionEnd(lines, sec) - 1
                    If lines(i).Trim <> "" Then last = i
                Next
                lines.Insert(last + 1, Key & "=" & Value)
            End If
        End If
        File.WriteAllLines(FileName, lines)
    End Sub

    Public Sub IniKeyDel(ByVal Section As String, ByVal Key As String, ByVal FileName As String)
        Dim lines As List(Of String) = ReadLines(FileName)
        Dim ndx As Integer = KeyLine(lines, Section, Key)
        If ndx < 0 Then Exit Sub
        lines.RemoveAt(ndx)
        File.WriteAllLines(FileName, lines)
    End Sub

    ''' <summary>
    ''' Removes the section with all its keys.
    ''' </summary>
    Public Sub IniSectionKeyDel(ByVal Section As String, ByVal FileName As String)
        Dim lines As List(Of String) = ReadLines(FileName)
        Dim sec As Integer = SectionLine(lines, Section)
        If sec < 0 Then Exit Sub
        lines.RemoveRange(sec, SectionEnd(lines, sec) - sec)
        File.WriteAllLines(FileName, lines)
    End Sub

    Public Function IsSection(ByVal Section As String, ByVal FileName As String) As Boolean
        Return SectionLine(ReadLines(FileName), Section) >= 0
    End Function

    ''' <summary>
    ''' The section names in file order; none when the file is missing.
    ''' </summary>
    Public Function GetIniSectionNames(ByVal FileName As String) As String()
        Dim names As New List(Of String)
        For Each line As String In ReadLines(FileName)
            Dim name As String = SectionName(line)
            If name IsNot Nothing Then names.Add(name)
        Next
        Return names.ToArray()
    End Function

    ''' <summary>
    ''' True when the file holds Key=Value in Section (a file's type tag).
    ''' </summary>
    Public Function FileCheck(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String) As Boolean
        Return GetIniString(Section, Key, Nothing, FileName) = Value
    End Function

    Private Function ReadLines(ByVal FileName As String) As List(Of String)
        If FileName = "" OrElse Not File.Exists(FileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(FileName))
    End Function

    Private Function SectionName(ByVal line As String) As String
        Dim t As String = line.Trim
        If t.StartsWith("[") AndAlso t.EndsWith("]") Then Return t.Substring(1, t.Length - 2)
        Return Nothing
    End Function

    Private Function SectionLine(ByVal lines As List(Of String), ByVal Section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            If String.Compare(SectionName(lines(i)), Section, True) = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The line after the section's last line.
    ''' </summary>
    Private Function SectionEnd(ByVal lines As List(Of String), ByVal sec As Integer) As Integer
        Dim i As Integer = sec + 1
        While i < lines.Count AndAlso SectionName(lines(i)) Is Nothing
            i += 1
        End While
        Return i
    End Function

    Private Function KeyLine(ByVal lines As List(Of String), ByVal Section As String, ByVal Key As String) As Integer
        Dim sec As Integer = SectionLine(lines, Section)
        If sec < 0 Then Return -1
        For i As Integer = sec + 1 To SectionEnd(lines, sec) - 1
            Dim eq As Integer = lines(i).IndexOf("="c)
            If eq > 0 AndAlso String.Compare(lines(i).Substring(0, eq).Trim, Key, True) = 0 Then Return i
        Next
        Return -1
    End Function
End Class
