<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcarender
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmcarender))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdprint = New System.Windows.Forms.Button()
        Me.cmdexit = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbprinter = New System.Windows.Forms.ComboBox()
        Me.NumMonth1 = New System.Windows.Forms.NumericUpDown()
        Me.NumMonth2 = New System.Windows.Forms.NumericUpDown()
        Me.NumYear = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblwareki = New System.Windows.Forms.Label()
        Me.chkyear = New System.Windows.Forms.CheckBox()
        Me.cmbraw = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkrokuyou = New System.Windows.Forms.CheckBox()
        Me.chkorient = New System.Windows.Forms.CheckBox()
        Me.chkraw = New System.Windows.Forms.CheckBox()
        CType(Me.NumMonth1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumMonth2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "西暦年"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 54)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "月"
        '
        'cmdprint
        '
        Me.cmdprint.Location = New System.Drawing.Point(387, 13)
        Me.cmdprint.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdprint.Name = "cmdprint"
        Me.cmdprint.Size = New System.Drawing.Size(171, 31)
        Me.cmdprint.TabIndex = 4
        Me.cmdprint.Text = "印刷"
        Me.cmdprint.UseVisualStyleBackColor = True
        '
        'cmdexit
        '
        Me.cmdexit.Location = New System.Drawing.Point(387, 283)
        Me.cmdexit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdexit.Name = "cmdexit"
        Me.cmdexit.Size = New System.Drawing.Size(171, 31)
        Me.cmdexit.TabIndex = 5
        Me.cmdexit.Text = "閉じる"
        Me.cmdexit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(189, 54)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "～月"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(55, 128)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "プリンタ"
        '
        'cmbprinter
        '
        Me.cmbprinter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbprinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbprinter.FormattingEnabled = True
        Me.cmbprinter.Location = New System.Drawing.Point(57, 148)
        Me.cmbprinter.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbprinter.Name = "cmbprinter"
        Me.cmbprinter.Size = New System.Drawing.Size(499, 24)
        Me.cmbprinter.TabIndex = 9
        '
        'NumMonth1
        '
        Me.NumMonth1.Location = New System.Drawing.Point(104, 51)
        Me.NumMonth1.Margin = New System.Windows.Forms.Padding(4)
        Me.NumMonth1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumMonth1.Name = "NumMonth1"
        Me.NumMonth1.Size = New System.Drawing.Size(71, 23)
        Me.NumMonth1.TabIndex = 10
        Me.NumMonth1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumMonth1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumMonth2
        '
        Me.NumMonth2.Location = New System.Drawing.Point(236, 51)
        Me.NumMonth2.Margin = New System.Windows.Forms.Padding(4)
        Me.NumMonth2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumMonth2.Name = "NumMonth2"
        Me.NumMonth2.Size = New System.Drawing.Size(71, 23)
        Me.NumMonth2.TabIndex = 11
        Me.NumMonth2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumMonth2.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'NumYear
        '
        Me.NumYear.Location = New System.Drawing.Point(104, 18)
        Me.NumYear.Margin = New System.Windows.Forms.Padding(4)
        Me.NumYear.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.NumYear.Minimum = New Decimal(New Integer() {2007, 0, 0, 0})
        Me.NumYear.Name = "NumYear"
        Me.NumYear.Size = New System.Drawing.Size(79, 23)
        Me.NumYear.TabIndex = 12
        Me.NumYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumYear.Value = New Decimal(New Integer() {2007, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(79, 89)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(272, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "月が 0 のとき年カレンダーのみ作成"
        '
        'lblwareki
        '
        Me.lblwareki.AutoSize = True
        Me.lblwareki.ForeColor = System.Drawing.Color.Blue
        Me.lblwareki.Location = New System.Drawing.Point(190, 20)
        Me.lblwareki.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblwareki.Name = "lblwareki"
        Me.lblwareki.Size = New System.Drawing.Size(56, 16)
        Me.lblwareki.TabIndex = 14
        Me.lblwareki.Text = "Label6"
        '
        'chkyear
        '
        Me.chkyear.AutoSize = True
        Me.chkyear.Location = New System.Drawing.Point(387, 51)
        Me.chkyear.Name = "chkyear"
        Me.chkyear.Size = New System.Drawing.Size(155, 20)
        Me.chkyear.TabIndex = 15
        Me.chkyear.Text = "年カレンダーとも"
        Me.chkyear.UseVisualStyleBackColor = True
        '
        'cmbraw
        '
        Me.cmbraw.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbraw.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbraw.FormattingEnabled = True
        Me.cmbraw.Location = New System.Drawing.Point(58, 212)
        Me.cmbraw.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbraw.Name = "cmbraw"
        Me.cmbraw.Size = New System.Drawing.Size(498, 24)
        Me.cmbraw.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(55, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(392, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "祝日法データがない場合、令和以降の祝日によります"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(55, 188)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "祝日法データ(csv)"
        '
        'chkrokuyou
        '
        Me.chkrokuyou.AutoSize = True
        Me.chkrokuyou.Location = New System.Drawing.Point(387, 73)
        Me.chkrokuyou.Name = "chkrokuyou"
        Me.chkrokuyou.Size = New System.Drawing.Size(187, 20)
        Me.chkrokuyou.TabIndex = 20
        Me.chkrokuyou.Text = "六曜出力(1961年以降)"
        Me.chkrokuyou.UseVisualStyleBackColor = True
        '
        'chkorient
        '
        Me.chkorient.AutoSize = True
        Me.chkorient.Location = New System.Drawing.Point(387, 99)
        Me.chkorient.Name = "chkorient"
        Me.chkorient.Size = New System.Drawing.Size(163, 20)
        Me.chkorient.TabIndex = 21
        Me.chkorient.Text = "Portraite(縦向き)"
        Me.chkorient.UseVisualStyleBackColor = True
        '
        'chkraw
        '
        Me.chkraw.AutoSize = True
        Me.chkraw.Location = New System.Drawing.Point(58, 269)
        Me.chkraw.Name = "chkraw"
        Me.chkraw.Size = New System.Drawing.Size(251, 20)
        Me.chkraw.TabIndex = 22
        Me.chkraw.Text = "祝日法データがないものとする"
        Me.chkraw.UseVisualStyleBackColor = True
        '
        'frmcarender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 324)
        Me.Controls.Add(Me.chkraw)
        Me.Controls.Add(Me.chkorient)
        Me.Controls.Add(Me.chkrokuyou)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbraw)
        Me.Controls.Add(Me.chkyear)
        Me.Controls.Add(Me.lblwareki)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NumYear)
        Me.Controls.Add(Me.NumMonth2)
        Me.Controls.Add(Me.NumMonth1)
        Me.Controls.Add(Me.cmbprinter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdexit)
        Me.Controls.Add(Me.cmdprint)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(610, 550)
        Me.MinimumSize = New System.Drawing.Size(610, 350)
        Me.Name = "frmcarender"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "カレンダー"
        CType(Me.NumMonth1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumMonth2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdprint As Button
    Friend WithEvents cmdexit As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbprinter As ComboBox
    Friend WithEvents NumMonth1 As NumericUpDown
    Friend WithEvents NumMonth2 As NumericUpDown
    Friend WithEvents NumYear As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents lblwareki As Label
    Friend WithEvents chkyear As CheckBox
    Friend WithEvents cmbraw As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents chkrokuyou As CheckBox
    Friend WithEvents chkorient As CheckBox
    Friend WithEvents chkraw As CheckBox
End Class
