<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FanSystem6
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
		Me.pnlVSD = New System.Windows.Forms.Panel
		Me.lblMinOperatingSpeed = New System.Windows.Forms.Label
		Me.lblFullLoadEfficiency = New System.Windows.Forms.Label
		Me.txtMinOperatingSpeed = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtFullLoadEfficiency = New System.Windows.Forms.TextBox
		Me.Label19 = New System.Windows.Forms.Label
		Me.lblSubmitLevel = New System.Windows.Forms.Label
		Me.lblProjSponsor = New System.Windows.Forms.Label
		Me.pnlFanReplacement = New System.Windows.Forms.Panel
		Me.cbxRubberChainDriveReplacement = New System.Windows.Forms.CheckBox
		Me.cbxVFDReplacement = New System.Windows.Forms.CheckBox
		Me.cbxMotorReplacement = New System.Windows.Forms.CheckBox
		Me.cbxFanReplacement = New System.Windows.Forms.CheckBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblInputHeader = New System.Windows.Forms.Label
		Me.lblFan1 = New System.Windows.Forms.Label
		Me.lblFormTitle = New System.Windows.Forms.Label
		Me.lblProjName = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.lblSite = New System.Windows.Forms.Label
		Me.lblMeasure = New System.Windows.Forms.Label
		Me.lblSiteName = New System.Windows.Forms.Label
		Me.lblSheetID = New System.Windows.Forms.Label
		Me.lblMeasureName = New System.Windows.Forms.Label
		Me.fraHeader = New System.Windows.Forms.GroupBox
		Me.lblEquipDescp = New System.Windows.Forms.Label
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ScaleLayout1 = New AESC_LayoutEngine.ScaleLayout(Me.components)
		Me.SpcNavBar1 = New SPCControls.SPCNavBar
		Me.pnlVSD.SuspendLayout()
		Me.pnlFanReplacement.SuspendLayout()
		Me.fraHeader.SuspendLayout()
		CType(Me.ScaleLayout1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'pnlVSD
		'
		Me.pnlVSD.Controls.Add(Me.lblMinOperatingSpeed)
		Me.pnlVSD.Controls.Add(Me.lblFullLoadEfficiency)
		Me.pnlVSD.Controls.Add(Me.txtMinOperatingSpeed)
		Me.pnlVSD.Controls.Add(Me.Label2)
		Me.pnlVSD.Controls.Add(Me.txtFullLoadEfficiency)
		Me.pnlVSD.Controls.Add(Me.Label19)
		Me.pnlVSD.Location = New System.Drawing.Point(8, 246)
		Me.pnlVSD.Name = "pnlVSD"
		Me.pnlVSD.Size = New System.Drawing.Size(616, 104)
		Me.pnlVSD.TabIndex = 185
		Me.pnlVSD.Visible = False
		'
		'lblMinOperatingSpeed
		'
		Me.lblMinOperatingSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMinOperatingSpeed.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMinOperatingSpeed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMinOperatingSpeed.ForeColor = System.Drawing.Color.Black
		Me.lblMinOperatingSpeed.Location = New System.Drawing.Point(304, 32)
		Me.lblMinOperatingSpeed.Name = "lblMinOperatingSpeed"
		Me.lblMinOperatingSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMinOperatingSpeed.Size = New System.Drawing.Size(88, 17)
		Me.lblMinOperatingSpeed.TabIndex = 131
		Me.lblMinOperatingSpeed.Text = "50% (Typical)"
		'
		'lblFullLoadEfficiency
		'
		Me.lblFullLoadEfficiency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFullLoadEfficiency.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFullLoadEfficiency.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFullLoadEfficiency.ForeColor = System.Drawing.Color.Black
		Me.lblFullLoadEfficiency.Location = New System.Drawing.Point(304, 8)
		Me.lblFullLoadEfficiency.Name = "lblFullLoadEfficiency"
		Me.lblFullLoadEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFullLoadEfficiency.Size = New System.Drawing.Size(88, 17)
		Me.lblFullLoadEfficiency.TabIndex = 130
		Me.lblFullLoadEfficiency.Text = "XX% (Typical)"
		'
		'txtMinOperatingSpeed
		'
		Me.txtMinOperatingSpeed.AcceptsReturn = True
		Me.txtMinOperatingSpeed.BackColor = System.Drawing.SystemColors.Window
		Me.txtMinOperatingSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMinOperatingSpeed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMinOperatingSpeed.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMinOperatingSpeed.Location = New System.Drawing.Point(232, 32)
		Me.txtMinOperatingSpeed.MaxLength = 48
		Me.txtMinOperatingSpeed.Name = "txtMinOperatingSpeed"
		Me.txtMinOperatingSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMinOperatingSpeed.Size = New System.Drawing.Size(64, 20)
		Me.txtMinOperatingSpeed.TabIndex = 1
		Me.txtMinOperatingSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtMinOperatingSpeed, "Minimum operating speed of the variable speed drive (as a percentage of full load" & _
				" speed).")
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(8, 32)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(216, 17)
		Me.Label2.TabIndex = 122
		Me.Label2.Text = "Minimum Operating Speed (%)"
		'
		'txtFullLoadEfficiency
		'
		Me.txtFullLoadEfficiency.AcceptsReturn = True
		Me.txtFullLoadEfficiency.BackColor = System.Drawing.SystemColors.Window
		Me.txtFullLoadEfficiency.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFullLoadEfficiency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFullLoadEfficiency.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFullLoadEfficiency.Location = New System.Drawing.Point(232, 8)
		Me.txtFullLoadEfficiency.MaxLength = 48
		Me.txtFullLoadEfficiency.Name = "txtFullLoadEfficiency"
		Me.txtFullLoadEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFullLoadEfficiency.Size = New System.Drawing.Size(64, 20)
		Me.txtFullLoadEfficiency.TabIndex = 0
		Me.txtFullLoadEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtFullLoadEfficiency, "Full load efficiency of the variable speed drive.")
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label19.ForeColor = System.Drawing.Color.Black
		Me.Label19.Location = New System.Drawing.Point(8, 8)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(216, 17)
		Me.Label19.TabIndex = 120
		Me.Label19.Text = "Full Load Efficiency (%)"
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
		'pnlFanReplacement
		'
		Me.pnlFanReplacement.Controls.Add(Me.cbxRubberChainDriveReplacement)
		Me.pnlFanReplacement.Controls.Add(Me.cbxVFDReplacement)
		Me.pnlFanReplacement.Controls.Add(Me.cbxMotorReplacement)
		Me.pnlFanReplacement.Controls.Add(Me.cbxFanReplacement)
		Me.pnlFanReplacement.Controls.Add(Me.Label3)
		Me.pnlFanReplacement.Controls.Add(Me.Label1)
		Me.pnlFanReplacement.Controls.Add(Me.lblInputHeader)
		Me.pnlFanReplacement.Controls.Add(Me.lblFan1)
		Me.pnlFanReplacement.Location = New System.Drawing.Point(8, 109)
		Me.pnlFanReplacement.Name = "pnlFanReplacement"
		Me.pnlFanReplacement.Size = New System.Drawing.Size(616, 103)
		Me.pnlFanReplacement.TabIndex = 184
		'
		'cbxRubberChainDriveReplacement
		'
		Me.cbxRubberChainDriveReplacement.AutoSize = True
		Me.cbxRubberChainDriveReplacement.Location = New System.Drawing.Point(381, 53)
		Me.cbxRubberChainDriveReplacement.Name = "cbxRubberChainDriveReplacement"
		Me.cbxRubberChainDriveReplacement.Size = New System.Drawing.Size(190, 17)
		Me.cbxRubberChainDriveReplacement.TabIndex = 199
		Me.cbxRubberChainDriveReplacement.Text = "Rubber Chain Drive (or Equivalent)"
		Me.cbxRubberChainDriveReplacement.UseVisualStyleBackColor = True
		'
		'cbxVFDReplacement
		'
		Me.cbxVFDReplacement.AutoSize = True
		Me.cbxVFDReplacement.Location = New System.Drawing.Point(381, 30)
		Me.cbxVFDReplacement.Name = "cbxVFDReplacement"
		Me.cbxVFDReplacement.Size = New System.Drawing.Size(156, 17)
		Me.cbxVFDReplacement.TabIndex = 198
		Me.cbxVFDReplacement.Text = "VFD added to existing drive"
		Me.cbxVFDReplacement.UseVisualStyleBackColor = True
		'
		'cbxMotorReplacement
		'
		Me.cbxMotorReplacement.AutoSize = True
		Me.cbxMotorReplacement.Location = New System.Drawing.Point(200, 53)
		Me.cbxMotorReplacement.Name = "cbxMotorReplacement"
		Me.cbxMotorReplacement.Size = New System.Drawing.Size(53, 17)
		Me.cbxMotorReplacement.TabIndex = 197
		Me.cbxMotorReplacement.Text = "Motor"
		Me.cbxMotorReplacement.UseVisualStyleBackColor = True
		'
		'cbxFanReplacement
		'
		Me.cbxFanReplacement.AutoSize = True
		Me.cbxFanReplacement.Location = New System.Drawing.Point(200, 30)
		Me.cbxFanReplacement.Name = "cbxFanReplacement"
		Me.cbxFanReplacement.Size = New System.Drawing.Size(44, 17)
		Me.cbxFanReplacement.TabIndex = 196
		Me.cbxFanReplacement.Text = "Fan"
		Me.cbxFanReplacement.UseVisualStyleBackColor = True
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(378, 9)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(175, 17)
		Me.Label3.TabIndex = 195
		Me.Label3.Text = "Drive Replacement/Mod."
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(190, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(175, 17)
		Me.Label1.TabIndex = 194
		Me.Label1.Text = "Fan Replacement/Mod."
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'lblInputHeader
		'
		Me.lblInputHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblInputHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInputHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInputHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInputHeader.Location = New System.Drawing.Point(8, 9)
		Me.lblInputHeader.Name = "lblInputHeader"
		Me.lblInputHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInputHeader.Size = New System.Drawing.Size(176, 17)
		Me.lblInputHeader.TabIndex = 193
		Me.lblInputHeader.Text = "Description"
		Me.lblInputHeader.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'lblFan1
		'
		Me.lblFan1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblFan1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFan1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFan1.ForeColor = System.Drawing.Color.Black
		Me.lblFan1.Location = New System.Drawing.Point(8, 29)
		Me.lblFan1.Name = "lblFan1"
		Me.lblFan1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFan1.Size = New System.Drawing.Size(176, 17)
		Me.lblFan1.TabIndex = 169
		Me.lblFan1.Text = "Fan #1"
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
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(8, 226)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(272, 17)
		Me.Label12.TabIndex = 193
		Me.Label12.Text = "Variable Frequency Drive Installation"
		Me.Label12.Visible = False
		'
		'lblSite
		'
		Me.lblSite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblSite.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSite.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSite.Location = New System.Drawing.Point(8, 49)
		Me.lblSite.Name = "lblSite"
		Me.lblSite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSite.Size = New System.Drawing.Size(113, 17)
		Me.lblSite.TabIndex = 191
		Me.lblSite.Text = "Site Name"
		'
		'lblMeasure
		'
		Me.lblMeasure.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMeasure.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMeasure.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMeasure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMeasure.Location = New System.Drawing.Point(312, 49)
		Me.lblMeasure.Name = "lblMeasure"
		Me.lblMeasure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMeasure.Size = New System.Drawing.Size(129, 17)
		Me.lblMeasure.TabIndex = 190
		Me.lblMeasure.Text = "Measure Name"
		'
		'lblSiteName
		'
		Me.lblSiteName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblSiteName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSiteName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSiteName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSiteName.Location = New System.Drawing.Point(128, 49)
		Me.lblSiteName.Name = "lblSiteName"
		Me.lblSiteName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSiteName.Size = New System.Drawing.Size(169, 17)
		Me.lblSiteName.TabIndex = 189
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
		'lblMeasureName
		'
		Me.lblMeasureName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblMeasureName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMeasureName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMeasureName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMeasureName.Location = New System.Drawing.Point(448, 49)
		Me.lblMeasureName.Name = "lblMeasureName"
		Me.lblMeasureName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMeasureName.Size = New System.Drawing.Size(169, 17)
		Me.lblMeasureName.TabIndex = 188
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
		Me.fraHeader.TabIndex = 186
		Me.fraHeader.TabStop = False
		'
		'lblEquipDescp
		'
		Me.lblEquipDescp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblEquipDescp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblEquipDescp.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEquipDescp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblEquipDescp.Location = New System.Drawing.Point(96, 81)
		Me.lblEquipDescp.Name = "lblEquipDescp"
		Me.lblEquipDescp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblEquipDescp.Size = New System.Drawing.Size(465, 25)
		Me.lblEquipDescp.TabIndex = 187
		Me.lblEquipDescp.Text = "Measure Specification"
		Me.lblEquipDescp.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
		'FanSystem6
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(630, 427)
		Me.Controls.Add(Me.SpcNavBar1)
		Me.Controls.Add(Me.pnlVSD)
		Me.Controls.Add(Me.pnlFanReplacement)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.lblSite)
		Me.Controls.Add(Me.lblMeasure)
		Me.Controls.Add(Me.lblSiteName)
		Me.Controls.Add(Me.lblMeasureName)
		Me.Controls.Add(Me.fraHeader)
		Me.Controls.Add(Me.lblEquipDescp)
		Me.ScaleLayout1.SetEnabled(Me, True)
		Me.MinimumSize = New System.Drawing.Size(638, 454)
		Me.Name = "FanSystem6"
		Me.Text = "FanSystem6"
		Me.pnlVSD.ResumeLayout(False)
		Me.pnlVSD.PerformLayout()
		Me.pnlFanReplacement.ResumeLayout(False)
		Me.pnlFanReplacement.PerformLayout()
		Me.fraHeader.ResumeLayout(False)
		Me.fraHeader.PerformLayout()
		CType(Me.ScaleLayout1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents pnlVSD As System.Windows.Forms.Panel
	Public WithEvents lblMinOperatingSpeed As System.Windows.Forms.Label
	Public WithEvents lblFullLoadEfficiency As System.Windows.Forms.Label
	Public WithEvents txtMinOperatingSpeed As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents txtFullLoadEfficiency As System.Windows.Forms.TextBox
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents lblSubmitLevel As System.Windows.Forms.Label
	Public WithEvents lblProjSponsor As System.Windows.Forms.Label
	Friend WithEvents pnlFanReplacement As System.Windows.Forms.Panel
	Public WithEvents lblFan1 As System.Windows.Forms.Label
	Public WithEvents lblFormTitle As System.Windows.Forms.Label
	Public WithEvents lblProjName As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents lblSite As System.Windows.Forms.Label
	Public WithEvents lblMeasure As System.Windows.Forms.Label
	Public WithEvents lblSiteName As System.Windows.Forms.Label
	Public WithEvents lblSheetID As System.Windows.Forms.Label
	Public WithEvents lblMeasureName As System.Windows.Forms.Label
	Public WithEvents fraHeader As System.Windows.Forms.GroupBox
	Public WithEvents lblEquipDescp As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblInputHeader As System.Windows.Forms.Label
	Friend WithEvents ScaleLayout1 As AESC_LayoutEngine.ScaleLayout
	Friend WithEvents cbxRubberChainDriveReplacement As System.Windows.Forms.CheckBox
	Friend WithEvents cbxVFDReplacement As System.Windows.Forms.CheckBox
	Friend WithEvents cbxMotorReplacement As System.Windows.Forms.CheckBox
	Friend WithEvents cbxFanReplacement As System.Windows.Forms.CheckBox
    Friend WithEvents SpcNavBar1 As SPCControls.SPCNavBar
#End Region
End Class
