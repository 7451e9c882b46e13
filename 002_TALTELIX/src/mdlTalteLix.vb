' Shared printer and paper globals, a margin structure and string helpers used elsewhere: one
' splits a delimited string token by token, one finds an item's position in a comma-separated
' list, and one counts occurrences of a word, plus a WMI lookup of a drive's volume serial number.
' The functions share no state; taoToken consumes its ByRef argument, so repeated calls walk the
' string.
Imports System.Drawing.Printing
Imports System.Printing
Imports System.Management
Imports taoMyLibrary.LetterString
Module mdlTalteLix

    Public g_prnCancel As Integer
    Public g_paper As PaperSize          ' the paper the style editor works on
    Public g_outprnname As String        ' output printer checked by taoPreviewData
    Public g_emprnname As String         ' EM printer of the style

    Public Structure PrintMargin
        Dim Top As Single
        Dim Left As Single
        Dim Right As Single
        Dim Bottom As Single

        Dim PaperWidth As Integer
        Dim PaperHeight As Integer

    End Structure

    ''' <summary>
    ''' Returns the text before the first SepChar and removes it with the separator from DataString;
    ''' "A,B" with "," gives "A" and leaves "B", and the next call returns "B" and leaves "".
    ''' </summary>
    Public Function taoToken(ByRef DataString As String,
                             ByVal SepChar As String) As String

        If DataString = "" Then
            taoToken = ""
        Else
            Dim pos As Integer = DataString.IndexOf(SepChar)
            Dim TokenItem As String = DataString

            If pos >= 0 Then
                TokenItem = DataString.Substring(0, pos)
                DataString = DataString.Remove(0, pos + SepChar.Length)
            Else
                DataString = ""
            End If
            taoToken = TokenItem
        End If
    End Function

    '. DRV,ZAA,NBO,DVL,

    Public Function taoFindString(ByVal SrcList As String,
                                   ByVal SearchString As String) As Integer

        Dim PrevPos As Integer = 0
        Dim pos As Integer
        Dim length As Integer
        Dim SearchItem As String
        Dim pResult As Integer = -1
        Dim found As Boolean = False
        Dim s1 As String = SrcList.Trim
        Dim s2 As String = SearchString.Trim
        '---------------------------------
        If s1.Trim.Length = 0 Then
            taoFindString = pResult
            Exit Function
        End If
        '---------------------------------
        If SearchString.Trim.Length = 0 Then
            taoFindString = pResult
            Exit Function
        End If
        '---------------------------------
        Do
            ' Only text ending at a comma is compared, case-insensitively, so "DRV,ZAA," searched
            ' for "zaa" yields index 1.
            pos = SrcList.IndexOf(",", PrevPos)
            If pos < 0 Then Exit Do

            length = pos - PrevPos
            SearchItem = SrcList.Substring(PrevPos, length)
            pResult += 1
            If String.Compare(SearchItem, SearchString, True) = 0 Then
                found = True
                Exit Do
            End If
            PrevPos = pos + 1
        Loop
        '---------------------------------
        If Not found Then pResult = -1
        taoFindString = pResult

    End Function

    Public Function taoWordCount(ByVal srcString As String,
                                 ByVal SearchWord As String) As Integer
        Dim len1 As Integer = srcString.Length

        Dim temp As String = SearchWord.Substring(1)

        ' Each occurrence shrinks by one character, so the length drop equals the count; "a,b,c"
        ' with "," drops 2. An empty SearchWord makes Substring(1) throw.
        Dim len2 As Integer = srcString.Replace(SearchWord, temp).Length

        taoWordCount = len1 - len2
    End Function

    Friend Function GetSerialNumber(ByVal DrvName As String) As String
        Dim result As String = ""
        Try
            Dim DriveInfo As ManagementObject =
               New ManagementObject("Win32_LogicalDisk=""" & Left(DrvName, 2) & """")
            Using DriveInfo
                result = CStr(DriveInfo.Properties("VolumeSerialNumber").Value)
            End Using
        Catch ex As Exception
        End Try
        GetSerialNumber = result
    End Function

End Module
