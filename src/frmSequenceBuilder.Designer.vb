<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSequenceBuilder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSequenceBuilder))
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.ButtonSaveAllSeq = New System.Windows.Forms.Button()
        Me.ButtonMoveSeqItemDown = New System.Windows.Forms.Button()
        Me.ButtonMoveSeqItemUp = New System.Windows.Forms.Button()
        Me.FLPLoadedSequence = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonLoadSeq = New System.Windows.Forms.Button()
        Me.ButtonSaveSeq = New System.Windows.Forms.Button()
        Me.ButtonClearSeq = New System.Windows.Forms.Button()
        Me.ButtonDeleteSeqItem = New System.Windows.Forms.Button()
        Me.TextBoxSequenceName = New System.Windows.Forms.TextBox()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.AutoDelay = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxAddDelay = New System.Windows.Forms.TextBox()
        Me.ButtonAddDelay = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxAddModType = New System.Windows.Forms.ComboBox()
        Me.LabelAddModType = New System.Windows.Forms.Label()
        Me.TextBoxAddModNum = New System.Windows.Forms.TextBox()
        Me.ButtonAddModule = New System.Windows.Forms.Button()
        Me.LabelAddModNum = New System.Windows.Forms.Label()
        Me.FLPSequenceLabels = New System.Windows.Forms.FlowLayoutPanel()
        Me.ModuleFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ModuleDetailPanel = New APEXApplication.DoubleBufferPanel()
        Me.PanelLeft.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelLeft
        '
        Me.PanelLeft.AllowDrop = True
        Me.PanelLeft.Controls.Add(Me.ButtonSaveAllSeq)
        Me.PanelLeft.Controls.Add(Me.ButtonMoveSeqItemDown)
        Me.PanelLeft.Controls.Add(Me.ButtonMoveSeqItemUp)
        Me.PanelLeft.Controls.Add(Me.FLPLoadedSequence)
        Me.PanelLeft.Controls.Add(Me.ButtonLoadSeq)
        Me.PanelLeft.Controls.Add(Me.ButtonSaveSeq)
        Me.PanelLeft.Controls.Add(Me.ButtonClearSeq)
        Me.PanelLeft.Controls.Add(Me.ButtonDeleteSeqItem)
        Me.PanelLeft.Controls.Add(Me.TextBoxSequenceName)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(159, 656)
        Me.PanelLeft.TabIndex = 24
        '
        'ButtonSaveAllSeq
        '
        Me.ButtonSaveAllSeq.Location = New System.Drawing.Point(57, 8)
        Me.ButtonSaveAllSeq.Name = "ButtonSaveAllSeq"
        Me.ButtonSaveAllSeq.Size = New System.Drawing.Size(46, 40)
        Me.ButtonSaveAllSeq.TabIndex = 23
        Me.ButtonSaveAllSeq.Text = "SaveAll"
        Me.ToolTip1.SetToolTip(Me.ButtonSaveAllSeq, "Save all Sequences to a file for later use.")
        Me.ButtonSaveAllSeq.UseVisualStyleBackColor = True
        '
        'ButtonMoveSeqItemDown
        '
        Me.ButtonMoveSeqItemDown.Location = New System.Drawing.Point(83, 82)
        Me.ButtonMoveSeqItemDown.Name = "ButtonMoveSeqItemDown"
        Me.ButtonMoveSeqItemDown.Size = New System.Drawing.Size(65, 28)
        Me.ButtonMoveSeqItemDown.TabIndex = 22
        Me.ButtonMoveSeqItemDown.Text = "Down"
        Me.ToolTip1.SetToolTip(Me.ButtonMoveSeqItemDown, "Move the selected Sequence item (cue or delay) down in the sequence order.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Keyboard Shortcut: ""Page Down"" Key")
        Me.ButtonMoveSeqItemDown.UseVisualStyleBackColor = True
        '
        'ButtonMoveSeqItemUp
        '
        Me.ButtonMoveSeqItemUp.Location = New System.Drawing.Point(13, 82)
        Me.ButtonMoveSeqItemUp.Name = "ButtonMoveSeqItemUp"
        Me.ButtonMoveSeqItemUp.Size = New System.Drawing.Size(65, 28)
        Me.ButtonMoveSeqItemUp.TabIndex = 21
        Me.ButtonMoveSeqItemUp.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.ButtonMoveSeqItemUp, "Move the selected Sequence item (cue or delay) up in the sequence order.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Keyboard Shortcut: ""Page Up"" Key")
        Me.ButtonMoveSeqItemUp.UseVisualStyleBackColor = True
        '
        'FLPLoadedSequence
        '
        Me.FLPLoadedSequence.AutoScroll = True
        Me.FLPLoadedSequence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FLPLoadedSequence.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FLPLoadedSequence.Location = New System.Drawing.Point(4, 134)
        Me.FLPLoadedSequence.Name = "FLPLoadedSequence"
        Me.FLPLoadedSequence.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.FLPLoadedSequence.Size = New System.Drawing.Size(152, 515)
        Me.FLPLoadedSequence.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.FLPLoadedSequence, resources.GetString("FLPLoadedSequence.ToolTip"))
        Me.FLPLoadedSequence.WrapContents = False
        '
        'ButtonLoadSeq
        '
        Me.ButtonLoadSeq.Location = New System.Drawing.Point(103, 8)
        Me.ButtonLoadSeq.Name = "ButtonLoadSeq"
        Me.ButtonLoadSeq.Size = New System.Drawing.Size(46, 40)
        Me.ButtonLoadSeq.TabIndex = 19
        Me.ButtonLoadSeq.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.ButtonLoadSeq, "Load a saved Sequence or Sequences from a file.")
        Me.ButtonLoadSeq.UseVisualStyleBackColor = True
        '
        'ButtonSaveSeq
        '
        Me.ButtonSaveSeq.Location = New System.Drawing.Point(11, 8)
        Me.ButtonSaveSeq.Name = "ButtonSaveSeq"
        Me.ButtonSaveSeq.Size = New System.Drawing.Size(46, 40)
        Me.ButtonSaveSeq.TabIndex = 18
        Me.ButtonSaveSeq.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.ButtonSaveSeq, "Save the selected Sequence to a file for later use.")
        Me.ButtonSaveSeq.UseVisualStyleBackColor = True
        '
        'ButtonClearSeq
        '
        Me.ButtonClearSeq.Location = New System.Drawing.Point(83, 54)
        Me.ButtonClearSeq.Name = "ButtonClearSeq"
        Me.ButtonClearSeq.Size = New System.Drawing.Size(65, 28)
        Me.ButtonClearSeq.TabIndex = 17
        Me.ButtonClearSeq.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.ButtonClearSeq, "Clear all items from the  selected Sequence.")
        Me.ButtonClearSeq.UseVisualStyleBackColor = True
        '
        'ButtonDeleteSeqItem
        '
        Me.ButtonDeleteSeqItem.Location = New System.Drawing.Point(13, 54)
        Me.ButtonDeleteSeqItem.Name = "ButtonDeleteSeqItem"
        Me.ButtonDeleteSeqItem.Size = New System.Drawing.Size(65, 28)
        Me.ButtonDeleteSeqItem.TabIndex = 16
        Me.ButtonDeleteSeqItem.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.ButtonDeleteSeqItem, "Delete the selected Sequence item (cue or delay).  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Keyboard Shortcut: ""Delete"" Key")
        Me.ButtonDeleteSeqItem.UseVisualStyleBackColor = True
        '
        'TextBoxSequenceName
        '
        Me.TextBoxSequenceName.Location = New System.Drawing.Point(13, 113)
        Me.TextBoxSequenceName.MaxLength = 18
        Me.TextBoxSequenceName.Name = "TextBoxSequenceName"
        Me.TextBoxSequenceName.Size = New System.Drawing.Size(135, 20)
        Me.TextBoxSequenceName.TabIndex = 15
        Me.TextBoxSequenceName.Text = "No Sequence Selected"
        Me.TextBoxSequenceName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TextBoxSequenceName, "Name of selected Sequence.")
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.GroupBox2)
        Me.PanelButtons.Controls.Add(Me.GroupBox1)
        Me.PanelButtons.Controls.Add(Me.FLPSequenceLabels)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelButtons.Location = New System.Drawing.Point(159, 0)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(720, 111)
        Me.PanelButtons.TabIndex = 25
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AutoDelay)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TextBoxAddDelay)
        Me.GroupBox2.Controls.Add(Me.ButtonAddDelay)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(436, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(124, 98)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Add Delay"
        '
        'AutoDelay
        '
        Me.AutoDelay.AutoSize = True
        Me.AutoDelay.Location = New System.Drawing.Point(19, 77)
        Me.AutoDelay.Name = "AutoDelay"
        Me.AutoDelay.Size = New System.Drawing.Size(100, 17)
        Me.AutoDelay.TabIndex = 42
        Me.AutoDelay.Text = "Auto Add Delay"
        Me.ToolTip1.SetToolTip(Me.AutoDelay, "When selected, the delay will automatically be added " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after each cue is added to the sequence.")
        Me.AutoDelay.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 14)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "(seconds)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxAddDelay
        '
        Me.TextBoxAddDelay.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAddDelay.Location = New System.Drawing.Point(61, 17)
        Me.TextBoxAddDelay.MaxLength = 7
        Me.TextBoxAddDelay.Name = "TextBoxAddDelay"
        Me.TextBoxAddDelay.Size = New System.Drawing.Size(60, 22)
        Me.TextBoxAddDelay.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.TextBoxAddDelay, "Accepts whole number or decimal.  Length of Delay, in seconds that will be added.")
        '
        'ButtonAddDelay
        '
        Me.ButtonAddDelay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAddDelay.Location = New System.Drawing.Point(19, 47)
        Me.ButtonAddDelay.Name = "ButtonAddDelay"
        Me.ButtonAddDelay.Size = New System.Drawing.Size(93, 24)
        Me.ButtonAddDelay.TabIndex = 39
        Me.ButtonAddDelay.Text = "Add Delay"
        Me.ToolTip1.SetToolTip(Me.ButtonAddDelay, "Add delay to currently selected Sequence.")
        Me.ButtonAddDelay.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 14)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Delay"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxAddModType)
        Me.GroupBox1.Controls.Add(Me.LabelAddModType)
        Me.GroupBox1.Controls.Add(Me.TextBoxAddModNum)
        Me.GroupBox1.Controls.Add(Me.ButtonAddModule)
        Me.GroupBox1.Controls.Add(Me.LabelAddModNum)
        Me.GroupBox1.Location = New System.Drawing.Point(563, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 98)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add Disconnected Module"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "In order to include cues from a module which is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "not currently connected, add the module here.")
        '
        'ComboBoxAddModType
        '
        Me.ComboBoxAddModType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAddModType.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxAddModType.FormattingEnabled = True
        Me.ComboBoxAddModType.Items.AddRange(New Object() {"M32", "M144", "M156"})
        Me.ComboBoxAddModType.Location = New System.Drawing.Point(81, 42)
        Me.ComboBoxAddModType.Name = "ComboBoxAddModType"
        Me.ComboBoxAddModType.Size = New System.Drawing.Size(65, 22)
        Me.ComboBoxAddModType.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.ComboBoxAddModType, "Module Type to be added.")
        '
        'LabelAddModType
        '
        Me.LabelAddModType.AutoSize = True
        Me.LabelAddModType.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAddModType.Location = New System.Drawing.Point(1, 48)
        Me.LabelAddModType.Name = "LabelAddModType"
        Me.LabelAddModType.Size = New System.Drawing.Size(76, 14)
        Me.LabelAddModType.TabIndex = 21
        Me.LabelAddModType.Text = "Module Type"
        Me.LabelAddModType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxAddModNum
        '
        Me.TextBoxAddModNum.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAddModNum.Location = New System.Drawing.Point(81, 17)
        Me.TextBoxAddModNum.MaxLength = 3
        Me.TextBoxAddModNum.Name = "TextBoxAddModNum"
        Me.TextBoxAddModNum.Size = New System.Drawing.Size(65, 22)
        Me.TextBoxAddModNum.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.TextBoxAddModNum, "Module Number to be added")
        '
        'ButtonAddModule
        '
        Me.ButtonAddModule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAddModule.Location = New System.Drawing.Point(38, 70)
        Me.ButtonAddModule.Name = "ButtonAddModule"
        Me.ButtonAddModule.Size = New System.Drawing.Size(93, 24)
        Me.ButtonAddModule.TabIndex = 36
        Me.ButtonAddModule.Text = "Add Module"
        Me.ToolTip1.SetToolTip(Me.ButtonAddModule, "Adds disconnected module entered above.")
        Me.ButtonAddModule.UseVisualStyleBackColor = True
        '
        'LabelAddModNum
        '
        Me.LabelAddModNum.AutoSize = True
        Me.LabelAddModNum.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAddModNum.Location = New System.Drawing.Point(21, 22)
        Me.LabelAddModNum.Name = "LabelAddModNum"
        Me.LabelAddModNum.Size = New System.Drawing.Size(58, 14)
        Me.LabelAddModNum.TabIndex = 19
        Me.LabelAddModNum.Text = "Module #"
        Me.LabelAddModNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FLPSequenceLabels
        '
        Me.FLPSequenceLabels.AutoScroll = True
        Me.FLPSequenceLabels.Location = New System.Drawing.Point(1, 4)
        Me.FLPSequenceLabels.Name = "FLPSequenceLabels"
        Me.FLPSequenceLabels.Size = New System.Drawing.Size(434, 101)
        Me.FLPSequenceLabels.TabIndex = 38
        '
        'ModuleFlowLayoutPanel
        '
        Me.ModuleFlowLayoutPanel.AutoScroll = True
        Me.ModuleFlowLayoutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ModuleFlowLayoutPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ModuleFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ModuleFlowLayoutPanel.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModuleFlowLayoutPanel.Location = New System.Drawing.Point(159, 111)
        Me.ModuleFlowLayoutPanel.MaximumSize = New System.Drawing.Size(20000, 120)
        Me.ModuleFlowLayoutPanel.MinimumSize = New System.Drawing.Size(4, 100)
        Me.ModuleFlowLayoutPanel.Name = "ModuleFlowLayoutPanel"
        Me.ModuleFlowLayoutPanel.Size = New System.Drawing.Size(720, 100)
        Me.ModuleFlowLayoutPanel.TabIndex = 26
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(159, 211)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(720, 5)
        Me.Splitter1.TabIndex = 27
        Me.Splitter1.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 32000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.ReshowDelay = 100
        '
        'ModuleDetailPanel
        '
        Me.ModuleDetailPanel.AutoScroll = True
        Me.ModuleDetailPanel.AutoSize = True
        Me.ModuleDetailPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ModuleDetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ModuleDetailPanel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModuleDetailPanel.Location = New System.Drawing.Point(159, 216)
        Me.ModuleDetailPanel.Name = "ModuleDetailPanel"
        Me.ModuleDetailPanel.Size = New System.Drawing.Size(720, 440)
        Me.ModuleDetailPanel.TabIndex = 28
        '
        'frmSequenceBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(879, 656)
        Me.Controls.Add(Me.ModuleDetailPanel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ModuleFlowLayoutPanel)
        Me.Controls.Add(Me.PanelButtons)
        Me.Controls.Add(Me.PanelLeft)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(880, 695)
        Me.Name = "frmSequenceBuilder"
        Me.Text = "Sequence Builder"
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelLeft.PerformLayout()
        Me.PanelButtons.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents ButtonLoadSeq As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveSeq As System.Windows.Forms.Button
    Friend WithEvents ButtonClearSeq As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteSeqItem As System.Windows.Forms.Button
    Friend WithEvents TextBoxSequenceName As System.Windows.Forms.TextBox
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents ModuleFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ModuleDetailPanel As APEXApplication.DoubleBufferPanel
    Friend WithEvents ButtonAddModule As System.Windows.Forms.Button
    Friend WithEvents FLPLoadedSequence As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FLPSequenceLabels As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonMoveSeqItemDown As System.Windows.Forms.Button
    Friend WithEvents ButtonMoveSeqItemUp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxAddModType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAddModType As System.Windows.Forms.Label
    Friend WithEvents TextBoxAddModNum As System.Windows.Forms.TextBox
    Friend WithEvents LabelAddModNum As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAddDelay As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAddDelay As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonSaveAllSeq As System.Windows.Forms.Button
    Friend WithEvents AutoDelay As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
