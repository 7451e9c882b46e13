<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmError
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblFatal = New System.Windows.Forms.Label()
        Me.txtFatal = New System.Windows.Forms.TextBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.txtError = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFatal
        '
        Me.lblFatal.AutoSize = True
        Me.lblFatal.ForeColor = System.Drawing.Color.Red
        Me.lblFatal.Location = New System.Drawing.Point(12, 9)
        Me.lblFatal.Name = "lblFatal"
        Me.lblFatal.Text = "致命的なエラー"
        '
        'txtFatal
        '
        Me.txtFatal.ForeColor = System.Drawing.Color.Red
        Me.txtFatal.Location = New System.Drawing.Point(12, 27)
        Me.txtFatal.Multiline = True
        Me.txtFatal.Name = "txtFatal"
        Me.txtFatal.ReadOnly = True
        Me.txtFatal.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFatal.Size = New System.Drawing.Size(420, 80)
        Me.txtFatal.TabIndex = 1
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.Location = New System.Drawing.Point(12, 114)
        Me.lblError.Name = "lblError"
        Me.lblError.Text = "エラー"
        '
        'txtError
        '
        Me.txtError.Location = New System.Drawing.Point(12, 132)
        Me.txtError.Multiline = True
        Me.txtError.Name = "txtError"
        Me.txtError.ReadOnly = True
        Me.txtError.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtError.Size = New System.Drawing.Size(420, 80)
        Me.txtError.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(342, 222)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'frmError
        '
        Me.AcceptButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(444, 259)
        Me.Controls.Add(Me.lblFatal)
        Me.Controls.Add(Me.txtFatal)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.txtError)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TALTELIX エラー"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFatal As System.Windows.Forms.Label
    Friend WithEvents txtFatal As System.Windows.Forms.TextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents txtError As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
