<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FanSystem7
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.fraHeader = New System.Windows.Forms.GroupBox
        Me.lblSheetID = New System.Windows.Forms.Label
        Me.lblFormTitle = New System.Windows.Forms.Label
        Me.lblSubmitLevel = New System.Windows.Forms.Label
        Me.lblProjSponsor = New System.Windows.Forms.Label
        Me.lblProjName = New System.Windows.Forms.Label
        Me.lblPaybackCalcDesc = New System.Windows.Forms.Label
        Me._lblIncentiveTitle_3 = New System.Windows.Forms.Label
        Me.lblProposedEnery = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblSupFanRunTimehrs = New System.Windows.Forms.Label
        Me.lblSysRunTime = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblIncentiveTitle = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblDemEnerSvgs = New System.Windows.Forms.Label
        Me.lblHoursperYr = New System.Windows.Forms.Label
        Me.lblkWhperyr = New System.Windows.Forms.Label
        Me.lblIncentive = New System.Windows.Forms.Label
        Me.lblHours = New System.Windows.Forms.Label
        Me.lblSaveKWh = New System.Windows.Forms.Label
        Me.lblSaveKW = New System.Windows.Forms.Label
        Me.lblPropKWh = New System.Windows.Forms.Label
        Me.lblBaseKWh = New System.Windows.Forms.Label
        Me.lblPropKW = New System.Windows.Forms.Label
        Me.lblSavingsResults = New System.Windows.Forms.Label
        Me.lblBaseKW = New System.Windows.Forms.Label
        Me.lblPaybackCalc = New System.Windows.Forms.Label
        Me.lblkW = New System.Windows.Forms.Label
        Me.lblIncentiveDesc = New System.Windows.Forms.Label
        Me.lblConstSp = New System.Windows.Forms.Label
        Me.lblMeasEnerSvgs = New System.Windows.Forms.Label
        Me.lblBaselineEnergy = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblPropDemEner = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblEstimatedSavings = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.ScaleLayout1 = New AESC_LayoutEngine.ScaleLayout(Me.components)
        Me.SpcNavBar1 = New SPCControls.SPCNavBar
        Me.fraHeader.SuspendLayout()
        CType(Me.lblProposedEnery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIncentiveTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBaselineEnergy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEstimatedSavings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScaleLayout1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraHeader
        '
        Me.fraHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraHeader.Controls.Add(Me.lblSheetID)
        Me.fraHeader.Controls.Add(Me.lblFormTitle)
        Me.fraHeader.Controls.Add(Me.lblSubmitLevel)
        Me.fraHeader.Controls.Add(Me.lblProjSponsor)
        Me.fraHeader.Controls.Add(Me.lblProjName)
        Me.fraHeader.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraHeader.Location = New System.Drawing.Point(0, 1)
        Me.fraHeader.Name = "fraHeader"
        Me.fraHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraHeader.Size = New System.Drawing.Size(630, 42)
        Me.fraHeader.TabIndex = 125
        Me.fraHeader.TabStop = False
        '
        'lblSheetID
        '
        Me.lblSheetID.AutoSize = True
        Me.lblSheetID.BackColor = System.Drawing.Color.Transparent
        Me.lblSheetID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSheetID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheetID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSheetID.Location = New System.Drawing.Point(311, 24)
        Me.lblSheetID.Name = "lblSheetID"
        Me.lblSheetID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheetID.Size = New System.Drawing.Size(15, 14)
        Me.lblSheetID.TabIndex = 15
        Me.lblSheetID.Text = "**"
        Me.lblSheetID.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.lblFormTitle.TabIndex = 14
        Me.lblFormTitle.Text = "**"
        Me.lblFormTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.lblSubmitLevel.TabIndex = 13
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
        Me.lblProjSponsor.TabIndex = 12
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
        Me.lblProjName.TabIndex = 11
        Me.lblProjName.Text = "**"
        Me.lblProjName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPaybackCalcDesc
        '
        Me.lblPaybackCalcDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPaybackCalcDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPaybackCalcDesc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaybackCalcDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPaybackCalcDesc.Location = New System.Drawing.Point(8, 361)
        Me.lblPaybackCalcDesc.Name = "lblPaybackCalcDesc"
        Me.lblPaybackCalcDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPaybackCalcDesc.Size = New System.Drawing.Size(249, 17)
        Me.lblPaybackCalcDesc.TabIndex = 147
        Me.lblPaybackCalcDesc.Text = "Simple Payback, estimated (@ $XXX/kWh)"
        '
        '_lblIncentiveTitle_3
        '
        Me._lblIncentiveTitle_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblIncentiveTitle_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblIncentiveTitle_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblIncentiveTitle_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIncentiveTitle.SetIndex(Me._lblIncentiveTitle_3, CType(3, Short))
        Me._lblIncentiveTitle_3.Location = New System.Drawing.Point(192, 313)
        Me._lblIncentiveTitle_3.Name = "_lblIncentiveTitle_3"
        Me._lblIncentiveTitle_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblIncentiveTitle_3.Size = New System.Drawing.Size(248, 17)
        Me._lblIncentiveTitle_3.TabIndex = 136
        Me._lblIncentiveTitle_3.Text = "Incentive"
        Me._lblIncentiveTitle_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSupFanRunTimehrs
        '
        Me.lblSupFanRunTimehrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSupFanRunTimehrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSupFanRunTimehrs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupFanRunTimehrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSupFanRunTimehrs.Location = New System.Drawing.Point(8, 281)
        Me.lblSupFanRunTimehrs.Name = "lblSupFanRunTimehrs"
        Me.lblSupFanRunTimehrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSupFanRunTimehrs.Size = New System.Drawing.Size(249, 17)
        Me.lblSupFanRunTimehrs.TabIndex = 139
        Me.lblSupFanRunTimehrs.Text = "Fan System Runtime"
        '
        'lblSysRunTime
        '
        Me.lblSysRunTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSysRunTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSysRunTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysRunTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSysRunTime.Location = New System.Drawing.Point(192, 233)
        Me.lblSysRunTime.Name = "lblSysRunTime"
        Me.lblSysRunTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSysRunTime.Size = New System.Drawing.Size(248, 17)
        Me.lblSysRunTime.TabIndex = 138
        Me.lblSysRunTime.Text = "System Runtime Hours"
        Me.lblSysRunTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Line1.Location = New System.Drawing.Point(272, 193)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(168, 2)
        Me.Line1.TabIndex = 146
        '
        'lblDemEnerSvgs
        '
        Me.lblDemEnerSvgs.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDemEnerSvgs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDemEnerSvgs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemEnerSvgs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDemEnerSvgs.Location = New System.Drawing.Point(192, 97)
        Me.lblDemEnerSvgs.Name = "lblDemEnerSvgs"
        Me.lblDemEnerSvgs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDemEnerSvgs.Size = New System.Drawing.Size(248, 17)
        Me.lblDemEnerSvgs.TabIndex = 137
        Me.lblDemEnerSvgs.Text = "Demand && Energy Savings Estimate"
        Me.lblDemEnerSvgs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHoursperYr
        '
        Me.lblHoursperYr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHoursperYr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHoursperYr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHoursperYr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHoursperYr.Location = New System.Drawing.Point(272, 257)
        Me.lblHoursperYr.Name = "lblHoursperYr"
        Me.lblHoursperYr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHoursperYr.Size = New System.Drawing.Size(81, 17)
        Me.lblHoursperYr.TabIndex = 135
        Me.lblHoursperYr.Text = "Hours/Year"
        Me.lblHoursperYr.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblkWhperyr
        '
        Me.lblkWhperyr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblkWhperyr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblkWhperyr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblkWhperyr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblkWhperyr.Location = New System.Drawing.Point(360, 129)
        Me.lblkWhperyr.Name = "lblkWhperyr"
        Me.lblkWhperyr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblkWhperyr.Size = New System.Drawing.Size(81, 17)
        Me.lblkWhperyr.TabIndex = 134
        Me.lblkWhperyr.Text = "kWh/yr"
        Me.lblkWhperyr.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIncentive
        '
        Me.lblIncentive.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblIncentive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIncentive.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIncentive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncentive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIncentive.Location = New System.Drawing.Point(272, 337)
        Me.lblIncentive.Name = "lblIncentive"
        Me.lblIncentive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIncentive.Size = New System.Drawing.Size(81, 17)
        Me.lblIncentive.TabIndex = 133
        Me.lblIncentive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHours
        '
        Me.lblHours.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblHours.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHours.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHours.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHours.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHours.Location = New System.Drawing.Point(272, 281)
        Me.lblHours.Name = "lblHours"
        Me.lblHours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHours.Size = New System.Drawing.Size(81, 17)
        Me.lblHours.TabIndex = 132
        Me.lblHours.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSaveKWh
        '
        Me.lblSaveKWh.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSaveKWh.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSaveKWh.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveKWh.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveKWh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaveKWh.Location = New System.Drawing.Point(360, 201)
        Me.lblSaveKWh.Name = "lblSaveKWh"
        Me.lblSaveKWh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveKWh.Size = New System.Drawing.Size(81, 17)
        Me.lblSaveKWh.TabIndex = 131
        Me.lblSaveKWh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSaveKW
        '
        Me.lblSaveKW.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSaveKW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSaveKW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveKW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveKW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaveKW.Location = New System.Drawing.Point(272, 201)
        Me.lblSaveKW.Name = "lblSaveKW"
        Me.lblSaveKW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveKW.Size = New System.Drawing.Size(81, 17)
        Me.lblSaveKW.TabIndex = 130
        Me.lblSaveKW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPropKWh
        '
        Me.lblPropKWh.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPropKWh.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPropKWh.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPropKWh.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropKWh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPropKWh.Location = New System.Drawing.Point(360, 169)
        Me.lblPropKWh.Name = "lblPropKWh"
        Me.lblPropKWh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPropKWh.Size = New System.Drawing.Size(81, 17)
        Me.lblPropKWh.TabIndex = 129
        Me.lblPropKWh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBaseKWh
        '
        Me.lblBaseKWh.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBaseKWh.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaseKWh.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBaseKWh.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBaseKWh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBaseKWh.Location = New System.Drawing.Point(360, 153)
        Me.lblBaseKWh.Name = "lblBaseKWh"
        Me.lblBaseKWh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBaseKWh.Size = New System.Drawing.Size(81, 17)
        Me.lblBaseKWh.TabIndex = 128
        Me.lblBaseKWh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPropKW
        '
        Me.lblPropKW.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPropKW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPropKW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPropKW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropKW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPropKW.Location = New System.Drawing.Point(272, 169)
        Me.lblPropKW.Name = "lblPropKW"
        Me.lblPropKW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPropKW.Size = New System.Drawing.Size(81, 17)
        Me.lblPropKW.TabIndex = 127
        Me.lblPropKW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSavingsResults
        '
        Me.lblSavingsResults.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSavingsResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSavingsResults.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSavingsResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSavingsResults.Location = New System.Drawing.Point(144, 201)
        Me.lblSavingsResults.Name = "lblSavingsResults"
        Me.lblSavingsResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSavingsResults.Size = New System.Drawing.Size(113, 17)
        Me.lblSavingsResults.TabIndex = 141
        Me.lblSavingsResults.Text = "Savings"
        '
        'lblBaseKW
        '
        Me.lblBaseKW.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBaseKW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaseKW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBaseKW.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBaseKW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBaseKW.Location = New System.Drawing.Point(272, 153)
        Me.lblBaseKW.Name = "lblBaseKW"
        Me.lblBaseKW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBaseKW.Size = New System.Drawing.Size(81, 17)
        Me.lblBaseKW.TabIndex = 126
        Me.lblBaseKW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPaybackCalc
        '
        Me.lblPaybackCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPaybackCalc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPaybackCalc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPaybackCalc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaybackCalc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPaybackCalc.Location = New System.Drawing.Point(272, 361)
        Me.lblPaybackCalc.Name = "lblPaybackCalc"
        Me.lblPaybackCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPaybackCalc.Size = New System.Drawing.Size(81, 17)
        Me.lblPaybackCalc.TabIndex = 148
        Me.lblPaybackCalc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblkW
        '
        Me.lblkW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblkW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblkW.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblkW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblkW.Location = New System.Drawing.Point(272, 129)
        Me.lblkW.Name = "lblkW"
        Me.lblkW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblkW.Size = New System.Drawing.Size(81, 17)
        Me.lblkW.TabIndex = 143
        Me.lblkW.Text = "kW"
        Me.lblkW.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIncentiveDesc
        '
        Me.lblIncentiveDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblIncentiveDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIncentiveDesc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncentiveDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIncentiveDesc.Location = New System.Drawing.Point(8, 337)
        Me.lblIncentiveDesc.Name = "lblIncentiveDesc"
        Me.lblIncentiveDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIncentiveDesc.Size = New System.Drawing.Size(249, 17)
        Me.lblIncentiveDesc.TabIndex = 140
        Me.lblIncentiveDesc.Text = "Incentive  (@ $XXXX kWh/yr)"
        Me.ToolTip1.SetToolTip(Me.lblIncentiveDesc, "kWh/yr saved X $.0185/kWh")
        '
        'lblConstSp
        '
        Me.lblConstSp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblConstSp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConstSp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConstSp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConstSp.Location = New System.Drawing.Point(8, 153)
        Me.lblConstSp.Name = "lblConstSp"
        Me.lblConstSp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConstSp.Size = New System.Drawing.Size(249, 17)
        Me.lblConstSp.TabIndex = 144
        Me.lblConstSp.Text = "Baseline Fan System"
        Me.ToolTip1.SetToolTip(Me.lblConstSp, "System Type determines baseline")
        '
        'lblMeasEnerSvgs
        '
        Me.lblMeasEnerSvgs.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMeasEnerSvgs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeasEnerSvgs.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeasEnerSvgs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeasEnerSvgs.Location = New System.Drawing.Point(88, 57)
        Me.lblMeasEnerSvgs.Name = "lblMeasEnerSvgs"
        Me.lblMeasEnerSvgs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeasEnerSvgs.Size = New System.Drawing.Size(465, 25)
        Me.lblMeasEnerSvgs.TabIndex = 145
        Me.lblMeasEnerSvgs.Text = "Measure Energy Savings, Runtime Hours && Incentive "
        Me.lblMeasEnerSvgs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPropDemEner
        '
        Me.lblPropDemEner.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPropDemEner.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPropDemEner.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropDemEner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPropDemEner.Location = New System.Drawing.Point(8, 169)
        Me.lblPropDemEner.Name = "lblPropDemEner"
        Me.lblPropDemEner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPropDemEner.Size = New System.Drawing.Size(249, 17)
        Me.lblPropDemEner.TabIndex = 142
        Me.lblPropDemEner.Text = "Proposed Fan System"
        '
        'ScaleLayout1
        '
        Me.ScaleLayout1.DefaultScaleMode = AESC_LayoutEngine.ItemScaleMode.TwipsPerPixelY
        Me.ScaleLayout1.IsSPCForm = True
        '
        'SpcNavBar1
        '
        Me.SpcNavBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SpcNavBar1.Location = New System.Drawing.Point(0, 380)
        Me.SpcNavBar1.Name = "SpcNavBar1"
        Me.SpcNavBar1.Size = New System.Drawing.Size(630, 47)
        Me.SpcNavBar1.TabIndex = 253
        '
        'FanSystem7
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(630, 427)
        Me.Controls.Add(Me.SpcNavBar1)
        Me.Controls.Add(Me.fraHeader)
        Me.Controls.Add(Me.lblPaybackCalcDesc)
        Me.Controls.Add(Me._lblIncentiveTitle_3)
        Me.Controls.Add(Me.lblSupFanRunTimehrs)
        Me.Controls.Add(Me.lblSysRunTime)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.lblDemEnerSvgs)
        Me.Controls.Add(Me.lblHoursperYr)
        Me.Controls.Add(Me.lblkWhperyr)
        Me.Controls.Add(Me.lblIncentive)
        Me.Controls.Add(Me.lblHours)
        Me.Controls.Add(Me.lblSaveKWh)
        Me.Controls.Add(Me.lblSaveKW)
        Me.Controls.Add(Me.lblPropKWh)
        Me.Controls.Add(Me.lblBaseKWh)
        Me.Controls.Add(Me.lblPropKW)
        Me.Controls.Add(Me.lblSavingsResults)
        Me.Controls.Add(Me.lblBaseKW)
        Me.Controls.Add(Me.lblPaybackCalc)
        Me.Controls.Add(Me.lblkW)
        Me.Controls.Add(Me.lblIncentiveDesc)
        Me.Controls.Add(Me.lblConstSp)
        Me.Controls.Add(Me.lblMeasEnerSvgs)
        Me.Controls.Add(Me.lblPropDemEner)
        Me.ScaleLayout1.SetEnabled(Me, True)
        Me.MinimumSize = New System.Drawing.Size(638, 454)
        Me.Name = "FanSystem7"
        Me.Text = "FanSystem7"
        Me.fraHeader.ResumeLayout(False)
        Me.fraHeader.PerformLayout()
        CType(Me.lblProposedEnery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIncentiveTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBaselineEnergy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEstimatedSavings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScaleLayout1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents fraHeader As System.Windows.Forms.GroupBox
	Public WithEvents lblSheetID As System.Windows.Forms.Label
	Public WithEvents lblFormTitle As System.Windows.Forms.Label
	Public WithEvents lblSubmitLevel As System.Windows.Forms.Label
	Public WithEvents lblProjSponsor As System.Windows.Forms.Label
	Public WithEvents lblProjName As System.Windows.Forms.Label
	Public WithEvents lblPaybackCalcDesc As System.Windows.Forms.Label
    Public WithEvents _lblIncentiveTitle_3 As System.Windows.Forms.Label
	Public WithEvents lblIncentiveTitle As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblProposedEnery As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblSupFanRunTimehrs As System.Windows.Forms.Label
	Public WithEvents lblSysRunTime As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents lblDemEnerSvgs As System.Windows.Forms.Label
	Public WithEvents lblHoursperYr As System.Windows.Forms.Label
	Public WithEvents lblkWhperyr As System.Windows.Forms.Label
	Public WithEvents lblIncentive As System.Windows.Forms.Label
	Public WithEvents lblHours As System.Windows.Forms.Label
	Public WithEvents lblSaveKWh As System.Windows.Forms.Label
	Public WithEvents lblSaveKW As System.Windows.Forms.Label
	Public WithEvents lblPropKWh As System.Windows.Forms.Label
	Public WithEvents lblBaseKWh As System.Windows.Forms.Label
	Public WithEvents lblPropKW As System.Windows.Forms.Label
	Public WithEvents lblSavingsResults As System.Windows.Forms.Label
	Public WithEvents lblBaseKW As System.Windows.Forms.Label
	Public WithEvents lblPaybackCalc As System.Windows.Forms.Label
	Public WithEvents lblkW As System.Windows.Forms.Label
	Public WithEvents lblIncentiveDesc As System.Windows.Forms.Label
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblConstSp As System.Windows.Forms.Label
	Public WithEvents lblMeasEnerSvgs As System.Windows.Forms.Label
	Public WithEvents lblBaselineEnergy As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblPropDemEner As System.Windows.Forms.Label
    Public WithEvents lblEstimatedSavings As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents ScaleLayout1 As AESC_LayoutEngine.ScaleLayout
    Friend WithEvents SpcNavBar1 As SPCControls.SPCNavBar
#End Region
End Class
