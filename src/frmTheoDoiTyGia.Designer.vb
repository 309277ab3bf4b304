Option Strict Off
Option Explicit On 
Partial Friend Class frmTheoDoiTyGia
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblNgayThang = New System.Windows.Forms.Label
		Me.txtNgayThang = New System.Windows.Forms.TextBox
		Me.lblCurrency1 = New System.Windows.Forms.Label
		Me.cboCurrency1 = New System.Windows.Forms.ComboBox
		Me.lblCurrency2 = New System.Windows.Forms.Label
		Me.cboCurrency2 = New System.Windows.Forms.ComboBox
		Me.lblGiaTri = New System.Windows.Forms.Label
		Me.txtGiaTri = New System.Windows.Forms.TextBox
		Me.lblNguonGoc = New System.Windows.Forms.Label
		Me.txtNguonGoc = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(219, 106)
		Me.cmdCancel.name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(131, 106)
		Me.cmdOk.name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 4
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(306, 106)
		Me.cmdNone.name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 7
		Me.cmdNone.Text = "&Dừng"
		'
		'cmdPrint
		'
		Me.cmdPrint.Enabled = False
		Me.cmdPrint.Location = New System.Drawing.Point(50, 158)
		Me.cmdPrint.name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 8
		Me.cmdPrint.Text = "&In"
		Me.cmdPrint.Visible = False
		'
		'lblNgayThang
		'
		Me.lblNgayThang.AutoSize = True
		Me.lblNgayThang.Location = New System.Drawing.Point(13, 6)
		Me.lblNgayThang.name = "lblNgayThang"
		Me.lblNgayThang.Size = New System.Drawing.Size(76, 19)
		Me.lblNgayThang.TabIndex = 2
		Me.lblNgayThang.Text = "NgayThang"
		'
		'txtNgayThang
		'
		Me.txtNgayThang.Location = New System.Drawing.Point(96, 6)
		Me.txtNgayThang.MaxLength = 15
		Me.txtNgayThang.name = "txtNgayThang"
		Me.txtNgayThang.Size = New System.Drawing.Size(106, 23)
		Me.txtNgayThang.TabIndex = 1
		Me.txtNgayThang.Text = "txtNgayThang"
		'
		'lblCurrency1
		'
		Me.lblCurrency1.AutoSize = True
		Me.lblCurrency1.Location = New System.Drawing.Point(212, 10)
		Me.lblCurrency1.name = "lblCurrency1"
		Me.lblCurrency1.Size = New System.Drawing.Size(68, 19)
		Me.lblCurrency1.TabIndex = 3
		Me.lblCurrency1.Text = "Currency1"
		'
		'cboCurrency1
		'
		Me.cboCurrency1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCurrency1.Location = New System.Drawing.Point(288, 8)
		Me.cboCurrency1.name = "cboCurrency1"
		Me.cboCurrency1.Size = New System.Drawing.Size(98, 24)
		Me.cboCurrency1.TabIndex = 2
		'
		'lblCurrency2
		'
		Me.lblCurrency2.AutoSize = True
		Me.lblCurrency2.Location = New System.Drawing.Point(13, 40)
		Me.lblCurrency2.name = "lblCurrency2"
		Me.lblCurrency2.Size = New System.Drawing.Size(68, 19)
		Me.lblCurrency2.TabIndex = 4
		Me.lblCurrency2.Text = "Currency2"
		'
		'cboCurrency2
		'
		Me.cboCurrency2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCurrency2.Location = New System.Drawing.Point(96, 36)
		Me.cboCurrency2.name = "cboCurrency2"
		Me.cboCurrency2.Size = New System.Drawing.Size(106, 24)
		Me.cboCurrency2.TabIndex = 3
		'
		'lblGiaTri
		'
		Me.lblGiaTri.AutoSize = True
		Me.lblGiaTri.Location = New System.Drawing.Point(212, 38)
		Me.lblGiaTri.name = "lblGiaTri"
		Me.lblGiaTri.Size = New System.Drawing.Size(42, 19)
		Me.lblGiaTri.TabIndex = 5
		Me.lblGiaTri.Text = "GiaTri"
		'
		'txtGiaTri
		'
		Me.txtGiaTri.Location = New System.Drawing.Point(288, 40)
		Me.txtGiaTri.MaxLength = 30
		Me.txtGiaTri.name = "txtGiaTri"
		Me.txtGiaTri.Size = New System.Drawing.Size(98, 23)
		Me.txtGiaTri.TabIndex = 4
		Me.txtGiaTri.Text = "txtGiaTri"
		Me.txtGiaTri.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblNguonGoc
		'
		Me.lblNguonGoc.AutoSize = True
		Me.lblNguonGoc.Location = New System.Drawing.Point(13, 66)
		Me.lblNguonGoc.name = "lblNguonGoc"
		Me.lblNguonGoc.Size = New System.Drawing.Size(71, 19)
		Me.lblNguonGoc.TabIndex = 6
		Me.lblNguonGoc.Text = "NguonGoc"
		'
		'txtNguonGoc
		'
		Me.txtNguonGoc.Location = New System.Drawing.Point(96, 68)
		Me.txtNguonGoc.MaxLength = 50
		Me.txtNguonGoc.name = "txtNguonGoc"
		Me.txtNguonGoc.Size = New System.Drawing.Size(290, 23)
		Me.txtNguonGoc.TabIndex = 5
		Me.txtNguonGoc.Text = "txtNguonGoc"
		'
		'frmTheoDoiTyGia
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(392, 141)
		Me.Controls.Add(Me.txtNgayThang)
		Me.Controls.Add(Me.lblNgayThang)
		Me.Controls.Add(Me.cboCurrency1)
		Me.Controls.Add(Me.lblCurrency1)
		Me.Controls.Add(Me.cboCurrency2)
		Me.Controls.Add(Me.lblCurrency2)
		Me.Controls.Add(Me.txtGiaTri)
		Me.Controls.Add(Me.lblGiaTri)
		Me.Controls.Add(Me.txtNguonGoc)
		Me.Controls.Add(Me.lblNguonGoc)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.name = "frmTheoDoiTyGia"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmTheoDoiTyGia"
		Me.ResumeLayout(False)

	End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrency1 As System.Windows.Forms.Label
    Public WithEvents cboCurrency1 As System.Windows.Forms.ComboBox
	Friend WithEvents lblCurrency2 As System.Windows.Forms.Label
    Public WithEvents cboCurrency2 As System.Windows.Forms.ComboBox
	Friend WithEvents lblGiaTri As System.Windows.Forms.Label
    Public WithEvents txtGiaTri As System.Windows.Forms.TextBox
    Friend WithEvents lblNguonGoc As System.Windows.Forms.Label
    Public WithEvents txtNguonGoc As System.Windows.Forms.TextBox
End Class
