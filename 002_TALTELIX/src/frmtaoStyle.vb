' Shows a modal dialog for picking a style from a style ini file and hands back the choice as one
' string. FormShow resets the state and opens the dialog. Opening a file fills the combo box from
' the Count and NameN keys of the "Styles" section. Picking an entry shows its CommentN text. OK
' joins the opened file path and the chosen name with "#", while Cancel leaves StyleName empty.
' The open-file step must run before a selection or OK, because both read m_file.
Option Explicit On

Imports System.Windows.Forms

Public Class frmtaoStyle
    ''' <summary>
    ''' スタイル設定制御用モジュール
    ''' </summary>
    ''' <remarks></remarks>
    Private m_stylename As String
    ''' <summary>
    ''' Created anew in FormShow, and used here only for the application path and for turning the
    ''' opened path into a relative name for display.
    ''' </summary>
    Private m_cfile As taoFile
    ''' <summary>
    ''' Holds the path returned by StyleFileOpen, not the relative text shown in txtFileName, so
    ''' StyleName and the comment lookup use the full value.
    ''' </summary>
    Private m_file As String

    ''' <summary>
    ''' フォームの起動
    ''' </summary>
    ''' <returns>ダイアログの結果</returns>
    ''' <remarks></remarks>
    Public Function FormShow() As System.Windows.Forms.DialogResult
        ' Everything is reset on each show so that a reused form does not return or list values
        ' from an earlier run.
        m_cfile = New taoFile()
        m_stylename = ""
        m_file = ""
        cmbIniList.Items.Clear()
        txtFileName.Text = ""
        Return Me.ShowDialog()
    End Function
    ''' <summary>
    ''' 選択されたスタイル名
    ''' 正解に選択された場合はファイル名もセットで
    ''' 例　mystyle.ini#LabelNo20
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StyleName() As String
        Get
            Return m_stylename
        End Get
    End Property

    ''' <summary>
    ''' 適用
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' For example, m_file "C:\app\mystyle.ini" and the entry "LabelNo20" give
        ' "C:\app\mystyle.ini#LabelNo20".
        m_stylename = m_file & "#" & Me.cmbIniList.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' Clearing the value means a caller that reads StyleName after Cancel gets an empty
        ' string.
        m_stylename = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' ファイルを開く
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub butOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOpen.Click
        Dim AppPath As String = m_cfile.GetAppPath()

        m_file = taltelixcommon.StyleFileOpen(AppPath, False)

        Call StyleListSet(m_file)

        '表示
        txtFileName.Text = m_cfile.RelativeFileName(AppPath, m_file)

    End Sub
    ''' <summary>
    ''' スタイルリストボックスセット
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <remarks></remarks>
    Private Sub StyleListSet(ByVal FileName As String)

        Dim rstr As String
        Dim i As Integer
        Dim KeyName As String
        Dim cProf As taoIniProf

        ' If no existing file is returned, the method leaves the combo box exactly as it was.
        If System.IO.File.Exists(FileName) = False Then
            Exit Sub
        End If

        cProf = New taoIniProf(FileName)
        rstr = cProf("Styles", "Count")
        ' Val gives 0 for a missing or non-numeric Count, so the loop is skipped and the
        ' placeholder entry is shown; "3abc" becomes 3.
        i = CInt(Val(rstr))

        cmbIniList.Items.Clear()
        cmbIniList.Enabled = True
        Dim j As Integer
        ' With Count 3, keys Name0, Name1 and Name2 are read, and empty names are left out.
        For j = 0 To i - 1
            KeyName = cProf("Styles", "Name" + j.ToString)

            If KeyName <> "" Then
                cmbIniList.Items.Add(KeyName)
            End If
        Next

        If cmbIniList.Items.Count = 0 Then
            cmbIniList.Items.Add("登録スタイルリストはありません")
            ' Setting SelectedIndex raises SelectedIndexChanged, which reads a comment for index
            ' 0.
            cmbIniList.SelectedIndex = 0
            cmbIniList.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' スタイルを選択した場合の処理詳細を出す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbIniList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIniList.SelectedIndexChanged
        Dim cProf As taoIniProf
        Dim i As Integer

        ' The ini file is opened again on each selection change instead of being kept from
        ' StyleListSet.
        cProf = New taoIniProf(m_file)
        i = cmbIniList.SelectedIndex
        ' The comment key is built from the combo box index.
        txtComment.Text = cProf("Styles", "Comment" + i.ToString)


    End Sub

    Private Sub frmtaoStyle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the program's shared font size adjustment to this form when it loads.
        Call TalteLixMain.FontSizeChange(Me)
    End Sub

End Class
