<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FanSystem2
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.lblSheetID = New System.Windows.Forms.Label
		Me.lblSubmitLevel = New System.Windows.Forms.Label
		Me.lblProjSponsor = New System.Windows.Forms.Label
		Me.lblProjName = New System.Windows.Forms.Label
		Me.lblFormTitle = New System.Windows.Forms.Label
		Me.fraHeader = New System.Windows.Forms.GroupBox
		Me.lblEquipDescp = New System.Windows.Forms.Label
		Me.lblFanHeader = New System.Windows.Forms.Label
		Me.lblMotorHeader = New System.Windows.Forms.Label
		Me.lblFlow = New System.Windows.Forms.Label
		Me.txtFlow = New System.Windows.Forms.TextBox
		Me.lblTotalStaticPressure = New System.Windows.Forms.Label
		Me.txtTotalStaticPressure = New System.Windows.Forms.TextBox
		Me.lblEfficiency = New System.Windows.Forms.Label
		Me.txtEfficiency = New System.Windows.Forms.TextBox
		Me.lblFanSpeed = New System.Windows.Forms.Label
		Me.txtFanSpeed = New System.Windows.Forms.TextBox
		Me.lblFanType = New System.Windows.Forms.Label
		Me.cboFanType = New System.Windows.Forms.ComboBox
		Me.lblControlType = New System.Windows.Forms.Label
		Me.cboControlType = New System.Windows.Forms.ComboBox
		Me.lblDriveType = New System.Windows.Forms.Label
		Me.cboDriveType = New System.Windows.Forms.ComboBox
		Me.lblMotorSize = New System.Windows.Forms.Label
		Me.txtMotorSize = New System.Windows.Forms.TextBox
		Me.lblMotorServiceFactor = New System.Windows.Forms.Label
		Me.txtMotorServiceFactor = New System.Windows.Forms.TextBox
		Me.lblMotorEfficiency = New System.Windows.Forms.Label
		Me.txtMotorEfficiency = New System.Windows.Forms.TextBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ScaleLayout1 = New AESC_LayoutEngine.ScaleLayout(Me.components)
		Me.SpcNavBar1 = New SPCControls.SPCNavBar
		Me.fraHeader.SuspendLayout()
		CType(Me.ScaleLayout1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblSheetID
		'
		Me.lblSheetID.AutoSize = True
		Me.lblSheetID.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblSheetID.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSheetID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSheetID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSheetID.Location = New System.Drawing.Point(311, 24)
		Me.lblSheetID.Name = "lblSheetID"
		Me.lblSheetID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSheetID.Size = New System.Drawing.Size(15, 14)
		Me.lblSheetID.TabIndex = 30
		Me.lblSheetID.Text = "**"
		Me.lblSheetID.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblSubmitLevel
		'
		Me.lblSubmitLevel.AutoSize = True
		Me.lblSubmitLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblSubmitLevel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSubmitLevel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSubmitLevel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSubmitLevel.Location = New System.Drawing.Point(8, 8)
		Me.lblSubmitLevel.Name = "lblSubmitLevel"
		Me.lblSubmitLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSubmitLevel.Size = New System.Drawing.Size(15, 14)
		Me.lblSubmitLevel.TabIndex = 17
		Me.lblSubmitLevel.Text = "**"
		'
		'lblProjSponsor
		'
		Me.lblProjSponsor.AutoSize = True
		Me.lblProjSponsor.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblProjSponsor.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProjSponsor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProjSponsor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProjSponsor.Location = New System.Drawing.Point(615, 8)
		Me.lblProjSponsor.Name = "lblProjSponsor"
		Me.lblProjSponsor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProjSponsor.Size = New System.Drawing.Size(15, 14)
		Me.lblProjSponsor.TabIndex = 16
		Me.lblProjSponsor.Text = "**"
		Me.lblProjSponsor.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblProjName
		'
		Me.lblProjName.AutoSize = True
		Me.lblProjName.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblProjName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProjName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProjName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProjName.Location = New System.Drawing.Point(615, 24)
		Me.lblProjName.Name = "lblProjName"
		Me.lblProjName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProjName.Size = New System.Drawing.Size(15, 14)
		Me.lblProjName.TabIndex = 15
		Me.lblProjName.Text = "**"
		Me.lblProjName.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblFormTitle
		'
		Me.lblFormTitle.AutoSize = True
		Me.lblFormTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFormTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFormTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFormTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFormTitle.Location = New System.Drawing.Point(310, 8)
		Me.lblFormTitle.Name = "lblFormTitle"
		Me.lblFormTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFormTitle.Size = New System.Drawing.Size(18, 16)
		Me.lblFormTitle.TabIndex = 31
		Me.lblFormTitle.Text = "**"
		Me.lblFormTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'fraHeader
		'
		Me.fraHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.fraHeader.Controls.Add(Me.lblSheetID)
		Me.fraHeader.Controls.Add(Me.lblSubmitLevel)
		Me.fraHeader.Controls.Add(Me.lblProjSponsor)
		Me.fraHeader.Controls.Add(Me.lblProjName)
		Me.fraHeader.Controls.Add(Me.lblFormTitle)
		Me.fraHeader.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraHeader.Location = New System.Drawing.Point(0, 1)
		Me.fraHeader.Name = "fraHeader"
		Me.fraHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraHeader.Size = New System.Drawing.Size(630, 42)
		Me.fraHeader.TabIndex = 100
		Me.fraHeader.TabStop = False
		'
		'lblEquipDescp
		'
		Me.lblEquipDescp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblEquipDescp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblEquipDescp.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEquipDescp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblEquipDescp.Location = New System.Drawing.Point(96, 50)
		Me.lblEquipDescp.Name = "lblEquipDescp"
		Me.lblEquipDescp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblEquipDescp.Size = New System.Drawing.Size(465, 25)
		Me.lblEquipDescp.TabIndex = 101
		Me.lblEquipDescp.Text = "Fan Details"
		Me.lblEquipDescp.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblFanHeader
		'
		Me.lblFanHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFanHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFanHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFanHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFanHeader.Location = New System.Drawing.Point(8, 82)
		Me.lblFanHeader.Name = "lblFanHeader"
		Me.lblFanHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFanHeader.Size = New System.Drawing.Size(272, 17)
		Me.lblFanHeader.TabIndex = 102
		Me.lblFanHeader.Text = "Fan (at Best Efficiency Point)"
		'
		'lblFlow
		'
		Me.lblFlow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFlow.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFlow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFlow.ForeColor = System.Drawing.Color.Black
		Me.lblFlow.Location = New System.Drawing.Point(8, 102)
		Me.lblFlow.Name = "lblFlow"
		Me.lblFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFlow.Size = New System.Drawing.Size(216, 17)
		Me.lblFlow.TabIndex = 103
		Me.lblFlow.Text = "Flow (cfm)"
		'
		'txtFlow
		'
		Me.txtFlow.AcceptsReturn = True
		Me.txtFlow.BackColor = System.Drawing.SystemColors.Window
		Me.txtFlow.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFlow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFlow.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFlow.Location = New System.Drawing.Point(232, 102)
		Me.txtFlow.MaxLength = 48
		Me.txtFlow.Name = "txtFlow"
		Me.txtFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFlow.Size = New System.Drawing.Size(96, 20)
		Me.txtFlow.TabIndex = 0
		Me.txtFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblTotalStaticPressure
		'
		Me.lblTotalStaticPressure.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblTotalStaticPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotalStaticPressure.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotalStaticPressure.ForeColor = System.Drawing.Color.Black
		Me.lblTotalStaticPressure.Location = New System.Drawing.Point(8, 126)
		Me.lblTotalStaticPressure.Name = "lblTotalStaticPressure"
		Me.lblTotalStaticPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotalStaticPressure.Size = New System.Drawing.Size(216, 17)
		Me.lblTotalStaticPressure.TabIndex = 104
		Me.lblTotalStaticPressure.Text = "Static Pressure (in. w.g.)"
		'
		'txtTotalStaticPressure
		'
		Me.txtTotalStaticPressure.AcceptsReturn = True
		Me.txtTotalStaticPressure.BackColor = System.Drawing.SystemColors.Window
		Me.txtTotalStaticPressure.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTotalStaticPressure.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTotalStaticPressure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTotalStaticPressure.Location = New System.Drawing.Point(232, 126)
		Me.txtTotalStaticPressure.MaxLength = 48
		Me.txtTotalStaticPressure.Name = "txtTotalStaticPressure"
		Me.txtTotalStaticPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTotalStaticPressure.Size = New System.Drawing.Size(96, 20)
		Me.txtTotalStaticPressure.TabIndex = 1
		Me.txtTotalStaticPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblEfficiency
		'
		Me.lblEfficiency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblEfficiency.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblEfficiency.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEfficiency.ForeColor = System.Drawing.Color.Black
		Me.lblEfficiency.Location = New System.Drawing.Point(8, 150)
		Me.lblEfficiency.Name = "lblEfficiency"
		Me.lblEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblEfficiency.Size = New System.Drawing.Size(216, 17)
		Me.lblEfficiency.TabIndex = 105
		Me.lblEfficiency.Text = "Static Efficiency (%)"
		'
		'txtEfficiency
		'
		Me.txtEfficiency.AcceptsReturn = True
		Me.txtEfficiency.BackColor = System.Drawing.SystemColors.Window
		Me.txtEfficiency.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEfficiency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEfficiency.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEfficiency.Location = New System.Drawing.Point(232, 150)
		Me.txtEfficiency.MaxLength = 48
		Me.txtEfficiency.Name = "txtEfficiency"
		Me.txtEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEfficiency.Size = New System.Drawing.Size(96, 20)
		Me.txtEfficiency.TabIndex = 2
		Me.txtEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblFanSpeed
		'
		Me.lblFanSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFanSpeed.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFanSpeed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFanSpeed.ForeColor = System.Drawing.Color.Black
		Me.lblFanSpeed.Location = New System.Drawing.Point(8, 174)
		Me.lblFanSpeed.Name = "lblFanSpeed"
		Me.lblFanSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFanSpeed.Size = New System.Drawing.Size(216, 17)
		Me.lblFanSpeed.TabIndex = 106
		Me.lblFanSpeed.Text = "Fan Speed (rpm)"
		'
		'txtFanSpeed
		'
		Me.txtFanSpeed.AcceptsReturn = True
		Me.txtFanSpeed.BackColor = System.Drawing.SystemColors.Window
		Me.txtFanSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFanSpeed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFanSpeed.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFanSpeed.Location = New System.Drawing.Point(232, 174)
		Me.txtFanSpeed.MaxLength = 48
		Me.txtFanSpeed.Name = "txtFanSpeed"
		Me.txtFanSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFanSpeed.Size = New System.Drawing.Size(96, 20)
		Me.txtFanSpeed.TabIndex = 3
		Me.txtFanSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblFanType
		'
		Me.lblFanType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFanType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFanType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFanType.ForeColor = System.Drawing.Color.Black
		Me.lblFanType.Location = New System.Drawing.Point(8, 198)
		Me.lblFanType.Name = "lblFanType"
		Me.lblFanType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFanType.Size = New System.Drawing.Size(216, 17)
		Me.lblFanType.TabIndex = 107
		Me.lblFanType.Text = "Fan Type"
		'
		'cboFanType
		'
		Me.cboFanType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFanType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboFanType.Location = New System.Drawing.Point(232, 198)
		Me.cboFanType.Name = "cboFanType"
		Me.cboFanType.Size = New System.Drawing.Size(240, 22)
		Me.cboFanType.TabIndex = 4
		'
		'lblControlType
		'
		Me.lblControlType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblControlType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblControlType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblControlType.ForeColor = System.Drawing.Color.Black
		Me.lblControlType.Location = New System.Drawing.Point(8, 222)
		Me.lblControlType.Name = "lblControlType"
		Me.lblControlType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblControlType.Size = New System.Drawing.Size(216, 17)
		Me.lblControlType.TabIndex = 108
		Me.lblControlType.Text = "Control Type"
		'
		'cboControlType
		'
		Me.cboControlType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboControlType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboControlType.Location = New System.Drawing.Point(232, 222)
		Me.cboControlType.Name = "cboControlType"
		Me.cboControlType.Size = New System.Drawing.Size(240, 22)
		Me.cboControlType.TabIndex = 5
		'
		'lblDriveType
		'
		Me.lblDriveType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblDriveType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDriveType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDriveType.ForeColor = System.Drawing.Color.Black
		Me.lblDriveType.Location = New System.Drawing.Point(8, 246)
		Me.lblDriveType.Name = "lblDriveType"
		Me.lblDriveType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDriveType.Size = New System.Drawing.Size(216, 17)
		Me.lblDriveType.TabIndex = 109
		Me.lblDriveType.Text = "Drive Type"
		'
		'cboDriveType
		'
		Me.cboDriveType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboDriveType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboDriveType.Location = New System.Drawing.Point(232, 246)
		Me.cboDriveType.Name = "cboDriveType"
		Me.cboDriveType.Size = New System.Drawing.Size(240, 22)
		Me.cboDriveType.TabIndex = 6
		'
		'lblMotorHeader
		'
		Me.lblMotorHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMotorHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMotorHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMotorHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMotorHeader.Location = New System.Drawing.Point(8, 270)
		Me.lblMotorHeader.Name = "lblMotorHeader"
		Me.lblMotorHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMotorHeader.Size = New System.Drawing.Size(272, 17)
		Me.lblMotorHeader.TabIndex = 110
		Me.lblMotorHeader.Text = "Motor"
		'
		'lblMotorSize
		'
		Me.lblMotorSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMotorSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMotorSize.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMotorSize.ForeColor = System.Drawing.Color.Black
		Me.lblMotorSize.Location = New System.Drawing.Point(8, 290)
		Me.lblMotorSize.Name = "lblMotorSize"
		Me.lblMotorSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMotorSize.Size = New System.Drawing.Size(216, 17)
		Me.lblMotorSize.TabIndex = 111
		Me.lblMotorSize.Text = "Motor Size (hp)"
		'
		'txtMotorSize
		'
		Me.txtMotorSize.AcceptsReturn = True
		Me.txtMotorSize.BackColor = System.Drawing.SystemColors.Window
		Me.txtMotorSize.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMotorSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMotorSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMotorSize.Location = New System.Drawing.Point(232, 290)
		Me.txtMotorSize.MaxLength = 48
		Me.txtMotorSize.Name = "txtMotorSize"
		Me.txtMotorSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMotorSize.Size = New System.Drawing.Size(96, 20)
		Me.txtMotorSize.TabIndex = 7
		Me.txtMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblMotorServiceFactor
		'
		Me.lblMotorServiceFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMotorServiceFactor.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMotorServiceFactor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMotorServiceFactor.ForeColor = System.Drawing.Color.Black
		Me.lblMotorServiceFactor.Location = New System.Drawing.Point(8, 314)
		Me.lblMotorServiceFactor.Name = "lblMotorServiceFactor"
		Me.lblMotorServiceFactor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMotorServiceFactor.Size = New System.Drawing.Size(216, 17)
		Me.lblMotorServiceFactor.TabIndex = 112
		Me.lblMotorServiceFactor.Text = "Service Factor"
		'
		'txtMotorServiceFactor
		'
		Me.txtMotorServiceFactor.AcceptsReturn = True
		Me.txtMotorServiceFactor.BackColor = System.Drawing.SystemColors.Window
		Me.txtMotorServiceFactor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMotorServiceFactor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMotorServiceFactor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMotorServiceFactor.Location = New System.Drawing.Point(232, 314)
		Me.txtMotorServiceFactor.MaxLength = 48
		Me.txtMotorServiceFactor.Name = "txtMotorServiceFactor"
		Me.txtMotorServiceFactor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMotorServiceFactor.Size = New System.Drawing.Size(96, 20)
		Me.txtMotorServiceFactor.TabIndex = 8
		Me.txtMotorServiceFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblMotorEfficiency
		'
		Me.lblMotorEfficiency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMotorEfficiency.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMotorEfficiency.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMotorEfficiency.ForeColor = System.Drawing.Color.Black
		Me.lblMotorEfficiency.Location = New System.Drawing.Point(8, 338)
		Me.lblMotorEfficiency.Name = "lblMotorEfficiency"
		Me.lblMotorEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMotorEfficiency.Size = New System.Drawing.Size(216, 17)
		Me.lblMotorEfficiency.TabIndex = 113
		Me.lblMotorEfficiency.Text = "Full Load Efficiency (%)"
		'
		'txtMotorEfficiency
		'
		Me.txtMotorEfficiency.AcceptsReturn = True
		Me.txtMotorEfficiency.BackColor = System.Drawing.SystemColors.Window
		Me.txtMotorEfficiency.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMotorEfficiency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMotorEfficiency.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMotorEfficiency.Location = New System.Drawing.Point(232, 338)
		Me.txtMotorEfficiency.MaxLength = 48
		Me.txtMotorEfficiency.Name = "txtMotorEfficiency"
		Me.txtMotorEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMotorEfficiency.Size = New System.Drawing.Size(96, 20)
		Me.txtMotorEfficiency.TabIndex = 9
		Me.txtMotorEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ScaleLayout1
		'
		Me.ScaleLayout1.DefaultScaleMode = AESC_LayoutEngine.ItemScaleMode.ItemSizeAndLoc
		Me.ScaleLayout1.IsSPCForm = True
		'
		'SpcNavBar1
		'
		Me.SpcNavBar1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.SpcNavBar1.Location = New System.Drawing.Point(0, 380)
		Me.SpcNavBar1.Name = "SpcNavBar1"
		Me.SpcNavBar1.Size = New System.Drawing.Size(630, 47)
		Me.SpcNavBar1.TabIndex = 252
		'
		'FanSystem2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(630, 427)
		Me.Controls.Add(Me.SpcNavBar1)
		Me.Controls.Add(Me.txtFlow)
		Me.Controls.Add(Me.lblFlow)
		Me.Controls.Add(Me.txtTotalStaticPressure)
		Me.Controls.Add(Me.lblTotalStaticPressure)
		Me.Controls.Add(Me.txtEfficiency)
		Me.Controls.Add(Me.lblEfficiency)
		Me.Controls.Add(Me.txtFanSpeed)
		Me.Controls.Add(Me.lblFanSpeed)
		Me.Controls.Add(Me.cboFanType)
		Me.Controls.Add(Me.lblFanType)
		Me.Controls.Add(Me.cboControlType)
		Me.Controls.Add(Me.lblControlType)
		Me.Controls.Add(Me.cboDriveType)
		Me.Controls.Add(Me.lblDriveType)
		Me.Controls.Add(Me.txtMotorSize)
		Me.Controls.Add(Me.lblMotorSize)
		Me.Controls.Add(Me.txtMotorServiceFactor)
		Me.Controls.Add(Me.lblMotorServiceFactor)
		Me.Controls.Add(Me.txtMotorEfficiency)
		Me.Controls.Add(Me.lblMotorEfficiency)
		Me.Controls.Add(Me.lblFanHeader)
		Me.Controls.Add(Me.lblMotorHeader)
		Me.Controls.Add(Me.fraHeader)
		Me.Controls.Add(Me.lblEquipDescp)
		Me.ScaleLayout1.SetEnabled(Me, True)
		Me.MinimumSize = New System.Drawing.Size(638, 454)
		Me.Name = "FanSystem2"
		Me.Text = "FanSystem2"
		Me.fraHeader.ResumeLayout(False)
		Me.fraHeader.PerformLayout()
		CType(Me.ScaleLayout1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents lblSheetID As System.Windows.Forms.Label
	Public WithEvents lblSubmitLevel As System.Windows.Forms.Label
	Public WithEvents lblProjSponsor As System.Windows.Forms.Label
	Public WithEvents lblProjName As System.Windows.Forms.Label
	Public WithEvents lblFormTitle As System.Windows.Forms.Label
	Public WithEvents fraHeader As System.Windows.Forms.GroupBox
	Public WithEvents lblEquipDescp As System.Windows.Forms.Label
	Public WithEvents lblFanHeader As System.Windows.Forms.Label
	Public WithEvents lblMotorHeader As System.Windows.Forms.Label
	Public WithEvents lblFlow As System.Windows.Forms.Label
	Public WithEvents txtFlow As System.Windows.Forms.TextBox
	Public WithEvents lblTotalStaticPressure As System.Windows.Forms.Label
	Public WithEvents txtTotalStaticPressure As System.Windows.Forms.TextBox
	Public WithEvents lblEfficiency As System.Windows.Forms.Label
	Public WithEvents txtEfficiency As System.Windows.Forms.TextBox
	Public WithEvents lblFanSpeed As System.Windows.Forms.Label
	Public WithEvents txtFanSpeed As System.Windows.Forms.TextBox
	Public WithEvents lblFanType As System.Windows.Forms.Label
	Public WithEvents cboFanType As System.Windows.Forms.ComboBox
	Public WithEvents lblControlType As System.Windows.Forms.Label
	Public WithEvents cboControlType As System.Windows.Forms.ComboBox
	Public WithEvents lblDriveType As System.Windows.Forms.Label
	Public WithEvents cboDriveType As System.Windows.Forms.ComboBox
	Public WithEvents lblMotorSize As System.Windows.Forms.Label
	Public WithEvents txtMotorSize As System.Windows.Forms.TextBox
	Public WithEvents lblMotorServiceFactor As System.Windows.Forms.Label
	Public WithEvents txtMotorServiceFactor As System.Windows.Forms.TextBox
	Public WithEvents lblMotorEfficiency As System.Windows.Forms.Label
	Public WithEvents txtMotorEfficiency As System.Windows.Forms.TextBox
	Friend WithEvents ScaleLayout1 As AESC_LayoutEngine.ScaleLayout
	Friend WithEvents SpcNavBar1 As SPCControls.SPCNavBar
#End Region
End Class
