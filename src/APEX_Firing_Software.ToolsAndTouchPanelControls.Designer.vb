Partial Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    Friend WithEvents tmrMusicTimer As System.Windows.Forms.Timer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Friend WithEvents tmrFireTimeDisplay As System.Windows.Forms.Timer
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents PanelCIMStatus As System.Windows.Forms.Panel
    Friend WithEvents LabelCIMStatus As System.Windows.Forms.Label
    Friend WithEvents TimerCIMConnection As System.Windows.Forms.Timer
    Friend WithEvents TimerTouchPanelFire As System.Windows.Forms.Timer
    Friend WithEvents TabPageTools As System.Windows.Forms.TabPage
    Friend WithEvents PanelDisable As System.Windows.Forms.Panel
    Friend WithEvents ButtonDisableAll As System.Windows.Forms.Button
    Friend WithEvents ButtonEnableAll As System.Windows.Forms.Button

    Friend WithEvents ListViewDisableCues As System.Windows.Forms.ListView
    Friend WithEvents Disable As System.Windows.Forms.ColumnHeader
    Friend WithEvents Area As System.Windows.Forms.ColumnHeader
    Friend WithEvents Caliber As System.Windows.Forms.ColumnHeader
    Friend WithEvents ModNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents Slat As System.Windows.Forms.ColumnHeader
    Friend WithEvents Pin As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelFilterCaliber As System.Windows.Forms.Label
    Friend WithEvents LabelFilterModule As System.Windows.Forms.Label
    Friend WithEvents LabelFilterArea As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFilterPin As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFilterSlat As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFilterModule As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFilterCaliber As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFilterArea As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents ButtonPickleCheck As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ButtonSeqBuilder As System.Windows.Forms.Button
    Friend WithEvents LabelAbout As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxModBType As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonModSwap As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxModNumB As System.Windows.Forms.TextBox
    Friend WithEvents LabelModSwapB As System.Windows.Forms.Label
    Friend WithEvents ComboBoxModA As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelModSwapA As System.Windows.Forms.Label
    Friend WithEvents LabelModSwap As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelTMUnits As System.Windows.Forms.Label
    Friend WithEvents LabelTMStartTime As System.Windows.Forms.Label
    Friend WithEvents SetTestMusicTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonTMPause As System.Windows.Forms.Button
    Friend WithEvents ButtonTMPlay As System.Windows.Forms.Button
    Friend WithEvents LabelTestMusic As System.Windows.Forms.Label
    Friend WithEvents TabPageTouchPanel As System.Windows.Forms.TabPage
    Friend WithEvents TPModuleDetailPanel As APEXApplication.DoubleBufferPanel
    Friend WithEvents TPSplitter1 As System.Windows.Forms.Splitter
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTPArmStatus As System.Windows.Forms.Label
    Friend WithEvents ButtonTPDisarm As System.Windows.Forms.Button
    Friend WithEvents ButtonTPArm As System.Windows.Forms.Button
    Friend WithEvents TPModuleFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents FLPSequenceLabels As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TabPageFire As System.Windows.Forms.TabPage
    Friend WithEvents ListViewFireCueInfo As System.Windows.Forms.ListView
End Class
