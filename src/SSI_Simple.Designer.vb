<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class SSI_Simple
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents ButtonClose As System.Windows.Forms.Button
	Public WithEvents ButtonConfig As System.Windows.Forms.Button
	Public WithEvents EditSt2 As System.Windows.Forms.TextBox
	Public WithEvents EditMt2 As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents EditSt1 As System.Windows.Forms.TextBox
	Public WithEvents EditMt1 As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.ButtonClose = New System.Windows.Forms.Button
		Me.ButtonConfig = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.EditSt2 = New System.Windows.Forms.TextBox
		Me.EditMt2 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.EditSt1 = New System.Windows.Forms.TextBox
		Me.EditMt1 = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Timer1
		'
		Me.Timer1.Interval = 200
		'
		'ButtonClose
		'
		Me.ButtonClose.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonClose.Location = New System.Drawing.Point(160, 144)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonClose.Size = New System.Drawing.Size(73, 25)
		Me.ButtonClose.TabIndex = 13
		Me.ButtonClose.Text = "C&lose"
		Me.ButtonClose.UseVisualStyleBackColor = False
		'
		'ButtonConfig
		'
		Me.ButtonConfig.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonConfig.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonConfig.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonConfig.Location = New System.Drawing.Point(24, 144)
		Me.ButtonConfig.Name = "ButtonConfig"
		Me.ButtonConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonConfig.Size = New System.Drawing.Size(73, 25)
		Me.ButtonConfig.TabIndex = 12
		Me.ButtonConfig.Text = "&Config"
		Me.ButtonConfig.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(EditSt2)
		Me.Frame2.Controls.Add(EditMt2)
		Me.Frame2.Controls.Add(Label6)
		Me.Frame2.Controls.Add(Label5)
		Me.Frame2.Controls.Add(Label2)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(144, 8)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(129, 113)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		Me.Frame2.Text = " Encoder 2 "
		'
		'EditSt2
		'
		Me.EditSt2.AcceptsReturn = True
		Me.EditSt2.BackColor = System.Drawing.SystemColors.Window
		Me.EditSt2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.EditSt2.Enabled = False
		Me.EditSt2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.EditSt2.Location = New System.Drawing.Point(16, 72)
		Me.EditSt2.MaxLength = 0
		Me.EditSt2.Name = "EditSt2"
		Me.EditSt2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EditSt2.Size = New System.Drawing.Size(73, 19)
		Me.EditSt2.TabIndex = 7
		Me.EditSt2.Text = "Text4"
		'
		'EditMt2
		'
		Me.EditMt2.AcceptsReturn = True
		Me.EditMt2.BackColor = System.Drawing.SystemColors.Window
		Me.EditMt2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.EditMt2.Enabled = False
		Me.EditMt2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.EditMt2.Location = New System.Drawing.Point(16, 48)
		Me.EditMt2.MaxLength = 0
		Me.EditMt2.Name = "EditMt2"
		Me.EditMt2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EditMt2.Size = New System.Drawing.Size(73, 19)
		Me.EditMt2.TabIndex = 6
		Me.EditMt2.Text = "Text3"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(97, 75)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(24, 21)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "ST"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(99, 51)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(24, 19)
		Me.Label5.TabIndex = 10
		Me.Label5.Text = "MT"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(49, 17)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Value"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(EditSt1)
		Me.Frame1.Controls.Add(EditMt1)
		Me.Frame1.Controls.Add(Label4)
		Me.Frame1.Controls.Add(Label3)
		Me.Frame1.Controls.Add(Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(129, 113)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = " Encoder 1 "
		'
		'EditSt1
		'
		Me.EditSt1.AcceptsReturn = True
		Me.EditSt1.BackColor = System.Drawing.SystemColors.Window
		Me.EditSt1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.EditSt1.Enabled = False
		Me.EditSt1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.EditSt1.Location = New System.Drawing.Point(16, 72)
		Me.EditSt1.MaxLength = 0
		Me.EditSt1.Name = "EditSt1"
		Me.EditSt1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EditSt1.Size = New System.Drawing.Size(73, 19)
		Me.EditSt1.TabIndex = 5
		Me.EditSt1.Text = "Text2"
		'
		'EditMt1
		'
		Me.EditMt1.AcceptsReturn = True
		Me.EditMt1.BackColor = System.Drawing.SystemColors.Window
		Me.EditMt1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.EditMt1.Enabled = False
		Me.EditMt1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.EditMt1.Location = New System.Drawing.Point(16, 48)
		Me.EditMt1.MaxLength = 0
		Me.EditMt1.Name = "EditMt1"
		Me.EditMt1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EditMt1.Size = New System.Drawing.Size(73, 19)
		Me.EditMt1.TabIndex = 4
		Me.EditMt1.Text = "Text1"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(95, 75)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(25, 17)
		Me.Label4.TabIndex = 9
		Me.Label4.Text = "ST"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(94, 51)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(26, 17)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "MT"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(57, 17)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Value"
		'
		'SSI_Simple
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(284, 176)
		Me.Controls.Add(ButtonClose)
		Me.Controls.Add(ButtonConfig)
		Me.Controls.Add(Frame2)
		Me.Controls.Add(Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "SSI_Simple"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "SSI Simple Example"
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
