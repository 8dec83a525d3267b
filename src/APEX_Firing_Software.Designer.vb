Partial Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(APEX_Firing_Software))
        Me.tmrMusicTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBoxModA = New System.Windows.Forms.ComboBox()
        Me.TextBoxModNumB = New System.Windows.Forms.TextBox()
        Me.ButtonModSwap = New System.Windows.Forms.Button()
        Me.ComboBoxModBType = New System.Windows.Forms.ComboBox()
        Me.ButtonSeqBuilder = New System.Windows.Forms.Button()
        Me.ButtonPickleCheck = New System.Windows.Forms.Button()
        Me.ComboBoxFilterArea = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFilterCaliber = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFilterModule = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFilterSlat = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFilterPin = New System.Windows.Forms.ComboBox()
        Me.ListViewDisableCues = New System.Windows.Forms.ListView()
        Me.Disable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Area = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Caliber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ModNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Slat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Pin = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Effect = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonEnableAll = New System.Windows.Forms.Button()
        Me.ButtonDisableAll = New System.Windows.Forms.Button()
        Me.FLPSequenceLabels = New System.Windows.Forms.FlowLayoutPanel()
        Me.TPModuleFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonTPArm = New System.Windows.Forms.Button()
        Me.ButtonTPDisarm = New System.Windows.Forms.Button()
        Me.ButtonArmModules = New System.Windows.Forms.Button()
        Me.ButtonDisarmModules = New System.Windows.Forms.Button()
        Me.ButtonSetStartTime = New System.Windows.Forms.Button()
        Me.ButtonCancelSetTime = New System.Windows.Forms.Button()
        Me.ButtonSysWideCont = New System.Windows.Forms.Button()
        Me.ButtonDiscrepancySummary = New System.Windows.Forms.Button()
        Me.ButtonModOnly = New System.Windows.Forms.Button()
        Me.ButtonIndModCont = New System.Windows.Forms.Button()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.CheckBoxProtectSequenceCues = New System.Windows.Forms.CheckBox()
        Me.LabelTPStopwatchDisplay = New System.Windows.Forms.Label()
        Me.ButtonSequenceAbort = New System.Windows.Forms.Button()
        Me.ButtonTPStopwatchReset = New System.Windows.Forms.Button()
        Me.ButtonTPStopwatchStop = New System.Windows.Forms.Button()
        Me.ButtonSkipAhead60 = New System.Windows.Forms.Button()
        Me.ButtonSkipAhead15 = New System.Windows.Forms.Button()
        Me.ButtonCancelFiring = New System.Windows.Forms.Button()
        Me.ButtonPauseShow = New System.Windows.Forms.Button()
        Me.ButtonFireShow = New System.Windows.Forms.Button()
        Me.LabelFireTime = New System.Windows.Forms.Label()
        Me.SaveAsShowFile = New System.Windows.Forms.Button()
        Me.SaveShowFile = New System.Windows.Forms.Button()
        Me.EditScript = New System.Windows.Forms.Button()
        Me.ClearScript = New System.Windows.Forms.Button()
        Me.OpenShow = New System.Windows.Forms.Button()
        Me.SetTestMusicTime = New System.Windows.Forms.DateTimePicker()
        Me.ButtonTMPause = New System.Windows.Forms.Button()
        Me.ButtonTMPlay = New System.Windows.Forms.Button()
        Me.ComboBoxFilterEffect = New System.Windows.Forms.ComboBox()
        Me.TextBoxFilterEffect = New System.Windows.Forms.TextBox()
        Me.tmrFireTimeDisplay = New System.Windows.Forms.Timer(Me.components)
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.LabelErrorDisplay = New System.Windows.Forms.Label()
        Me.PanelCIMStatus = New System.Windows.Forms.Panel()
        Me.LabelCIMStatus = New System.Windows.Forms.Label()
        Me.TimerCIMConnection = New System.Windows.Forms.Timer(Me.components)
        Me.TimerTouchPanelFire = New System.Windows.Forms.Timer(Me.components)
        Me.TabPageTools = New System.Windows.Forms.TabPage()
        Me.PanelDisable = New System.Windows.Forms.Panel()
        Me.LabelFilterEffect = New System.Windows.Forms.Label()
        Me.LabelFilterCaliber = New System.Windows.Forms.Label()
        Me.LabelFilterModule = New System.Windows.Forms.Label()
        Me.LabelFilterArea = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LabelAbout = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelModSwapB = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelModSwapA = New System.Windows.Forms.Label()
        Me.LabelModSwap = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelTestMusicPlayTime = New System.Windows.Forms.Label()
        Me.LabelTMUnits = New System.Windows.Forms.Label()
        Me.LabelTMStartTime = New System.Windows.Forms.Label()
        Me.LabelTestMusic = New System.Windows.Forms.Label()
        Me.TabPageTouchPanel = New System.Windows.Forms.TabPage()
        Me.TPSplitter1 = New System.Windows.Forms.Splitter()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.LabelTPArmStatus = New System.Windows.Forms.Label()
        Me.PanelMiddleGroup = New System.Windows.Forms.Panel()
        Me.PanelForSeqAbort = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TabPageFire = New System.Windows.Forms.TabPage()
        Me.ListViewFireCueInfo = New System.Windows.Forms.ListView()
        Me.FireTimeHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FireCueHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FireCaliberHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FireEffectHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PanelFireBorderBottom = New System.Windows.Forms.Panel()
        Me.PanelFireBorderLeft = New System.Windows.Forms.Panel()
        Me.PanelFireBorderTop = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LabelFireTimeHeading = New System.Windows.Forms.Label()
        Me.SetFireTime = New System.Windows.Forms.DateTimePicker()
        Me.LabelFireTimeUnits = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabelArmStatus = New System.Windows.Forms.Label()
        Me.TabPageContinuity = New System.Windows.Forms.TabPage()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.ModuleFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioBScriptCompResults = New System.Windows.Forms.RadioButton()
        Me.RadioBContOnlyResults = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ModulePanel1 = New System.Windows.Forms.Panel()
        Me.ModuleLabel = New System.Windows.Forms.Label()
        Me.ModulePictureBox = New System.Windows.Forms.PictureBox()
        Me.TabPageScript = New System.Windows.Forms.TabPage()
        Me.ShowScript = New System.Windows.Forms.ListBox()
        Me.ScriptMessageBox = New System.Windows.Forms.ListBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.ShowErrors = New System.Windows.Forms.ListBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TimerTouchPanelDisplay = New System.Windows.Forms.Timer(Me.components)
        Me.TmrTestMusic = New System.Windows.Forms.Timer(Me.components)
        Me.TimerEffectFilter = New System.Windows.Forms.Timer(Me.components)
        Me.ModuleDetailPanel = New APEXApplication.DoubleBufferPanel()
        Me.TPModuleDetailPanel = New APEXApplication.DoubleBufferPanel()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInfo.SuspendLayout()
        Me.PanelCIMStatus.SuspendLayout()
        Me.TabPageTools.SuspendLayout()
        Me.PanelDisable.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPageTouchPanel.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.PanelMiddleGroup.SuspendLayout()
        Me.PanelForSeqAbort.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPageFire.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPageContinuity.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ModulePanel1.SuspendLayout()
        CType(Me.ModulePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageScript.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        'tmrMusicTimer
        Me.tmrMusicTimer.Interval = 200
        'ToolTip1
        Me.ToolTip1.AutoPopDelay = 32000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.ReshowDelay = TPSequenceLimit
        'ComboBoxModA
        Me.ComboBoxModA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxModA.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxModA.FormattingEnabled = True
        Me.ComboBoxModA.Location = New System.Drawing.Point(95, 32)
        Me.ComboBoxModA.Name = "ComboBoxModA"
        Me.ComboBoxModA.Size = New System.Drawing.Size(150, 27)
        Me.ComboBoxModA.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.ComboBoxModA, "Select module from loaded Show file that will be replaced.")
        'TextBoxModNumB
        Me.TextBoxModNumB.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxModNumB.Location = New System.Drawing.Point(127, 65)
        Me.TextBoxModNumB.Name = "TextBoxModNumB"
        Me.TextBoxModNumB.Size = New System.Drawing.Size(65, 27)
        Me.TextBoxModNumB.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.TextBoxModNumB, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Module Number that will replace selected Module A")
        'ButtonModSwap
        Me.ButtonModSwap.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonModSwap.Location = New System.Drawing.Point(211, 66)
        Me.ButtonModSwap.Name = "ButtonModSwap"
        Me.ButtonModSwap.Size = New System.Drawing.Size(109, 57)
        Me.ButtonModSwap.TabIndex = 3
        Me.ButtonModSwap.Text = "Swap Mod A for Mod B"
        Me.ToolTip1.SetToolTip(Me.ButtonModSwap, "Replace selected Module A with entered Module B for all cues in the loaded show.")
        Me.ButtonModSwap.UseVisualStyleBackColor = True
        'ComboBoxModBType
        Me.ComboBoxModBType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxModBType.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxModBType.FormattingEnabled = True
        Me.ComboBoxModBType.Items.AddRange(New Object() {"M32", "M144", "M156"})
        Me.ComboBoxModBType.Location = New System.Drawing.Point(127, 95)
        Me.ComboBoxModBType.Name = "ComboBoxModBType"
        Me.ComboBoxModBType.Size = New System.Drawing.Size(65, 27)
        Me.ComboBoxModBType.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.ComboBoxModBType, "Enter Module Type that will replace selected Module A")
        'ButtonSeqBuilder
        Me.ButtonSeqBuilder.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSeqBuilder.Location = New System.Drawing.Point(18, 9)
        Me.ButtonSeqBuilder.Name = "ButtonSeqBuilder"
        Me.ButtonSeqBuilder.Size = New System.Drawing.Size(160, 45)
        Me.ButtonSeqBuilder.TabIndex = 6
        Me.ButtonSeqBuilder.Text = "Sequence Builder"
        Me.ToolTip1.SetToolTip(Me.ButtonSeqBuilder, "Launches the Sequence Builder screen.")
        Me.ButtonSeqBuilder.UseVisualStyleBackColor = True
        'ButtonPickleCheck
        Me.ButtonPickleCheck.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPickleCheck.Location = New System.Drawing.Point(18, 8)
        Me.ButtonPickleCheck.Name = "ButtonPickleCheck"
        Me.ButtonPickleCheck.Size = New System.Drawing.Size(160, 45)
        Me.ButtonPickleCheck.TabIndex = 0
        Me.ButtonPickleCheck.Text = "Check Pickle Switch"
        Me.ToolTip1.SetToolTip(Me.ButtonPickleCheck, "Perform a test of the Pickle Switch to confirm switch is functioning as expected.")
        Me.ButtonPickleCheck.UseVisualStyleBackColor = True
        'ComboBoxFilterArea
        Me.ComboBoxFilterArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilterArea.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxFilterArea.FormattingEnabled = True
        Me.ComboBoxFilterArea.Location = New System.Drawing.Point(87, 57)
        Me.ComboBoxFilterArea.Name = "ComboBoxFilterArea"
        Me.ComboBoxFilterArea.Size = New System.Drawing.Size(180, 26)
        Me.ComboBoxFilterArea.Sorted = True
        Me.ComboBoxFilterArea.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilterArea, "Select Area to filter list of cues.")
        'ComboBoxFilterCaliber
        Me.ComboBoxFilterCaliber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilterCaliber.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxFilterCaliber.FormattingEnabled = True
        Me.ComboBoxFilterCaliber.Location = New System.Drawing.Point(267, 57)
        Me.ComboBoxFilterCaliber.Name = "ComboBoxFilterCaliber"
        Me.ComboBoxFilterCaliber.Size = New System.Drawing.Size(120, 26)
        Me.ComboBoxFilterCaliber.Sorted = True
        Me.ComboBoxFilterCaliber.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilterCaliber, "Select Caliber to filter list of cues.")
        'ComboBoxFilterModule
        Me.ComboBoxFilterModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilterModule.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxFilterModule.FormattingEnabled = True
        Me.ComboBoxFilterModule.Location = New System.Drawing.Point(387, 57)
        Me.ComboBoxFilterModule.Name = "ComboBoxFilterModule"
        Me.ComboBoxFilterModule.Size = New System.Drawing.Size(59, 26)
        Me.ComboBoxFilterModule.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilterModule, "Select Module to filter list of cues.")
        'ComboBoxFilterSlat
        Me.ComboBoxFilterSlat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilterSlat.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxFilterSlat.FormattingEnabled = True
        Me.ComboBoxFilterSlat.Location = New System.Drawing.Point(446, 57)
        Me.ComboBoxFilterSlat.Name = "ComboBoxFilterSlat"
        Me.ComboBoxFilterSlat.Size = New System.Drawing.Size(59, 26)
        Me.ComboBoxFilterSlat.Sorted = True
        Me.ComboBoxFilterSlat.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilterSlat, "Select Slat to filter list of cues.")
        'ComboBoxFilterPin
        Me.ComboBoxFilterPin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilterPin.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxFilterPin.FormattingEnabled = True
        Me.ComboBoxFilterPin.Location = New System.Drawing.Point(505, 57)
        Me.ComboBoxFilterPin.Name = "ComboBoxFilterPin"
        Me.ComboBoxFilterPin.Size = New System.Drawing.Size(59, 26)
        Me.ComboBoxFilterPin.Sorted = True
        Me.ComboBoxFilterPin.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilterPin, "Select Pin to filter list of cues.")
        'ListViewDisableCues
        Me.ListViewDisableCues.CheckBoxes = True
        Me.ListViewDisableCues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Disable, Me.Area, Me.Caliber, Me.ModNum, Me.Slat, Me.Pin, Me.Effect})
        Me.ListViewDisableCues.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewDisableCues.GridLines = True
        Me.ListViewDisableCues.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewDisableCues.HideSelection = False
        Me.ListViewDisableCues.Location = New System.Drawing.Point(4, 83)
        Me.ListViewDisableCues.MultiSelect = False
        Me.ListViewDisableCues.Name = "ListViewDisableCues"
        Me.ListViewDisableCues.Size = New System.Drawing.Size(815, 300)
        Me.ListViewDisableCues.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewDisableCues.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.ListViewDisableCues, "All cues which match the selected filter criteria above.")
        Me.ListViewDisableCues.UseCompatibleStateImageBehavior = False
        Me.ListViewDisableCues.View = System.Windows.Forms.View.Details
        'Disable
        Me.Disable.Text = "Disable"
        Me.Disable.Width = 80
        'Area
        Me.Area.Text = "Area"
        Me.Area.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Area.Width = 180
        'Caliber
        Me.Caliber.Text = "Caliber"
        Me.Caliber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Caliber.Width = 120
        'ModNum
        Me.ModNum.Text = "Module"
        Me.ModNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ModNum.Width = 59
        'Slat
        Me.Slat.Text = "Slat"
        Me.Slat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Slat.Width = 59
        'Pin
        Me.Pin.Text = "Pin"
        Me.Pin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Pin.Width = 59
        'Effect
        Me.Effect.Text = "Effect"
        Me.Effect.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Effect.Width = 253
        'ButtonEnableAll
        Me.ButtonEnableAll.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEnableAll.Location = New System.Drawing.Point(8, 35)
        Me.ButtonEnableAll.Name = "ButtonEnableAll"
        Me.ButtonEnableAll.Size = New System.Drawing.Size(76, 24)
        Me.ButtonEnableAll.TabIndex = 24
        Me.ButtonEnableAll.Text = "Enable All"
        Me.ToolTip1.SetToolTip(Me.ButtonEnableAll, "Enables all cues which are displayed in the filtered cue list below.")
        Me.ButtonEnableAll.UseVisualStyleBackColor = True
        'ButtonDisableAll
        Me.ButtonDisableAll.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDisableAll.Location = New System.Drawing.Point(8, 59)
        Me.ButtonDisableAll.Name = "ButtonDisableAll"
        Me.ButtonDisableAll.Size = New System.Drawing.Size(76, 24)
        Me.ButtonDisableAll.TabIndex = 25
        Me.ButtonDisableAll.Text = "Disable All"
        Me.ToolTip1.SetToolTip(Me.ButtonDisableAll, "Disables all cues which are displayed in the filtered cue list below.")
        Me.ButtonDisableAll.UseVisualStyleBackColor = True
        'FLPSequenceLabels
        Me.FLPSequenceLabels.AutoScroll = True
        Me.FLPSequenceLabels.Location = New System.Drawing.Point(282, 0)
        Me.FLPSequenceLabels.Name = "FLPSequenceLabels"
        Me.FLPSequenceLabels.Size = New System.Drawing.Size(565, 74)
        Me.FLPSequenceLabels.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.FLPSequenceLabels, "Configured Sequences are displayed.  Each can be fired by clicking here.")
        'TPModuleFlowLayoutPanel
        Me.TPModuleFlowLayoutPanel.AutoScroll = True
        Me.TPModuleFlowLayoutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TPModuleFlowLayoutPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TPModuleFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPModuleFlowLayoutPanel.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPModuleFlowLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TPModuleFlowLayoutPanel.MaximumSize = New System.Drawing.Size(20000, 120)
        Me.TPModuleFlowLayoutPanel.MinimumSize = New System.Drawing.Size(4, TPSequenceLimit)
        Me.TPModuleFlowLayoutPanel.Name = "TPModuleFlowLayoutPanel"
        Me.TPModuleFlowLayoutPanel.Size = New System.Drawing.Size(740, 105)
        Me.TPModuleFlowLayoutPanel.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.TPModuleFlowLayoutPanel, "Module Panel - displayed modules which were identified as connected in the most re"& _
        "cent continuity test and those modules used in one ore more sequences.")
        'ButtonTPArm
        Me.ButtonTPArm.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonTPArm.Location = New System.Drawing.Point(4, 17)
        Me.ButtonTPArm.Margin = New System.Windows.Forms.Padding(1)
        Me.ButtonTPArm.Name = "ButtonTPArm"
        Me.ButtonTPArm.Size = New System.Drawing.Size(70, 28)
        Me.ButtonTPArm.TabIndex = 0
        Me.ButtonTPArm.Text = "Arm"
        Me.ToolTip1.SetToolTip(Me.ButtonTPArm, "ARM the software and modules for firing.  " & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "CIM ARM key must be set to ARM ON.")
        Me.ButtonTPArm.UseVisualStyleBackColor = True
        'ButtonTPDisarm
        Me.ButtonTPDisarm.Enabled = False
        Me.ButtonTPDisarm.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonTPDisarm.Location = New System.Drawing.Point(76, 17)
        Me.ButtonTPDisarm.Margin = New System.Windows.Forms.Padding(1)
        Me.ButtonTPDisarm.Name = "ButtonTPDisarm"
        Me.ButtonTPDisarm.Size = New System.Drawing.Size(70, 28)
        Me.ButtonTPDisarm.TabIndex = 1
        Me.ButtonTPDisarm.Text = "Disarm"
        Me.ToolTip1.SetToolTip(Me.ButtonTPDisarm, "Disarm software and modules." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "CIM key must be set to ARM OFF.")
        Me.ButtonTPDisarm.UseVisualStyleBackColor = True
        Me.ButtonTPDisarm.Visible = False
        'ButtonArmModules
        Me.ButtonArmModules.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonArmModules.Location = New System.Drawing.Point(14, 29)
        Me.ButtonArmModules.Name = "ButtonArmModules"
        Me.ButtonArmModules.Size = New System.Drawing.Size(91, 50)
        Me.ButtonArmModules.TabIndex = 0
        Me.ButtonArmModules.Text = "Arm System"
        Me.ToolTip1.SetToolTip(Me.ButtonArmModules, "ARM the software and modules for firing.  " & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "CIM ARM key must be set to ARM ON.")
        Me.ButtonArmModules.UseVisualStyleBackColor = True
        'ButtonDisarmModules
        Me.ButtonDisarmModules.Enabled = False
        Me.ButtonDisarmModules.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDisarmModules.Location = New System.Drawing.Point(TPSequenceLimit, 29)
        Me.ButtonDisarmModules.Name = "ButtonDisarmModules"
        Me.ButtonDisarmModules.Size = New System.Drawing.Size(91, 50)
        Me.ButtonDisarmModules.TabIndex = 1
        Me.ButtonDisarmModules.Text = "Disarm System"
        Me.ToolTip1.SetToolTip(Me.ButtonDisarmModules, "Disarm software and modules." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "CIM key must be set to ARM OFF.")
        Me.ButtonDisarmModules.UseVisualStyleBackColor = True
        Me.ButtonDisarmModules.Visible = False
        'ButtonSetStartTime
        Me.ButtonSetStartTime.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetStartTime.Location = New System.Drawing.Point(210, 20)
        Me.ButtonSetStartTime.Name = "ButtonSetStartTime"
        Me.ButtonSetStartTime.Size = New System.Drawing.Size(87, 50)
        Me.ButtonSetStartTime.TabIndex = 12
        Me.ButtonSetStartTime.Text = "Adjust Start Time"
        Me.ToolTip1.SetToolTip(Me.ButtonSetStartTime, "Click to adjust show start time." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "Enter new start time, then click again to Set Start Time.")
        Me.ButtonSetStartTime.UseVisualStyleBackColor = True
        'ButtonCancelSetTime
        Me.ButtonCancelSetTime.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancelSetTime.Location = New System.Drawing.Point(300, 20)
        Me.ButtonCancelSetTime.Name = "ButtonCancelSetTime"
        Me.ButtonCancelSetTime.Size = New System.Drawing.Size(62, 50)
        Me.ButtonCancelSetTime.TabIndex = 14
        Me.ButtonCancelSetTime.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.ButtonCancelSetTime, "Cancel the Show Start Time adjustment.")
        Me.ButtonCancelSetTime.UseVisualStyleBackColor = True
        Me.ButtonCancelSetTime.Visible = False
        'ButtonSysWideCont
        Me.ButtonSysWideCont.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSysWideCont.Location = New System.Drawing.Point(14, 5)
        Me.ButtonSysWideCont.Name = "ButtonSysWideCont"
        Me.ButtonSysWideCont.Size = New System.Drawing.Size(135, 60)
        Me.ButtonSysWideCont.TabIndex = 0
        Me.ButtonSysWideCont.Text = "System Wide Continuity Test"
        Me.ToolTip1.SetToolTip(Me.ButtonSysWideCont, "Check for all connected modules AND execute a " & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "full continuity test on each module found.")
        Me.ButtonSysWideCont.UseVisualStyleBackColor = True
        'ButtonDiscrepancySummary
        Me.ButtonDiscrepancySummary.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDiscrepancySummary.Location = New System.Drawing.Point(716, 8)
        Me.ButtonDiscrepancySummary.Name = "ButtonDiscrepancySummary"
        Me.ButtonDiscrepancySummary.Size = New System.Drawing.Size(TPSequenceLimit, 50)
        Me.ButtonDiscrepancySummary.TabIndex = 5
        Me.ButtonDiscrepancySummary.Text = "Discrepancy Summary"
        Me.ToolTip1.SetToolTip(Me.ButtonDiscrepancySummary, "Displays results of continuity test as connected/not connected." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "Results are shown for the sel"& _
        "ected module.")
        Me.ButtonDiscrepancySummary.UseVisualStyleBackColor = True
        'ButtonModOnly
        Me.ButtonModOnly.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonModOnly.Location = New System.Drawing.Point(11, 20)
        Me.ButtonModOnly.Name = "ButtonModOnly"
        Me.ButtonModOnly.Size = New System.Drawing.Size(TPSequenceLimit, 50)
        Me.ButtonModOnly.TabIndex = 1
        Me.ButtonModOnly.Text = "Connected Module Test"
        Me.ToolTip1.SetToolTip(Me.ButtonModOnly, resources.GetString("ButtonModOnly.ToolTip"))
        Me.ButtonModOnly.UseVisualStyleBackColor = True
        'ButtonIndModCont
        Me.ButtonIndModCont.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonIndModCont.Location = New System.Drawing.Point(115, 20)
        Me.ButtonIndModCont.Name = "ButtonIndModCont"
        Me.ButtonIndModCont.Size = New System.Drawing.Size(135, 50)
        Me.ButtonIndModCont.TabIndex = 2
        Me.ButtonIndModCont.Text = "Individual Module Continuity Test"
        Me.ToolTip1.SetToolTip(Me.ButtonIndModCont, "Execute continuity test on selected module only.")
        Me.ButtonIndModCont.UseVisualStyleBackColor = True
        'PictureBoxLogo
        Me.PictureBoxLogo.Image = Global.APEXApplication.My.Resources.Resources.ApexLogoProgress
        Me.PictureBoxLogo.Location = New System.Drawing.Point(566, 391)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(208, 161)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogo.TabIndex = 10
        Me.PictureBoxLogo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxLogo, "APEX Firing System by Landerio Pyrotechnics")
        'CheckBoxProtectSequenceCues
        Me.CheckBoxProtectSequenceCues.Checked = True
        Me.CheckBoxProtectSequenceCues.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxProtectSequenceCues.Font = New System.Drawing.Font("Calibri", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxProtectSequenceCues.Location = New System.Drawing.Point(171, 34)
        Me.CheckBoxProtectSequenceCues.Name = "CheckBoxProtectSequenceCues"
        Me.CheckBoxProtectSequenceCues.Size = New System.Drawing.Size(111, 38)
        Me.CheckBoxProtectSequenceCues.TabIndex = 42
        Me.CheckBoxProtectSequenceCues.Text = "Protect Sequence Cues"
        Me.CheckBoxProtectSequenceCues.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.CheckBoxProtectSequenceCues, "When selected, prevents manual firing of cues which are used in a Sequence.")
        Me.CheckBoxProtectSequenceCues.UseVisualStyleBackColor = True
        'LabelTPStopwatchDisplay
        Me.LabelTPStopwatchDisplay.AutoSize = True
        Me.LabelTPStopwatchDisplay.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTPStopwatchDisplay.Location = New System.Drawing.Point(158, 7)
        Me.LabelTPStopwatchDisplay.Name = "LabelTPStopwatchDisplay"
        Me.LabelTPStopwatchDisplay.Size = New System.Drawing.Size(68, 29)
        Me.LabelTPStopwatchDisplay.TabIndex = 43
        Me.LabelTPStopwatchDisplay.Text = "00:00"
        Me.LabelTPStopwatchDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.LabelTPStopwatchDisplay, "Touch Panel Stopwatch Dispaly.  Starts when first cue is fired.")
        'ButtonSequenceAbort
        Me.ButtonSequenceAbort.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSequenceAbort.Location = New System.Drawing.Point(16, 21)
        Me.ButtonSequenceAbort.Name = "ButtonSequenceAbort"
        Me.ButtonSequenceAbort.Size = New System.Drawing.Size(79, 63)
        Me.ButtonSequenceAbort.TabIndex = 0
        Me.ButtonSequenceAbort.Text = "Cancel Active Sequence"
        Me.ToolTip1.SetToolTip(Me.ButtonSequenceAbort, "Cancels firing of all sequences currently firing." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "Re-firing a canceled sequence will resume f" & _
        "iring " & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "the sequence at the point where it was cancelled.")
        Me.ButtonSequenceAbort.UseVisualStyleBackColor = True
        'ButtonTPStopwatchReset
        Me.ButtonTPStopwatchReset.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonTPStopwatchReset.Location = New System.Drawing.Point(230, 10)
        Me.ButtonTPStopwatchReset.Name = "ButtonTPStopwatchReset"
        Me.ButtonTPStopwatchReset.Size = New System.Drawing.Size(51, 23)
        Me.ButtonTPStopwatchReset.TabIndex = 45
        Me.ButtonTPStopwatchReset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.ButtonTPStopwatchReset, "Resets the Touch Panel Timer to zero")
        Me.ButtonTPStopwatchReset.UseVisualStyleBackColor = True
        'ButtonTPStopwatchStop
        Me.ButtonTPStopwatchStop.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonTPStopwatchStop.Location = New System.Drawing.Point(230, 7)
        Me.ButtonTPStopwatchStop.Name = "ButtonTPStopwatchStop"
        Me.ButtonTPStopwatchStop.Size = New System.Drawing.Size(50, 28)
        Me.ButtonTPStopwatchStop.TabIndex = 44
        Me.ButtonTPStopwatchStop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.ButtonTPStopwatchStop, "Stops the Touch Panel Timer")
        Me.ButtonTPStopwatchStop.UseVisualStyleBackColor = True
        'ButtonSkipAhead60
        Me.ButtonSkipAhead60.BackColor = System.Drawing.Color.LightCoral
        Me.ButtonSkipAhead60.Enabled = False
        Me.ButtonSkipAhead60.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSkipAhead60.Location = New System.Drawing.Point(748, 86)
        Me.ButtonSkipAhead60.Name = "ButtonSkipAhead60"
        Me.ButtonSkipAhead60.Size = New System.Drawing.Size(91, 49)
        Me.ButtonSkipAhead60.TabIndex = 19
        Me.ButtonSkipAhead60.Text = "Skip Ahead 60 Seconds"
        Me.ToolTip1.SetToolTip(Me.ButtonSkipAhead60, "Skip ahead by 15 seconds in the music being played" & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "and in the script being fired.")
        Me.ButtonSkipAhead60.UseVisualStyleBackColor = False
        'ButtonSkipAhead15
        Me.ButtonSkipAhead15.BackColor = System.Drawing.Color.LightCoral
        Me.ButtonSkipAhead15.Enabled = False
        Me.ButtonSkipAhead15.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSkipAhead15.Location = New System.Drawing.Point(658, 86)
        Me.ButtonSkipAhead15.Name = "ButtonSkipAhead15"
        Me.ButtonSkipAhead15.Size = New System.Drawing.Size(91, 49)
        Me.ButtonSkipAhead15.TabIndex = 18
        Me.ButtonSkipAhead15.Text = "Skip Ahead 15 Seconds"
        Me.ToolTip1.SetToolTip(Me.ButtonSkipAhead15, " Skip ahead by 15 seconds in the music being played" & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "and in the script being fired.")
        Me.ButtonSkipAhead15.UseVisualStyleBackColor = False
        'ButtonCancelFiring
        Me.ButtonCancelFiring.BackColor = System.Drawing.Color.LightCoral
        Me.ButtonCancelFiring.Enabled = False
        Me.ButtonCancelFiring.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancelFiring.Location = New System.Drawing.Point(443, 30)
        Me.ButtonCancelFiring.Name = "ButtonCancelFiring"
        Me.ButtonCancelFiring.Size = New System.Drawing.Size(105, 35)
        Me.ButtonCancelFiring.TabIndex = 7
        Me.ButtonCancelFiring.Text = "Cancel Firing"
        Me.ToolTip1.SetToolTip(Me.ButtonCancelFiring, "Cancel firing of the show.  FIRING CAN NOT BE RESUMED.")
        Me.ButtonCancelFiring.UseVisualStyleBackColor = False
        'ButtonPauseShow
        Me.ButtonPauseShow.Enabled = False
        Me.ButtonPauseShow.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPauseShow.Location = New System.Drawing.Point(246, 30)
        Me.ButtonPauseShow.Name = "ButtonPauseShow"
        Me.ButtonPauseShow.Size = New System.Drawing.Size(105, 35)
        Me.ButtonPauseShow.TabIndex = 6
        Me.ButtonPauseShow.Text = "Pause Show"
        Me.ToolTip1.SetToolTip(Me.ButtonPauseShow, "Pause firing of the show.  Firing can be resumed from from the point where the sh"& _
        "ow was paused.")
        Me.ButtonPauseShow.UseVisualStyleBackColor = True
        'ButtonFireShow
        Me.ButtonFireShow.Enabled = False
        Me.ButtonFireShow.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonFireShow.Location = New System.Drawing.Point(54, 20)
        Me.ButtonFireShow.Name = "ButtonFireShow"
        Me.ButtonFireShow.Size = New System.Drawing.Size(TPSequenceLimit, 50)
        Me.ButtonFireShow.TabIndex = 5
        Me.ButtonFireShow.Text = "Fire Show"
        Me.ToolTip1.SetToolTip(Me.ButtonFireShow, "Fire the Show.  A final confirmation prompt will be displayed.")
        Me.ButtonFireShow.UseVisualStyleBackColor = True
        'LabelFireTime
        Me.LabelFireTime.AutoSize = True
        Me.LabelFireTime.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFireTime.Location = New System.Drawing.Point(106, 27)
        Me.LabelFireTime.Name = "LabelFireTime"
        Me.LabelFireTime.Size = New System.Drawing.Size(74, 21)
        Me.LabelFireTime.TabIndex = 13
        Me.LabelFireTime.Text = "00:00:00"
        Me.ToolTip1.SetToolTip(Me.LabelFireTime, "Examples: 00:00:00 will start show from the beginning." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10) & "                  00:05:00 will start music and firing f" & _
        "rom the 5 minute point in the song/script.")
        'SaveAsShowFile
        Me.SaveAsShowFile.Font = New System.Drawing.Font("Calibri", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveAsShowFile.Location = New System.Drawing.Point(479, 12)
        Me.SaveAsShowFile.Name = "SaveAsShowFile"
        Me.SaveAsShowFile.Size = New System.Drawing.Size(110, 39)
        Me.SaveAsShowFile.TabIndex = 6
        Me.SaveAsShowFile.Text = "Save As"
        Me.ToolTip1.SetToolTip(Me.SaveAsShowFile, "Save the loaded script as a new .sho file.")
        Me.SaveAsShowFile.UseVisualStyleBackColor = True
        Me.SaveAsShowFile.Visible = False
        'SaveShowFile
        Me.SaveShowFile.Font = New System.Drawing.Font("Calibri", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveShowFile.Location = New System.Drawing.Point(363, 12)
        Me.SaveShowFile.Name = "SaveShowFile"
        Me.SaveShowFile.Size = New System.Drawing.Size(110, 39)
        Me.SaveShowFile.TabIndex = 5
        Me.SaveShowFile.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.SaveShowFile, "Save any loaded script edits made to the .sho file.")
        Me.SaveShowFile.UseVisualStyleBackColor = True
        Me.SaveShowFile.Visible = False
        'EditScript
        Me.EditScript.Font = New System.Drawing.Font("Calibri", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditScript.Location = New System.Drawing.Point(182, 12)
        Me.EditScript.Name = "EditScript"
        Me.EditScript.Size = New System.Drawing.Size(140, 39)
        Me.EditScript.TabIndex = 4
        Me.EditScript.Text = "Edit Script"
        Me.ToolTip1.SetToolTip(Me.EditScript, "Edit the loaded script")
        Me.EditScript.UseVisualStyleBackColor = True
        Me.EditScript.Visible = False
        'ClearScript
        Me.ClearScript.Font = New System.Drawing.Font("Calibri", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearScript.Location = New System.Drawing.Point(634, 12)
        Me.ClearScript.Name = "ClearScript"
        Me.ClearScript.Size = New System.Drawing.Size(140, 39)
        Me.ClearScript.TabIndex = 3
        Me.ClearScript.Text = "Clear Script"
        Me.ToolTip1.SetToolTip(Me.ClearScript, "Clear the loaded script.")
        Me.ClearScript.UseVisualStyleBackColor = True
        Me.ClearScript.Visible = False
        'OpenShow
        Me.OpenShow.Font = New System.Drawing.Font("Calibri", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenShow.Location = New System.Drawing.Point(10, 12)
        Me.OpenShow.Name = "OpenShow"
        Me.OpenShow.Size = New System.Drawing.Size(140, 39)
        Me.OpenShow.TabIndex = 1
        Me.OpenShow.Text = "Open Show File"
        Me.ToolTip1.SetToolTip(Me.OpenShow, "Open a Show File (.sho) script.")
        Me.OpenShow.UseVisualStyleBackColor = True
        'SetTestMusicTime
        Me.SetTestMusicTime.CustomFormat = "HH:mm:ss"
        Me.SetTestMusicTime.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetTestMusicTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.SetTestMusicTime.Location = New System.Drawing.Point(92, 75)
        Me.SetTestMusicTime.Name = "SetTestMusicTime"
        Me.SetTestMusicTime.ShowUpDown = True
        Me.SetTestMusicTime.Size = New System.Drawing.Size(90, 28)
        Me.SetTestMusicTime.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.SetTestMusicTime, "Set the time in the music track where playing will begin")
        Me.SetTestMusicTime.Value = New Date(2015, 1, 29, 0, 0, 0, 0)
        'ButtonTMPause
        Me.ButtonTMPause.Location = New System.Drawing.Point(103, 31)
        Me.ButtonTMPause.Name = "ButtonTMPause"
        Me.ButtonTMPause.Size = New System.Drawing.Size(80, 34)
        Me.ButtonTMPause.TabIndex = 3
        Me.ButtonTMPause.Text = "Pause"
        Me.ToolTip1.SetToolTip(Me.ButtonTMPause, "Pause music test.")
        Me.ButtonTMPause.UseVisualStyleBackColor = True
        'ButtonTMPlay
        Me.ButtonTMPlay.Location = New System.Drawing.Point(7, 31)
        Me.ButtonTMPlay.Name = "ButtonTMPlay"
        Me.ButtonTMPlay.Size = New System.Drawing.Size(80, 34)
        Me.ButtonTMPlay.TabIndex = 2
        Me.ButtonTMPlay.Text = "Play"
        Me.ToolTip1.SetToolTip(Me.ButtonTMPlay, "Play music in the currently loaded script (music only)")
        Me.ButtonTMPlay.UseVisualStyleBackColor = True
        'ComboBoxFilterEffect
        Me.ComboBoxFilterEffect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilterEffect.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxFilterEffect.FormattingEnabled = True
        Me.ComboBoxFilterEffect.Location = New System.Drawing.Point(564, 57)
        Me.ComboBoxFilterEffect.Name = "ComboBoxFilterEffect"
        Me.ComboBoxFilterEffect.Size = New System.Drawing.Size(255, 26)
        Me.ComboBoxFilterEffect.Sorted = True
        Me.ComboBoxFilterEffect.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilterEffect, "Select Description to filter list of cues.")
        'TextBoxFilterEffect
        Me.TextBoxFilterEffect.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxFilterEffect.Location = New System.Drawing.Point(564, 30)
        Me.TextBoxFilterEffect.Name = "TextBoxFilterEffect"
        Me.TextBoxFilterEffect.Size = New System.Drawing.Size(255, 26)
        Me.TextBoxFilterEffect.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.TextBoxFilterEffect, "Enter text to further filter the listed cues.")
        'tmrFireTimeDisplay
        Me.tmrFireTimeDisplay.Interval = 300
        'PanelInfo
        Me.PanelInfo.Controls.Add(Me.LabelErrorDisplay)
        Me.PanelInfo.Controls.Add(Me.PanelCIMStatus)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInfo.Location = New System.Drawing.Point(0, 0)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(864, 41)
        Me.PanelInfo.TabIndex = 1
        'LabelErrorDisplay
        Me.LabelErrorDisplay.AutoSize = True
        Me.LabelErrorDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelErrorDisplay.Location = New System.Drawing.Point(230, 12)
        Me.LabelErrorDisplay.Name = "LabelErrorDisplay"
        Me.LabelErrorDisplay.Size = New System.Drawing.Size(0, 17)
        Me.LabelErrorDisplay.TabIndex = 2
        'PanelCIMStatus
        Me.PanelCIMStatus.BackColor = System.Drawing.Color.Red
        Me.PanelCIMStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelCIMStatus.Controls.Add(Me.LabelCIMStatus)
        Me.PanelCIMStatus.Location = New System.Drawing.Point(6, 6)
        Me.PanelCIMStatus.Name = "PanelCIMStatus"
        Me.PanelCIMStatus.Size = New System.Drawing.Size(210, 30)
        Me.PanelCIMStatus.TabIndex = 1
        'LabelCIMStatus
        Me.LabelCIMStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelCIMStatus.AutoSize = True
        Me.LabelCIMStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCIMStatus.Location = New System.Drawing.Point(0, 4)
        Me.LabelCIMStatus.Name = "LabelCIMStatus"
        Me.LabelCIMStatus.Size = New System.Drawing.Size(203, 20)
        Me.LabelCIMStatus.TabIndex = 1
        Me.LabelCIMStatus.Text = "USB CIM: Disconnected"
        Me.LabelCIMStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TimerCIMConnection
        Me.TimerCIMConnection.Interval = 2000
        'TimerTouchPanelFire
        Me.TimerTouchPanelFire.Interval = 200
        'TabPageTools
        Me.TabPageTools.Controls.Add(Me.PanelDisable)
        Me.TabPageTools.Controls.Add(Me.Panel7)
        Me.TabPageTools.Controls.Add(Me.Panel6)
        Me.TabPageTools.Controls.Add(Me.LabelAbout)
        Me.TabPageTools.Controls.Add(Me.Panel2)
        Me.TabPageTools.Controls.Add(Me.Panel1)
        Me.TabPageTools.Location = New System.Drawing.Point(4, 45)
        Me.TabPageTools.Name = "TabPageTools"
        Me.TabPageTools.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTools.Size = New System.Drawing.Size(856, 571)
        Me.TabPageTools.TabIndex = 4
        Me.TabPageTools.Text = "Tools"
        Me.TabPageTools.UseVisualStyleBackColor = True
        'PanelDisable
        Me.PanelDisable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelDisable.Controls.Add(Me.TextBoxFilterEffect)
        Me.PanelDisable.Controls.Add(Me.ComboBoxFilterEffect)
        Me.PanelDisable.Controls.Add(Me.LabelFilterEffect)
        Me.PanelDisable.Controls.Add(Me.ButtonDisableAll)
        Me.PanelDisable.Controls.Add(Me.ButtonEnableAll)
        Me.PanelDisable.Controls.Add(Me.ListViewDisableCues)
        Me.PanelDisable.Controls.Add(Me.LabelFilterCaliber)
        Me.PanelDisable.Controls.Add(Me.LabelFilterModule)
        Me.PanelDisable.Controls.Add(Me.LabelFilterArea)
        Me.PanelDisable.Controls.Add(Me.ComboBoxFilterPin)
        Me.PanelDisable.Controls.Add(Me.ComboBoxFilterSlat)
        Me.PanelDisable.Controls.Add(Me.ComboBoxFilterModule)
        Me.PanelDisable.Controls.Add(Me.ComboBoxFilterCaliber)
        Me.PanelDisable.Controls.Add(Me.ComboBoxFilterArea)
        Me.PanelDisable.Location = New System.Drawing.Point(18, 150)
        Me.PanelDisable.Name = "PanelDisable"
        Me.PanelDisable.Size = New System.Drawing.Size(829, 390)
        Me.PanelDisable.TabIndex = 9
        'LabelFilterEffect
        Me.LabelFilterEffect.AutoSize = True
        Me.LabelFilterEffect.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFilterEffect.Location = New System.Drawing.Point(625, 7)
        Me.LabelFilterEffect.Name = "LabelFilterEffect"
        Me.LabelFilterEffect.Size = New System.Drawing.Size(135, 21)
        Me.LabelFilterEffect.TabIndex = 26
        Me.LabelFilterEffect.Text = "Effect Description"
        Me.LabelFilterEffect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LabelFilterCaliber
        Me.LabelFilterCaliber.AutoSize = True
        Me.LabelFilterCaliber.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFilterCaliber.Location = New System.Drawing.Point(303, 34)
        Me.LabelFilterCaliber.Name = "LabelFilterCaliber"
        Me.LabelFilterCaliber.Size = New System.Drawing.Size(59, 21)
        Me.LabelFilterCaliber.TabIndex = 22
        Me.LabelFilterCaliber.Text = "Caliber"
        Me.LabelFilterCaliber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LabelFilterModule
        Me.LabelFilterModule.AutoSize = True
        Me.LabelFilterModule.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFilterModule.Location = New System.Drawing.Point(384, 34)
        Me.LabelFilterModule.Name = "LabelFilterModule"
        Me.LabelFilterModule.Size = New System.Drawing.Size(171, 21)
        Me.LabelFilterModule.TabIndex = 21
        Me.LabelFilterModule.Text = "Module —  Slat  —  Pin"
        Me.LabelFilterModule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LabelFilterArea
        Me.LabelFilterArea.AutoSize = True
        Me.LabelFilterArea.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFilterArea.Location = New System.Drawing.Point(162, 34)
        Me.LabelFilterArea.Name = "LabelFilterArea"
        Me.LabelFilterArea.Size = New System.Drawing.Size(43, 21)
        Me.LabelFilterArea.TabIndex = 18
        Me.LabelFilterArea.Text = "Area"
        Me.LabelFilterArea.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Panel7
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.ButtonPickleCheck)
        Me.Panel7.Location = New System.Drawing.Point(645, 80)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(197, 65)
        Me.Panel7.TabIndex = 8
        'Panel6
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.ButtonSeqBuilder)
        Me.Panel6.Location = New System.Drawing.Point(645, 10)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(197, 65)
        Me.Panel6.TabIndex = 7
        'LabelAbout
        Me.LabelAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelAbout.AutoSize = True
        Me.LabelAbout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelAbout.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAbout.Location = New System.Drawing.Point(656, 542)
        Me.LabelAbout.Name = "LabelAbout"
        Me.LabelAbout.Padding = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.LabelAbout.Size = New System.Drawing.Size(191, 27)
        Me.LabelAbout.TabIndex = 5
        Me.LabelAbout.Text = "About APEX Firing Software"
        Me.LabelAbout.UseCompatibleTextRendering = True
        'Panel2
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.ComboBoxModBType)
        Me.Panel2.Controls.Add(Me.ButtonModSwap)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.TextBoxModNumB)
        Me.Panel2.Controls.Add(Me.LabelModSwapB)
        Me.Panel2.Controls.Add(Me.ComboBoxModA)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.LabelModSwapA)
        Me.Panel2.Controls.Add(Me.LabelModSwap)
        Me.Panel2.Location = New System.Drawing.Point(265, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(338, 135)
        Me.Panel2.TabIndex = 4
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(83, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 21)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Type"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LabelModSwapB
        Me.LabelModSwapB.AutoSize = True
        Me.LabelModSwapB.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelModSwapB.Location = New System.Drawing.Point(3, 82)
        Me.LabelModSwapB.Name = "LabelModSwapB"
        Me.LabelModSwapB.Size = New System.Drawing.Size(79, 21)
        Me.LabelModSwapB.TabIndex = 14
        Me.LabelModSwapB.Text = "Module B"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(103, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 21)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "#"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LabelModSwapA
        Me.LabelModSwapA.AutoSize = True
        Me.LabelModSwapA.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelModSwapA.Location = New System.Drawing.Point(3, 36)
        Me.LabelModSwapA.Name = "LabelModSwapA"
        Me.LabelModSwapA.Size = New System.Drawing.Size(79, 21)
        Me.LabelModSwapA.TabIndex = 5
        Me.LabelModSwapA.Text = "Module A"
        'LabelModSwap
        Me.LabelModSwap.AutoSize = True
        Me.LabelModSwap.Location = New System.Drawing.Point(102, 0)
        Me.LabelModSwap.Name = "LabelModSwap"
        Me.LabelModSwap.Size = New System.Drawing.Size(131, 26)
        Me.LabelModSwap.TabIndex = 1
        Me.LabelModSwap.Text = "Module Swap"
        'Panel1
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LabelTestMusicPlayTime)
        Me.Panel1.Controls.Add(Me.LabelTMUnits)
        Me.Panel1.Controls.Add(Me.LabelTMStartTime)
        Me.Panel1.Controls.Add(Me.SetTestMusicTime)
        Me.Panel1.Controls.Add(Me.ButtonTMPause)
        Me.Panel1.Controls.Add(Me.ButtonTMPlay)
        Me.Panel1.Controls.Add(Me.LabelTestMusic)
        Me.Panel1.Location = New System.Drawing.Point(18, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(208, 135)
        Me.Panel1.TabIndex = 2
        'LabelTestMusicPlayTime
        Me.LabelTestMusicPlayTime.AutoSize = True
        Me.LabelTestMusicPlayTime.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTestMusicPlayTime.Location = New System.Drawing.Point(95, 80)
        Me.LabelTestMusicPlayTime.Name = "LabelTestMusicPlayTime"
        Me.LabelTestMusicPlayTime.Size = New System.Drawing.Size(65, 19)
        Me.LabelTestMusicPlayTime.TabIndex = 13
        Me.LabelTestMusicPlayTime.Text = "00:00:00"
        Me.LabelTestMusicPlayTime.Visible = False
        'LabelTMUnits
        Me.LabelTMUnits.AutoSize = True
        Me.LabelTMUnits.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTMUnits.Location = New System.Drawing.Point(88, 104)
        Me.LabelTMUnits.Name = "LabelTMUnits"
        Me.LabelTMUnits.Size = New System.Drawing.Size(89, 19)
        Me.LabelTMUnits.TabIndex = 12
        Me.LabelTMUnits.Text = "(Hr:Min:Sec)"
        Me.LabelTMUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LabelTMStartTime
        Me.LabelTMStartTime.AutoSize = True
        Me.LabelTMStartTime.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTMStartTime.Location = New System.Drawing.Point(6, 78)
        Me.LabelTMStartTime.Name = "LabelTMStartTime"
        Me.LabelTMStartTime.Size = New System.Drawing.Size(83, 21)
        Me.LabelTMStartTime.TabIndex = 5
        Me.LabelTMStartTime.Text = "Start Time"
        'LabelTestMusic
        Me.LabelTestMusic.AutoSize = True
        Me.LabelTestMusic.Location = New System.Drawing.Point(48, 0)
        Me.LabelTestMusic.Name = "LabelTestMusic"
        Me.LabelTestMusic.Size = New System.Drawing.Size(102, 26)
        Me.LabelTestMusic.TabIndex = 1
        Me.LabelTestMusic.Text = "Test Music"
        'TabPageTouchPanel
        Me.TabPageTouchPanel.Controls.Add(Me.TPModuleDetailPanel)
        Me.TabPageTouchPanel.Controls.Add(Me.TPSplitter1)
        Me.TabPageTouchPanel.Controls.Add(Me.GroupBox8)
        Me.TabPageTouchPanel.Controls.Add(Me.PanelMiddleGroup)
        Me.TabPageTouchPanel.Controls.Add(Me.Panel4)
        Me.TabPageTouchPanel.Location = New System.Drawing.Point(4, 45)
        Me.TabPageTouchPanel.Name = "TabPageTouchPanel"
        Me.TabPageTouchPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTouchPanel.Size = New System.Drawing.Size(856, 571)
        Me.TabPageTouchPanel.TabIndex = 3
        Me.TabPageTouchPanel.Text = "Touch Panel"
        Me.TabPageTouchPanel.UseVisualStyleBackColor = True
        'TPSplitter1
        Me.TPSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TPSplitter1.Location = New System.Drawing.Point(3, 183)
        Me.TPSplitter1.Name = "TPSplitter1"
        Me.TPSplitter1.Size = New System.Drawing.Size(850, 5)
        Me.TPSplitter1.TabIndex = 21
        Me.TPSplitter1.TabStop = False
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.LabelTPArmStatus)
        Me.GroupBox8.Controls.Add(Me.ButtonTPDisarm)
        Me.GroupBox8.Controls.Add(Me.ButtonTPArm)
        Me.GroupBox8.Location = New System.Drawing.Point(8, -7)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(150, 76)
        Me.GroupBox8.TabIndex = 20
        Me.GroupBox8.TabStop = False
        'LabelTPArmStatus
        Me.LabelTPArmStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTPArmStatus.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTPArmStatus.Location = New System.Drawing.Point(5, 46)
        Me.LabelTPArmStatus.Name = "LabelTPArmStatus"
        Me.LabelTPArmStatus.Size = New System.Drawing.Size(140, 25)
        Me.LabelTPArmStatus.TabIndex = 8
        Me.LabelTPArmStatus.Text = "System Disarmed"
        Me.LabelTPArmStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'PanelMiddleGroup
        Me.PanelMiddleGroup.Controls.Add(Me.TPModuleFlowLayoutPanel)
        Me.PanelMiddleGroup.Controls.Add(Me.PanelForSeqAbort)
        Me.PanelMiddleGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMiddleGroup.Location = New System.Drawing.Point(3, 78)
        Me.PanelMiddleGroup.MinimumSize = New System.Drawing.Size(4, TPSequenceLimit)
        Me.PanelMiddleGroup.Name = "PanelMiddleGroup"
        Me.PanelMiddleGroup.Size = New System.Drawing.Size(850, 105)
        Me.PanelMiddleGroup.TabIndex = 0
        'PanelForSeqAbort
        Me.PanelForSeqAbort.Controls.Add(Me.ButtonSequenceAbort)
        Me.PanelForSeqAbort.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelForSeqAbort.Location = New System.Drawing.Point(740, 0)
        Me.PanelForSeqAbort.Name = "PanelForSeqAbort"
        Me.PanelForSeqAbort.Size = New System.Drawing.Size(110, 105)
        Me.PanelForSeqAbort.TabIndex = 0
        'Panel4
        Me.Panel4.Controls.Add(Me.ButtonTPStopwatchReset)
        Me.Panel4.Controls.Add(Me.ButtonTPStopwatchStop)
        Me.Panel4.Controls.Add(Me.CheckBoxProtectSequenceCues)
        Me.Panel4.Controls.Add(Me.FLPSequenceLabels)
        Me.Panel4.Controls.Add(Me.LabelTPStopwatchDisplay)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(850, 75)
        Me.Panel4.TabIndex = 13
        'TabPageFire
        Me.TabPageFire.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabPageFire.Controls.Add(Me.ListViewFireCueInfo)
        Me.TabPageFire.Controls.Add(Me.PanelFireBorderBottom)
        Me.TabPageFire.Controls.Add(Me.PanelFireBorderLeft)
        Me.TabPageFire.Controls.Add(Me.PanelFireBorderTop)
        Me.TabPageFire.Controls.Add(Me.Panel3)
        Me.TabPageFire.Location = New System.Drawing.Point(4, 45)
        Me.TabPageFire.Name = "TabPageFire"
        Me.TabPageFire.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFire.Size = New System.Drawing.Size(856, 571)
        Me.TabPageFire.TabIndex = 2
        Me.TabPageFire.Text = "Fire Show"
        Me.TabPageFire.UseVisualStyleBackColor = True
        'ListViewFireCueInfo
        Me.ListViewFireCueInfo.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.ListViewFireCueInfo.AutoArrange = False
        Me.ListViewFireCueInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FireTimeHeader, Me.FireCueHeader, Me.FireCaliberHeader, Me.FireEffectHeader})
        Me.ListViewFireCueInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.ListViewFireCueInfo.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewFireCueInfo.Location = New System.Drawing.Point(53, 170)
        Me.ListViewFireCueInfo.Name = "ListViewFireCueInfo"
        Me.ListViewFireCueInfo.Size = New System.Drawing.Size(768, 378)
        Me.ListViewFireCueInfo.TabIndex = 22
        Me.ListViewFireCueInfo.UseCompatibleStateImageBehavior = False
        Me.ListViewFireCueInfo.View = System.Windows.Forms.View.Details
        'FireTimeHeader
        Me.FireTimeHeader.Text = "Fire Time"
        Me.FireTimeHeader.Width = 106
        'FireCueHeader
        Me.FireCueHeader.Text = "Fire Cue"
        Me.FireCueHeader.Width = 128
        'FireCaliberHeader
        Me.FireCaliberHeader.Text = "Caliber"
        Me.FireCaliberHeader.Width = 64
        'FireEffectHeader
        Me.FireEffectHeader.Text = "Effect"
        Me.FireEffectHeader.Width = 428
        'PanelFireBorderBottom
        Me.PanelFireBorderBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelFireBorderBottom.Location = New System.Drawing.Point(53, 548)
        Me.PanelFireBorderBottom.Name = "PanelFireBorderBottom"
        Me.PanelFireBorderBottom.Size = New System.Drawing.Size(800, 20)
        Me.PanelFireBorderBottom.TabIndex = 20
        'PanelFireBorderLeft
        Me.PanelFireBorderLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelFireBorderLeft.Location = New System.Drawing.Point(3, 170)
        Me.PanelFireBorderLeft.Name = "PanelFireBorderLeft"
        Me.PanelFireBorderLeft.Size = New System.Drawing.Size(50, 398)
        Me.PanelFireBorderLeft.TabIndex = 18
        'PanelFireBorderTop
        Me.PanelFireBorderTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFireBorderTop.Location = New System.Drawing.Point(3, 150)
        Me.PanelFireBorderTop.Name = "PanelFireBorderTop"
        Me.PanelFireBorderTop.Size = New System.Drawing.Size(850, 20)
        Me.PanelFireBorderTop.TabIndex = 17
        'Panel3
        Me.Panel3.Controls.Add(Me.ButtonSkipAhead60)
        Me.Panel3.Controls.Add(Me.ButtonSkipAhead15)
        Me.Panel3.Controls.Add(Me.GroupBox5)
        Me.Panel3.Controls.Add(Me.GroupBox4)
        Me.Panel3.Controls.Add(Me.GroupBox3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(850, 147)
        Me.Panel3.TabIndex = 16
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.ButtonCancelFiring)
        Me.GroupBox5.Controls.Add(Me.ButtonPauseShow)
        Me.GroupBox5.Controls.Add(Me.ButtonFireShow)
        Me.GroupBox5.Location = New System.Drawing.Point(238, -1)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(607, 78)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.ButtonCancelSetTime)
        Me.GroupBox4.Controls.Add(Me.LabelFireTime)
        Me.GroupBox4.Controls.Add(Me.ButtonSetStartTime)
        Me.GroupBox4.Controls.Add(Me.LabelFireTimeHeading)
        Me.GroupBox4.Controls.Add(Me.SetFireTime)
        Me.GroupBox4.Controls.Add(Me.LabelFireTimeUnits)
        Me.GroupBox4.Location = New System.Drawing.Point(238, 66)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(607, 79)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        'LabelFireTimeHeading
        Me.LabelFireTimeHeading.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFireTimeHeading.Location = New System.Drawing.Point(12, 18)
        Me.LabelFireTimeHeading.Name = "LabelFireTimeHeading"
        Me.LabelFireTimeHeading.Size = New System.Drawing.Size(90, 57)
        Me.LabelFireTimeHeading.TabIndex = 10
        Me.LabelFireTimeHeading.Text = "Show Start Time"
        Me.LabelFireTimeHeading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'SetFireTime
        Me.SetFireTime.CustomFormat = "HH:mm:ss"
        Me.SetFireTime.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetFireTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.SetFireTime.Location = New System.Drawing.Point(108, 20)
        Me.SetFireTime.Name = "SetFireTime"
        Me.SetFireTime.ShowUpDown = True
        Me.SetFireTime.Size = New System.Drawing.Size(96, 28)
        Me.SetFireTime.TabIndex = 9
        Me.SetFireTime.Value = New Date(2015, 1, 17, 0, 0, 0, 0)
        Me.SetFireTime.Visible = False
        'LabelFireTimeUnits
        Me.LabelFireTimeUnits.AutoSize = True
        Me.LabelFireTimeUnits.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFireTimeUnits.Location = New System.Drawing.Point(104, 49)
        Me.LabelFireTimeUnits.Name = "LabelFireTimeUnits"
        Me.LabelFireTimeUnits.Size = New System.Drawing.Size(89, 19)
        Me.LabelFireTimeUnits.TabIndex = 11
        Me.LabelFireTimeUnits.Text = "(Hr:Min:Sec)"
        Me.LabelFireTimeUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.LabelArmStatus)
        Me.GroupBox3.Controls.Add(Me.ButtonDisarmModules)
        Me.GroupBox3.Controls.Add(Me.ButtonArmModules)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(208, 144)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        'LabelArmStatus
        Me.LabelArmStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelArmStatus.Location = New System.Drawing.Point(15, 85)
        Me.LabelArmStatus.Name = "LabelArmStatus"
        Me.LabelArmStatus.Size = New System.Drawing.Size(176, 41)
        Me.LabelArmStatus.TabIndex = 8
        Me.LabelArmStatus.Text = "System Disarmed"
        Me.LabelArmStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TabPageContinuity
        Me.TabPageContinuity.Controls.Add(Me.ModuleDetailPanel)
        Me.TabPageContinuity.Controls.Add(Me.Splitter1)
        Me.TabPageContinuity.Controls.Add(Me.ModuleFlowLayoutPanel)
        Me.TabPageContinuity.Controls.Add(Me.PanelButtons)
        Me.TabPageContinuity.Location = New System.Drawing.Point(4, 45)
        Me.TabPageContinuity.Name = "TabPageContinuity"
        Me.TabPageContinuity.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageContinuity.Size = New System.Drawing.Size(856, 571)
        Me.TabPageContinuity.TabIndex = 1
        Me.TabPageContinuity.Text = "Continuity"
        Me.TabPageContinuity.UseVisualStyleBackColor = True
        'Splitter1
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 173)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(850, 5)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        'ModuleFlowLayoutPanel
        Me.ModuleFlowLayoutPanel.AutoScroll = True
        Me.ModuleFlowLayoutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ModuleFlowLayoutPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ModuleFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ModuleFlowLayoutPanel.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModuleFlowLayoutPanel.Location = New System.Drawing.Point(3, 73)
        Me.ModuleFlowLayoutPanel.MaximumSize = New System.Drawing.Size(20000, 120)
        Me.ModuleFlowLayoutPanel.MinimumSize = New System.Drawing.Size(4, TPSequenceLimit)
        Me.ModuleFlowLayoutPanel.Name = "ModuleFlowLayoutPanel"
        Me.ModuleFlowLayoutPanel.Size = New System.Drawing.Size(850, TPSequenceLimit)
        Me.ModuleFlowLayoutPanel.TabIndex = 3
        'PanelButtons
        Me.PanelButtons.Controls.Add(Me.GroupBox2)
        Me.PanelButtons.Controls.Add(Me.GroupBox1)
        Me.PanelButtons.Controls.Add(Me.ButtonDiscrepancySummary)
        Me.PanelButtons.Controls.Add(Me.ModulePanel1)
        Me.PanelButtons.Controls.Add(Me.ButtonSysWideCont)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelButtons.Location = New System.Drawing.Point(3, 3)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(850, 70)
        Me.PanelButtons.TabIndex = 0
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.RadioBScriptCompResults)
        Me.GroupBox2.Controls.Add(Me.RadioBContOnlyResults)
        Me.GroupBox2.Location = New System.Drawing.Point(434, -9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(265, 71)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        'RadioBScriptCompResults
        Me.RadioBScriptCompResults.AutoSize = True
        Me.RadioBScriptCompResults.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioBScriptCompResults.Location = New System.Drawing.Point(12, 42)
        Me.RadioBScriptCompResults.Name = "RadioBScriptCompResults"
        Me.RadioBScriptCompResults.Size = New System.Drawing.Size(249, 23)
        Me.RadioBScriptCompResults.TabIndex = 7
        Me.RadioBScriptCompResults.Text = "Continuity With Script Comparison"
        Me.RadioBScriptCompResults.UseVisualStyleBackColor = True
        'RadioBContOnlyResults
        Me.RadioBContOnlyResults.AutoSize = True
        Me.RadioBContOnlyResults.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioBContOnlyResults.Location = New System.Drawing.Point(12, 19)
        Me.RadioBContOnlyResults.Name = "RadioBContOnlyResults"
        Me.RadioBContOnlyResults.Size = New System.Drawing.Size(179, 23)
        Me.RadioBContOnlyResults.TabIndex = 6
        Me.RadioBContOnlyResults.Text = "Continuity Results Only"
        Me.RadioBContOnlyResults.UseVisualStyleBackColor = True
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.ButtonIndModCont)
        Me.GroupBox1.Controls.Add(Me.ButtonModOnly)
        Me.GroupBox1.Location = New System.Drawing.Point(163, -11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 77)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        'ModulePanel1
        Me.ModulePanel1.Controls.Add(Me.ModuleLabel)
        Me.ModulePanel1.Controls.Add(Me.ModulePictureBox)
        Me.ModulePanel1.Location = New System.Drawing.Point(265, 70)
        Me.ModulePanel1.Name = "ModulePanel1"
        Me.ModulePanel1.Size = New System.Drawing.Size(120, TPSequenceLimit)
        Me.ModulePanel1.TabIndex = 4
        'ModuleLabel
        Me.ModuleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ModuleLabel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModuleLabel.Location = New System.Drawing.Point(0, 0)
        Me.ModuleLabel.Name = "ModuleLabel"
        Me.ModuleLabel.Size = New System.Drawing.Size(120, 30)
        Me.ModuleLabel.TabIndex = 2
        Me.ModuleLabel.Text = "Module X"
        Me.ModuleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'ModulePictureBox
        Me.ModulePictureBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ModulePictureBox.Image = CType(resources.GetObject("ModulePictureBox.Image"), System.Drawing.Image)
        Me.ModulePictureBox.Location = New System.Drawing.Point(0, 30)
        Me.ModulePictureBox.Name = "ModulePictureBox"
        Me.ModulePictureBox.Size = New System.Drawing.Size(120, 70)
        Me.ModulePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ModulePictureBox.TabIndex = 1
        Me.ModulePictureBox.TabStop = False
        Me.ModulePictureBox.Tag = "test"
        'TabPageScript
        Me.TabPageScript.BackColor = System.Drawing.Color.Transparent
        Me.TabPageScript.Controls.Add(Me.ShowScript)
        Me.TabPageScript.Controls.Add(Me.ScriptMessageBox)
        Me.TabPageScript.Controls.Add(Me.lblFileName)
        Me.TabPageScript.Controls.Add(Me.SaveAsShowFile)
        Me.TabPageScript.Controls.Add(Me.SaveShowFile)
        Me.TabPageScript.Controls.Add(Me.EditScript)
        Me.TabPageScript.Controls.Add(Me.ClearScript)
        Me.TabPageScript.Controls.Add(Me.ShowErrors)
        Me.TabPageScript.Controls.Add(Me.OpenShow)
        Me.TabPageScript.Controls.Add(Me.PictureBoxLogo)
        Me.TabPageScript.Location = New System.Drawing.Point(4, 45)
        Me.TabPageScript.Name = "TabPageScript"
        Me.TabPageScript.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageScript.Size = New System.Drawing.Size(856, 571)
        Me.TabPageScript.TabIndex = 0
        Me.TabPageScript.Text = "Script"
        Me.TabPageScript.UseVisualStyleBackColor = True
        'ShowScript
        Me.ShowScript.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowScript.FormattingEnabled = True
        Me.ShowScript.ItemHeight = 19
        Me.ShowScript.Location = New System.Drawing.Point(10, 145)
        Me.ShowScript.Name = "ShowScript"
        Me.ShowScript.Size = New System.Drawing.Size(764, 384)
        Me.ShowScript.TabIndex = 0
        Me.ShowScript.Visible = False
        'ScriptMessageBox
        Me.ScriptMessageBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ScriptMessageBox.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScriptMessageBox.FormattingEnabled = True
        Me.ScriptMessageBox.ItemHeight = 26
        Me.ScriptMessageBox.Items.AddRange(New Object() {"Click the ""Open Show File"" button if you would like to open a .SHO file.", " ", "Click the ""Continuity"" tab to test continuity, with or without a .SHO file compar" & _
                        "ison.", " ", "Once a valid .SHO file is opened, click the ""Fire Show"" tab to shoot the show.", " "})
        Me.ScriptMessageBox.Location = New System.Drawing.Point(12, 80)
        Me.ScriptMessageBox.Name = "ScriptMessageBox"
        Me.ScriptMessageBox.Size = New System.Drawing.Size(763, 312)
        Me.ScriptMessageBox.TabIndex = 9
        'lblFileName
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(10, 533)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(140, 19)
        Me.lblFileName.TabIndex = 7
        Me.lblFileName.Text = "No Sho File Loaded"
        'ShowErrors
        Me.ShowErrors.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowErrors.FormattingEnabled = True
        Me.ShowErrors.HorizontalScrollbar = True
        Me.ShowErrors.ItemHeight = 18
        Me.ShowErrors.Location = New System.Drawing.Point(10, 59)
        Me.ShowErrors.Name = "ShowErrors"
        Me.ShowErrors.Size = New System.Drawing.Size(764, 76)
        Me.ShowErrors.TabIndex = 2
        Me.ShowErrors.Visible = False
        'TabControl1
        Me.TabControl1.Controls.Add(Me.TabPageScript)
        Me.TabControl1.Controls.Add(Me.TabPageContinuity)
        Me.TabControl1.Controls.Add(Me.TabPageFire)
        Me.TabControl1.Controls.Add(Me.TabPageTouchPanel)
        Me.TabControl1.Controls.Add(Me.TabPageTools)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 41)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(15, 8)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(864, 620)
        Me.TabControl1.TabIndex = 0
        'TimerTouchPanelDisplay
        Me.TimerTouchPanelDisplay.Interval = 300
        'TmrTestMusic
        Me.TmrTestMusic.Interval = 300
        'TimerEffectFilter
        Me.TimerEffectFilter.Interval = 500
        'ModuleDetailPanel
        Me.ModuleDetailPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ModuleDetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ModuleDetailPanel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModuleDetailPanel.Location = New System.Drawing.Point(3, 178)
        Me.ModuleDetailPanel.Name = "ModuleDetailPanel"
        Me.ModuleDetailPanel.Size = New System.Drawing.Size(850, 390)
        Me.ModuleDetailPanel.TabIndex = 12
        'TPModuleDetailPanel
        Me.TPModuleDetailPanel.BackColor = System.Drawing.Color.White
        Me.TPModuleDetailPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TPModuleDetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPModuleDetailPanel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPModuleDetailPanel.Location = New System.Drawing.Point(3, 188)
        Me.TPModuleDetailPanel.Name = "TPModuleDetailPanel"
        Me.TPModuleDetailPanel.Size = New System.Drawing.Size(850, 380)
        Me.TPModuleDetailPanel.TabIndex = 22
        'APEX_Firing_Software
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 661)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PanelInfo)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(880, 695)
        Me.Name = "APEX_Firing_Software"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "APEX Firing System"
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInfo.ResumeLayout(False)
        Me.PanelInfo.PerformLayout()
        Me.PanelCIMStatus.ResumeLayout(False)
        Me.PanelCIMStatus.PerformLayout()
        Me.TabPageTools.ResumeLayout(False)
        Me.TabPageTools.PerformLayout()
        Me.PanelDisable.ResumeLayout(False)
        Me.PanelDisable.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPageTouchPanel.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.PanelMiddleGroup.ResumeLayout(False)
        Me.PanelForSeqAbort.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPageFire.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPageContinuity.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ModulePanel1.ResumeLayout(False)
        CType(Me.ModulePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageScript.ResumeLayout(False)
        Me.TabPageScript.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
