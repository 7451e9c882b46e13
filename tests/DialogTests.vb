Imports System.IO
Imports TALTELIX

''' <summary>
''' The dialogs and their support classes: profile files, style files, file names, the style
''' editor, custom paper, block data, the style picker's result.
''' </summary>
Public Class DialogTests
    ''' <summary>
    ''' The "N" format gives 32 hex digits with no hyphens, so each call yields a new name in the
    ''' temp folder.
    ''' </summary>
    Private Function TempFile(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
    End Function

    <Fact>
    Public Sub IniProfWritesReadsListsAndDeletes()
        Dim file As String = TempFile(".blk")
        Dim ini As New taoIniProf
        ' After these writes, B2 gets its count line appended inside the existing section, so
        ' section order stays TALTELIX, B2, B1.
        ini.WriteIniString("TALTELIX", "FILETAG", "BLOCKDATA", file)
        ini.WriteIniString("B2", "0", "line" & ChrW(1) & "漢字" & Chr(4) & Chr(5), file)
        ini.WriteIniString("B1", "count", "2", file)
        ini.WriteIniString("B2", "count", "1", file)
        Assert.Equal({"TALTELIX", "B2", "B1"}, ini.GetIniSectionNames(file))
        Dim prof As New taoIniProf(file)
        ' The indexer finds lower-case "b2", because names compare without case. The control
        ' characters come back unchanged because the value is everything after the first "=".
        Assert.Equal("line" & ChrW(1) & "漢字" & Chr(4) & Chr(5), prof("b2", "0"))
        Assert.Equal(1, ini.GetIniInteger("B2", "count", 0, file))
        ' A missing key gives the default 7, and a missing section B3 gives the default "x".
        Assert.Equal(7, ini.GetIniInteger("B2", "none", 7, file))
        Assert.Equal("x", ini.GetIniString("B3", "count", "x", file))
        Assert.True(ini.FileCheck("TALTELIX", "FILETAG", "BLOCKDATA", file))
        ' Deleting key 0 removes only that line, and the count key of B2 survives.
        ' IniSectionKeyDel then removes the header and every line up to the next section.
        ini.IniKeyDel("B2", "0", file)
        Assert.Equal("", prof("B2", "0"))
        Assert.Equal(1, ini.GetIniInteger("B2", "count", 0, file))
        ini.IniSectionKeyDel("B2", file)
        Assert.False(ini.IsSection("B2", file))
        Assert.Equal({"TALTELIX", "B1"}, ini.GetIniSectionNames(file))
        Dim other As String = TempFile(".ini")
        ini.WriteIniString("Styles", "Count", "0", other)
        ' A file without the tag section fails FileCheck, and a file that does not exist lists no
        ' sections.
        Assert.False(ini.FileCheck("TALTELIX", "FILETAG", "BLOCKDATA", other))
        Assert.Empty(ini.GetIniSectionNames(TempFile(".ini")))
    End Sub

    <Fact>
    Public Sub IniProfWritesNothingWithoutAFileName()
        Dim ini As New taoIniProf
        ' With "" as the file, the write does nothing, and the read falls back to the default
        ' because ReadLines yields an empty list.
        ini.WriteIniString("B1", "count", "1", "")
        Assert.Equal("x", ini.GetIniString("B1", "count", "x", ""))
    End Sub

    <Fact>
    Public Sub StyleSavedComesBackInReadOrderAndIsApplied()
        Dim file As String = TempFile(".ini")
        Dim sdata() As String = TalteLixTests.StyleArray("1")
        ' Asserts show 1 for a new style name and 0 when an existing name is saved again. The
        ' later save replaces the comment in slot 0, so Count stays at two styles.
        Assert.Equal(1, StyleFileSave(file, "Label", "ラベル", sdata))
        Assert.Equal(0, StyleFileSave(file, "Label", "ラベル2", sdata))
        Assert.Equal(1, StyleFileSave(file, "Other", "", sdata))
        Dim ini As New taoIniProf(file)
        Assert.Equal("2", ini("Styles", "Count"))
        Assert.Equal("ラベル2", ini("Styles", "Comment0"))
        Dim rdata() As String = StyleFileRead("Label", file)
        ' A style reads back as 34 strings, and an unknown name returns Nothing.
        Assert.Equal(34, rdata.Length)
        Assert.Equal({"PDF", "A4", "1", "10", "20", "30", "40", "IPAGothic", "12", "1"}, rdata.Take(10))
        Assert.Equal({"1.5", "3", "12", "2", "0.3", "PDF", "HEADER"}, rdata.Skip(16).Take(7))
        Assert.Null(StyleFileRead("None", file))

        Dim tl As New TALTELIX.TalteLix
        ' StyleRead takes "file#name" and returns 1 when it applies the style. The bottom margin
        ' 40 matches index 6 of the read data, and HEADER matches index 22. An unknown name
        ' returns 0.
        Assert.Equal(1, tl.tao_StyleRead(file & "#Label"))
        Assert.Equal(TALTELIX.TalteLix.taoPaperOrient.eLandscape, tl.tao_PaperOrient)
        Assert.Equal(40, tl.tao_MarginBottom)
        Assert.Equal("HEADER", tl.tao_HeaderText)
        Assert.Equal(0, tl.tao_StyleRead(file & "#None"))
    End Sub

    <Fact>
    Public Sub RelativeAndAbsolutePathsInvertEachOther()
        Dim f As New taoFile
        ' The base folder gets a trailing separator, so "b" is treated as a folder. That yields
        ' ..\c\style.ini, and combining it back with GetFullPath resolves ".." to the original
        ' path.
        Dim baseDir As String = Path.Combine(Path.GetTempPath(), "a", "b")
        Dim full As String = Path.Combine(Path.GetTempPath(), "a", "c", "style.ini")
        Dim rel As String = f.RelativeFileName(baseDir, full)
        Assert.Equal(Path.Combine("..", "c", "style.ini"), rel)
        Assert.Equal(full, f.Relative2AbsolutePath(baseDir, rel))
        Assert.Equal("", f.RelativeFileName(baseDir, ""))
        Assert.Equal(".blk", f.GetFileExtension("x.blk"))
    End Sub

    <Fact>
    Public Sub StyleEditorHandsItsValuesToTalteLixOnlyOnOk()
        Dim tl As New TALTELIX.TalteLix
        Dim tabs As Integer
        ' This run cancels, so tao_StyleEdit(0) returns 0. The left margin stays at 15 even though
        ' the box was set to 25, and with argument 0 the editor shows five tabs.
        WhenShown(Of taoStyleIni)(Sub(frm)
                                      tabs = frm.TabControl1.TabPages.Count
                                      frm.txtMarginL.Text = "25"
                                      frm.cmdCancel.PerformClick()
                                  End Sub)
        Assert.Equal(0, tl.tao_StyleEdit(0))
        Assert.Equal(5, tabs)
        Assert.Equal(15, tl.tao_MarginLeft)

        ' This run confirms with no argument, so six tabs are shown. The margin, landscape
        ' orientation and header are handed over, while the printer and paper stay PDF and A4.
        WhenShown(Of taoStyleIni)(Sub(frm)
                                      tabs = frm.TabControl1.TabPages.Count
                                      frm.txtMarginL.Text = "25"
                                      frm.RadioButYoko.Checked = True
                                      frm.txtHeaderText.Text = "見出し"
                                      frm.cmdExit.PerformClick()
                                  End Sub)
        Assert.Equal(1, tl.tao_StyleEdit())
        Assert.Equal(6, tabs)
        Assert.Equal(25, tl.tao_MarginLeft)
        Assert.Equal(TALTELIX.TalteLix.taoPaperOrient.eLandscape, tl.tao_PaperOrient)
        Assert.Equal("見出し", tl.tao_HeaderText)
        Assert.Equal("PDF", tl.tao_PrinterName)
        Assert.Equal("A4", tl.tao_PaperName)
    End Sub

    <Fact>
    Public Sub CustomPaperAddTurnsMillimetresIntoHundredthsOfAnInch()
        Dim tl As New TALTELIX.TalteLix
        Dim frm As New custompaper
        WhenShown(Of custompaper)(Sub(f)
                                      f.txtName.Text = "Label"
                                      f.txtWidth.Text = "100"
                                      f.txtHeight.Text = "50"
                                      f.butAdd.PerformClick()
                                      f.butOK.PerformClick()
                                  End Sub)
        frm.FormShow(tl)
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Dim paper As PaperSize = Assert.Single(tl.CustomPaper)
        Assert.Equal("(custom)Label", paper.PaperName)
        Assert.Equal(394, paper.Width)
        Assert.Equal(197, paper.Height)
    End Sub

    <Fact>
    Public Sub CustomPaperCancelledLeavesTheCallersPapersAsTheyWere()
        ' Cancelling must keep the caller's existing list, so the card paper is still first.
        Dim tl As New TALTELIX.TalteLix With {.CustomPaper = {New PaperSize("(custom)Card", 413, 583)}}
        WhenShown(Of custompaper)(Sub(f) f.butCancel.PerformClick())
        Dim frm As New custompaper
        frm.FormShow(tl)
        Assert.Equal("(custom)Card", tl.CustomPaper(0).PaperName)
    End Sub

    <Fact>
    Public Sub StyleDeletedFromTheOpenedFileBesideTheLibrary()
        Dim name As String = Guid.NewGuid().ToString("N") & ".ini"
        Dim tl As New TALTELIX.TalteLix
        ' The style file is placed in the library folder, and the current directory is moved to
        ' temp. The bare file name typed into the editor can then only resolve against the library
        ' folder.
        Dim file As String = Path.Combine(tl.tao_DllPath, name)
        StyleFileSave(file, "S1", "", TalteLixTests.StyleArray("0"))
        StyleFileSave(file, "S2", "", TalteLixTests.StyleArray("0"))
        Dim cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            WhenShown(Of taoStyleIni)(Sub(frm)
                                          frm.txtStyleFileName.Text = name
                                          frm.cmbIniList.Items.AddRange({"S1", "S2"})
                                          frm.cmbIniList.SelectedIndex = 0
                                          frm.butStyleDel.PerformClick()
                                          frm.cmdCancel.PerformClick()
                                      End Sub)
            tl.tao_StyleEdit()
        Finally
            ' The current directory is restored in Finally because it is process-wide and other
            ' tests depend on it.
            Environment.CurrentDirectory = cwd
        End Try
        Dim ini As New taoIniProf(file)
        ' Deleting S1 shrinks Count to 1 and moves S2 down into slot 0.
        Assert.Equal("1", ini("Styles", "Count"))
        Assert.Equal("S2", ini("Styles", "Name0"))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub StylePickerShownAgainForgetsTheLastPick()
        Using frm As New frmtaoStyle
            ' The first OK after picking S1 gives "#S1". Reopening the same form and pressing OK
            ' with nothing picked gives "#", not the old pick.
            WhenShown(Of frmtaoStyle)(Sub(f)
                                          f.cmbIniList.Items.Add("S1")
                                          f.cmbIniList.SelectedIndex = 0
                                          f.butOK.PerformClick()
                                      End Sub)
            frm.FormShow()
            Assert.Equal("#S1", frm.StyleName)
            WhenShown(Of frmtaoStyle)(Sub(f) f.butOK.PerformClick())
            frm.FormShow()
            Assert.Equal("#", frm.StyleName)
        End Using
    End Sub

    <Fact>
    Public Sub BlockListPlaceholderIsNoBlockAndValuesOutOfRangeAreErrors()
        Dim frm As New taoBlockData
        Dim okEnabled As Boolean = True
        ' Saving with the placeholder option leaves OK disabled and BlockName empty.
        WhenShown(Of taoBlockData)(Sub(f)
                                       f.RadioButton1.Checked = True
                                       f.butProgSave.PerformClick()
                                       okEnabled = f.butOK.Enabled
                                       f.butCancel.PerformClick()
                                   End Sub)
        frm.FormShow(New TALTELIX.TalteLix)
        Assert.False(okEnabled)
        Assert.Equal("", frm.BlockName)
        ' ValueCheck returns False for 0.5 against the bounds 1.0 and 10.0.
        Assert.False(New Clstaoerror().ValueCheck(0.5F, 1.0F, 10.0F, -1.0F, "幅"))
    End Sub

    <Fact>
    Public Sub BlockDataShowsAFileBlockAndHandsItBack()
        Dim file As String = TempFile(".blk")
        Dim ini As New taoIniProf
        ini.WriteIniString("TALTELIX", "FILETAG", "BLOCKDATA", file)
        ' Block fields are separated by Chr(5), and the dialog shows them joined by commas. The
        ' block's position and width come from the second and fourth fields, 10 and 30.
        ini.WriteIniString("B1", "0", "rect" & Chr(5) & "10" & Chr(5) & "10" & Chr(5) & "30" & Chr(5) & "20", file)
        ini.WriteIniString("B1", "count", "1", file)
        Dim tl As New TALTELIX.TalteLix
        Dim frm As New taoBlockData
        Dim text As String = ""
        Dim drawn As Boolean
        WhenShown(Of taoBlockData)(Sub(f)
                                       f.txtFileName.Text = file
                                       f.RadioButton2.Checked = True
                                       f.cmbFileBlock.Items.Add("B1")
                                       f.cmbFileBlock.SelectedIndex = f.cmbFileBlock.Items.Count - 1
                                       text = f.txtBlockData.Text
                                       drawn = f.PictureBox1.Image IsNot Nothing
                                       f.butProgSave.PerformClick()
                                       f.butOK.PerformClick()
                                   End Sub)
        frm.FormShow(tl)
        Assert.Equal("rect,10,10,30,20", text)
        Assert.True(drawn)
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        ' The chosen block is named as file plus "#B1". The size checks use precision 0, so they
        ' compare rounded whole numbers.
        Assert.Equal(file & "#B1", frm.BlockName)
        Assert.Equal(10, frm.BlockSize.X, 0)
        Assert.Equal(30, frm.BlockSize.Width, 0)
    End Sub
End Class
