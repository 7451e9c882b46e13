' Provides a modal dialog for listing, adding, editing and deleting custom paper sizes held by a
' TalteLix object. FormShow loads the owner's m_custompaper array into m_paper with the "(custom)"
' marker stripped from each name. CustomPaperSet mirrors m_paper into the combo box, and the
' combo's selection fills the name and size boxes and sets m_index. The add, edit and delete
' handlers change m_paper and m_count together and then rebuild the combo. Sizes are shown in
' millimetres but stored in hundredths of an inch, and OK restores the marker and hands the array
' back through SaveData.
Imports System.Drawing.Printing

Public Class custompaper
	Dim m_TalteLix As TalteLix
	''' <summary>
	''' Number of entries in use in m_paper; when it is 0, the combo holds only a placeholder
	''' string.
	''' </summary>
	Dim m_count As Integer
	''' <summary>
	''' カスタム用紙をすべて
	''' </summary>
	Dim m_paper() As System.Drawing.Printing.PaperSize
	''' <summary>
	''' Combo index of the paper shown in the text boxes; edit and delete act on this entry and
	''' ignore values outside 0 to m_count - 1.
	''' </summary>
	Dim m_index As Integer

	''' <summary>
	''' フォームを表す
	''' </summary>
	Friend Sub FormShow(ByVal TalteLix As TalteLix)
		Dim wk_papper As PaperSize
		Dim idx As Integer
		Dim wk_name As String


		m_TalteLix = TalteLix

		wk_papper = g_paper
		If wk_papper.PaperName.IndexOf("(custom)") >= 0 Then
			m_count = 1
			ReDim m_paper(0)
			m_paper(0) = wk_papper
		End If

		' The owner's array length replaces the count set above, so whenever the owner has papers,
		' the combo lists those.
		m_count = m_TalteLix.m_custompaper.Length
		If m_count > 0 Then
			' This shares the caller's array, so stripping "(custom)" renames the caller's
			' PaperSize objects as well, until the dialog closes.
			m_paper = m_TalteLix.m_custompaper
			For idx = 0 To m_count - 1
				wk_name = m_paper(idx).PaperName
				wk_name = Replace(wk_name, "(custom)", "")
				m_paper(idx).PaperName = wk_name
			Next
		End If

		Call CustomPaperSet()
		butOK.Enabled = m_count > 0
		Me.ShowDialog()
		' Closing without OK leaves SaveData unrun, so the caller's papers get their marker back here.
		For Each wk_papper In m_TalteLix.m_custompaper
			If wk_papper.PaperName.IndexOf("(custom)") < 0 Then wk_papper.PaperName = "(custom)" + wk_papper.PaperName
		Next

	End Sub
	Private Sub CustomPaperSet()
		With cmbCustomPaper
			.Items.Clear()

			' Setting SelectedIndex fires the selection handler, which returns at once because
			' m_count is 0, so the placeholder string is never read as a PaperSize.
			If m_count = 0 Then
				.Items.Add("登録されていません")
				.SelectedIndex = 0
				.Enabled = False
			Else
				.DisplayMember = "PaperName"
				.Items.AddRange(m_paper)

				.Enabled = True
				' Selecting the last item fires the selection handler, which refills the text
				' boxes and m_index.
				m_count = .Items.Count
				.SelectedIndex = m_count - 1
			End If
		End With
		butOK.Enabled = m_count > 0
	End Sub

	Private Sub cmbCustomPaper_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomPaper.SelectedIndexChanged
		Dim wk_papper As PaperSize
		Dim wk_w As Integer
		Dim wk_h As Integer

		If m_count = 0 Then
			Exit Sub
		End If

		wk_papper = cmbCustomPaper.SelectedItem
		txtName.Text = wk_papper.PaperName
		' PaperSize sizes are in hundredths of an inch, and multiplying by 0.254 gives
		' millimetres; for example, 827 becomes 210.058 and is stored as 210.
		wk_w = wk_papper.Width * 0.254F
		wk_h = wk_papper.Height * 0.254F

		txtWidth.Text = wk_w
		txtHeight.Text = wk_h

		m_index = cmbCustomPaper.SelectedIndex
	End Sub

	Private Sub txtHeight_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWidth.KeyPress, txtHeight.KeyPress
		TextBoxKeyPress(e)
	End Sub

	Private Sub butEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEdit.Click
		Dim wk_w As Integer
		Dim wk_h As Integer


		If m_index < 0 Or m_index >= m_count Then
			Exit Sub
		End If

		' Val yields 0 for non-numeric text, which the next check rejects.
		wk_w = Val(txtWidth.Text)
		wk_h = Val(txtHeight.Text)

		If wk_w <= 0 OrElse wk_h <= 0 Then
			MsgBox("巾・高さが不正")
			Exit Sub
		End If

		' Converts back to hundredths of an inch: 210 / 0.254 is 826.77, stored as 827, so a round
		' trip can shift a size by one hundredth.
		wk_w = wk_w / 0.254F
		wk_h = wk_h / 0.254F

		' Unlike adding, editing skips paperCheck's duplicate name and size checks.
		m_paper(m_index).PaperName = txtName.Text
		m_paper(m_index).Width = wk_w
		m_paper(m_index).Height = wk_h
	End Sub

	Private Sub butDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDel.Click
		Dim idx As Integer

		If m_index < 0 Or m_index >= m_count Then
			Exit Sub
		End If

		' Shifts each later entry down one slot over the deleted one; removing the only entry
		' leaves an empty array, and CustomPaperSet then shows the placeholder.
		For idx = m_index + 1 To m_count - 1
			m_paper(idx - 1) = m_paper(idx)
		Next

		m_count -= 1
		ReDim Preserve m_paper(m_count - 1)
		Call CustomPaperSet()
	End Sub

	Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
		Dim chk_paper As PaperSize

		chk_paper = paperCheck()
		If chk_paper Is Nothing Then
			Exit Sub
		End If

		' Grows the array by one and puts the new paper after the m_count entries already in use.
		ReDim Preserve m_paper(m_count)
		m_paper(m_count) = chk_paper
		m_count += 1

		Call CustomPaperSet()
		cmbCustomPaper.SelectedIndex = cmbCustomPaper.Items.Count - 1

	End Sub

	Private Function paperCheck() As PaperSize
		Dim wk_w As Integer
		Dim wk_h As Integer

		Dim wk_name As String
		Dim wk_msg As String

		Dim idx As Integer
		Dim wk_paper As PaperSize
		Dim wk_index As Integer

		wk_w = Val(txtWidth.Text) / 0.254F
		wk_h = Val(txtHeight.Text) / 0.254F

		wk_name = txtName.Text

		If wk_name = "" Then
			MsgBox("用紙名を付けてください")
			Return Nothing
		End If

		wk_w = wk_w
		wk_h = wk_h
		If wk_w <= 0 OrElse wk_h <= 0 Then
			MsgBox("用紙サイズをチェックください")
			Return Nothing
		End If

		wk_paper = New System.Drawing.Printing.PaperSize(wk_name, wk_w, wk_h)

		wk_index = -1
		' FindStringExact searches from the start of the list, ignoring case, against the
		' displayed names, which carry no marker.
		wk_index = cmbCustomPaper.FindStringExact(wk_name, wk_index)
		If wk_index <> -1 Then
			MsgBox(wk_name & " は、すでに登録されています ")
			Return Nothing
		End If

		' Sizes are compared in hundredths of an inch, so millimetre entries that convert to the
		' same values count as the same size.
		For idx = 0 To m_count - 1
			If wk_paper.Width = m_paper(idx).Width Then
				If wk_paper.Height = m_paper(idx).Height Then
					wk_msg = m_paper(idx).PaperName
					wk_msg = wk_msg.Replace("(custom)", "")
					MsgBox(wk_name & " は " & wk_msg & " と同じサイズが設定されてます")
					Return Nothing
				End If
			End If
		Next

		Return wk_paper
	End Function
	''' <summary>
	''' 追加などの処理を保存
	''' </summary>
	Private Sub SaveData()
		Dim idx As Integer

		' CustomPaperSet also disables OK while the list is empty, so an empty list is never
		' handed to the owner.
		If m_count = 0 Then
			Exit Sub
		End If

		For idx = 0 To m_count - 1
			' Restores the marker that FormShow stripped before the array goes to the owner.
			If Not m_paper(idx).PaperName.IndexOf("(custom)") >= 0 Then
				m_paper(idx).PaperName = "(custom)" + m_paper(idx).PaperName
			End If
		Next

		m_TalteLix.CustomPaper = m_paper
	End Sub
	''' <summary>
	''' カスタム用紙を返す
	''' </summary>
	Public ReadOnly Property CustomPaper() As System.Drawing.Printing.PaperSize
		Get
			Dim wk_paper As PaperSize

			If cmbCustomPaper.SelectedIndex < 0 Then
				Return Nothing
			End If

			wk_paper = cmbCustomPaper.SelectedItem
			' This marks the selected PaperSize object itself, so the change is also seen through
			' m_paper.
			If Not wk_paper.PaperName.IndexOf("(custom)") >= 0 Then
				wk_paper.PaperName = "(custom)" + wk_paper.PaperName
			End If

			Return wk_paper

		End Get
	End Property


	Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
		Call SaveData()
		' Setting DialogResult lets the caller of ShowDialog tell OK from Cancel, which sets No.
		DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
		DialogResult = System.Windows.Forms.DialogResult.No
		Me.Close()
	End Sub

	Private Sub custompaper_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		TalteLixMain.FontSizeChange(Me)
	End Sub

End Class
