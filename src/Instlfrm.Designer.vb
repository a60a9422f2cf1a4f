<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Instlfrm
	Inherits System.Windows.Forms.Form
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
	Public WithEvents txtExecName As System.Windows.Forms.TextBox
	Public WithEvents txtFreeSpace As System.Windows.Forms.TextBox
	Public WithEvents cmbVersion As System.Windows.Forms.ComboBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents txtInstlDir As System.Windows.Forms.TextBox
	Public WithEvents lblSetup As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Instlfrm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtExecName = New System.Windows.Forms.TextBox()
        Me.txtFreeSpace = New System.Windows.Forms.TextBox()
        Me.cmbVersion = New System.Windows.Forms.ComboBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtInstlDir = New System.Windows.Forms.TextBox()
        Me.lblSetup = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'txtExecName
        '
        Me.txtExecName.AcceptsReturn = True
        Me.txtExecName.BackColor = System.Drawing.SystemColors.Window
        Me.txtExecName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExecName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExecName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExecName.Location = New System.Drawing.Point(150, 120)
        Me.txtExecName.MaxLength = 0
        Me.txtExecName.Name = "txtExecName"
        Me.txtExecName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExecName.Size = New System.Drawing.Size(233, 20)
        Me.txtExecName.TabIndex = 8
        '
        'txtFreeSpace
        '
        Me.txtFreeSpace.AcceptsReturn = True
        Me.txtFreeSpace.BackColor = System.Drawing.SystemColors.Window
        Me.txtFreeSpace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFreeSpace.Enabled = False
        Me.txtFreeSpace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFreeSpace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFreeSpace.Location = New System.Drawing.Point(152, 180)
        Me.txtFreeSpace.MaxLength = 0
        Me.txtFreeSpace.Name = "txtFreeSpace"
        Me.txtFreeSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFreeSpace.Size = New System.Drawing.Size(233, 20)
        Me.txtFreeSpace.TabIndex = 6
        Me.txtFreeSpace.Visible = False
        '
        'cmbVersion
        '
        Me.cmbVersion.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVersion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVersion.Items.AddRange(New Object() {"(not found)", "AutoCAD 13", "AutoCAD 14", "AutoCAD 15 (2000)", "AutoCAD 15(2000i)", "AutoCAD 15(2002)", "AutoCAD 16 (2004)", "AutoCAD 16.1 (2005)", "AutoCAD 16.2 (2006)", "AutoCAD 17 (2007)", "AutoCAD 17.1 (2008)", "AutoCAD 17.2 (2009)", "AutoCAD 18 (2010)", "AutoCAD 18.1 (2011)"})
        Me.cmbVersion.Location = New System.Drawing.Point(150, 88)
        Me.cmbVersion.Name = "cmbVersion"
        Me.cmbVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbVersion.Size = New System.Drawing.Size(233, 22)
        Me.cmbVersion.TabIndex = 5
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(104, 207)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(77, 34)
        Me.Command1.TabIndex = 4
        Me.Command1.Text = "Begin"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(216, 208)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(77, 34)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtInstlDir
        '
        Me.txtInstlDir.AcceptsReturn = True
        Me.txtInstlDir.BackColor = System.Drawing.SystemColors.Window
        Me.txtInstlDir.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInstlDir.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstlDir.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInstlDir.Location = New System.Drawing.Point(150, 150)
        Me.txtInstlDir.MaxLength = 0
        Me.txtInstlDir.Name = "txtInstlDir"
        Me.txtInstlDir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInstlDir.Size = New System.Drawing.Size(233, 20)
        Me.txtInstlDir.TabIndex = 2
        '
        'lblSetup
        '
        Me.lblSetup.BackColor = System.Drawing.Color.Transparent
        Me.lblSetup.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSetup.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetup.ForeColor = System.Drawing.Color.Blue
        Me.lblSetup.Location = New System.Drawing.Point(10, 10)
        Me.lblSetup.Name = "lblSetup"
        Me.lblSetup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSetup.Size = New System.Drawing.Size(365, 71)
        Me.lblSetup.TabIndex = 10
        Me.lblSetup.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(136, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "AutoCAD executable name:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 185)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(131, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Current free space on C:\"
        Me.Label2.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(136, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Installation Directory:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current version of AutoCAD:"
        '
        'Instlfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(394, 252)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtExecName)
        Me.Controls.Add(Me.txtFreeSpace)
        Me.Controls.Add(Me.cmbVersion)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtInstlDir)
        Me.Controls.Add(Me.lblSetup)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Instlfrm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AutoCase Installation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
