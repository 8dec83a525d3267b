Imports System.IO
Imports System.Math
Imports System.Windows.Forms

Partial Public Class frmSequenceBuilder
    Inherits Form

    ''' <summary>
    ''' 129 entries (0 to 128). Each panel and label Tag holds its index, which ProcessModuleClick
    ''' uses as the module number.
    ''' </summary>
    Dim ModulePanelArray(128) As DoubleBufferPanel
    Dim ModuleLabelArray(128) As Label

    ''' <summary>
    ''' First index is the grid column (slat letter A to M) and second is the row. Row 0 holds the
    ''' slat headings.
    ''' </summary>
    Dim PinsPanelArray(13, 13) As DoubleBufferPanel
    Dim PinsLabelArray(13, 13) As Label
    Dim SlatHeadingValues() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M"}

    ''' <summary>
    ''' Labels exist only for sequence slots 1 to the upper bound minus 1, and every loop over
    ''' sequences uses that same range.
    ''' </summary>
    Dim SequenceLabelArray(APEX_Firing_Software.SequencesArray.GetUpperBound(0)) As Label
    Public SequenceEventButtons(300) As Button

    Public WithEvents DelayUpdateBox As New TextBox
    Public SelectedModule As Integer = 128      ' Currently selected module detail on the screen.   Initialized to 128 (off screen) to prevent errors.
    Public SelectedSequence As Integer = 0      ' Current Sequence being worked on.  (0 is none)
    Public SelectedSequenceEvent As Integer = -1 ' Currently edited sequence event.  (-1 is none)

    Public TrackManualResize As Boolean = True      ' Boolean used to prevent splitter drag generating multiple refresh requests

    Dim m_MouseIsDown As Boolean

    Private SizedTPScrCnt, SizedTPScrNCnt, SizedTPContYes, SizedTPContNo As Bitmap

    ' Initial load of form
    Public Sub frmSequenceBuilder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Create 129 panel and associated label array values for each module.
        For ModuleCount As Integer = 0 To 128
            ModulePanelArray(ModuleCount) = New DoubleBufferPanel()
            ModuleLabelArray(ModuleCount) = New Label()

            ModulePanelArray(ModuleCount).Visible = False

            ModulePanelArray(ModuleCount).Tag = CStr(ModuleCount)
            ModuleLabelArray(ModuleCount).Tag = CStr(ModuleCount)

            ModulePanelArray(ModuleCount).Size = New System.Drawing.Size(95, 90)
            ModulePanelArray(ModuleCount).BackgroundImageLayout = ImageLayout.Zoom
            ModulePanelArray(ModuleCount).BackColor = System.Drawing.Color.Transparent
            ModuleFlowLayoutPanel.Controls.Add(ModulePanelArray(ModuleCount))
            ModulePanelArray(ModuleCount).Controls.Add(ModuleLabelArray(ModuleCount))

            AddHandler ModulePanelArray(ModuleCount).Click, AddressOf ModuleClickHandler
            AddHandler ModuleLabelArray(ModuleCount).Click, AddressOf ModuleLabelClickHandler

        Next

        ' Create pin panel and associated label array values for each pin.   
        For PinCountX As Integer = 0 To 12
            For PinCountY As Integer = 0 To 12
                PinsPanelArray(PinCountX, PinCountY) = New DoubleBufferPanel
                PinsLabelArray(PinCountX, PinCountY) = New Label()
                PinsPanelArray(PinCountX, PinCountY).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                PinsPanelArray(PinCountX, PinCountY).Dock = System.Windows.Forms.DockStyle.None
                PinsPanelArray(PinCountX, PinCountY).BackgroundImageLayout = ImageLayout.Zoom
                PinsPanelArray(PinCountX, PinCountY).BackColor = System.Drawing.Color.Transparent
                PinsPanelArray(PinCountX, PinCountY).Visible = False
                ' Tag is "letter,row,column". ProcessPinClick reads field 2 as the grid column and
                ' field 1 as the grid row. Example: the panel at column 2, row 5 gets "C,5,2".
                PinsPanelArray(PinCountX, PinCountY).Tag = SlatHeadingValues(PinCountX) & "," & PinCountY & "," & PinCountX
                PinsLabelArray(PinCountX, PinCountY).Tag = SlatHeadingValues(PinCountX) & "," & PinCountY & "," & PinCountX
                ModuleDetailPanel.Controls.Add(PinsPanelArray(PinCountX, PinCountY))
                PinsLabelArray(PinCountX, PinCountY).Dock = System.Windows.Forms.DockStyle.Top
                PinsLabelArray(PinCountX, PinCountY).TextAlign = ContentAlignment.TopLeft
                PinsPanelArray(PinCountX, PinCountY).Controls.Add(PinsLabelArray(PinCountX, PinCountY))

                AddHandler PinsPanelArray(PinCountX, PinCountY).Click, AddressOf PinsClickHandler
                AddHandler PinsLabelArray(PinCountX, PinCountY).Click, AddressOf PinsLabelClickHandler

            Next
            ' First slat is used to display Slat Headings.  Set border and label positioning for those panels.
            PinsPanelArray(PinCountX, 0).BorderStyle = System.Windows.Forms.BorderStyle.None
            PinsLabelArray(PinCountX, 0).TextAlign = ContentAlignment.BottomCenter
            PinsLabelArray(PinCountX, 0).Dock = System.Windows.Forms.DockStyle.Bottom
            PinsLabelArray(PinCountX, 0).Font = New System.Drawing.Font(PinsLabelArray(PinCountX, 0).Font, FontStyle.Bold)

        Next

        ' Must follow creation of the pin panels, because ModuleDetailResize positions all 169 of
        ' them and builds the sized pin bitmaps.
        ModuleDetailResize()

        ModuleDetailPanel.ResumeLayout()

        APEX_Firing_Software.SetModuleSequenceContinuity()
        DrawModules()

        ' Create clickable label (tag number is same as Sequence tags) for each sequence (currently populated as empty sequences)
        For SeqCount As Integer = 1 To APEX_Firing_Software.SequencesArray.GetUpperBound(0) - 1
            SequenceLabelArray(SeqCount) = New Label()
            SequenceLabelArray(SeqCount).Text = APEX_Firing_Software.SequencesArray(SeqCount).SequenceName
            If APEX_Firing_Software.SequencesArray(SeqCount).NumberofEvents > 0 Then SequenceLabelArray(SeqCount).BackColor = System.Drawing.Color.LawnGreen
            SequenceLabelArray(SeqCount).Tag = SeqCount
            SequenceLabelArray(SeqCount).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            SequenceLabelArray(SeqCount).Margin = New Padding(2, 2, 2, 2)
            SequenceLabelArray(SeqCount).Dock = System.Windows.Forms.DockStyle.None
            SequenceLabelArray(SeqCount).Height = 20
            SequenceLabelArray(SeqCount).Width = 135
            SequenceLabelArray(SeqCount).TextAlign = ContentAlignment.MiddleCenter
            FLPSequenceLabels.Controls.Add(SequenceLabelArray(SeqCount))
            AddHandler SequenceLabelArray(SeqCount).Click, AddressOf SequenceClickHandler
            ' Writing the label text back stores a Nothing name as an empty string.
            APEX_Firing_Software.SequencesArray(SeqCount).SequenceName = SequenceLabelArray(SeqCount).Text
        Next

        Me.DelayUpdateBox.Size = New System.Drawing.Size(60, 20)
        Me.DelayUpdateBox.Visible = False
        Me.DelayUpdateBox.Capture = False
        PanelLeft.Controls.Add(Me.DelayUpdateBox)

        ' Every control existing at this point, in tab order, gets HandleMouseDown, so a click
        ' anywhere commits an open delay edit. Sequence buttons created later are not included.
        Dim ControlList As Control = Me.GetNextControl(Me, True)
        Do
            AddHandler ControlList.MouseDown, AddressOf HandleMouseDown
            ControlList = Me.GetNextControl(ControlList, True)
        Loop Until ControlList Is Nothing

        ' TrackManualResize starts True so that SizeChanged during load does not call
        ' ModuleDetailResize before the pin arrays exist. From here on it only blocks resizing
        ' while the user drags.
        TrackManualResize = False
    End Sub

    Private Sub frmSequenceBuilder_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        TrackManualResize = True
    End Sub

    Private Sub frmSequenceBuilder_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' One redraw after a drag ends replaces the per-step redraws skipped during it.
        TrackManualResize = False
        ModuleDetailResize()
    End Sub

    Private Sub frmSequenceBuilder_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If Not TrackManualResize Then
            ' If user is resizing the screen by dragging, skip the "on-the-fly" updates until
            ' user stops (as flagged by the ResizeEnd event).
            ModuleDetailResize()
        End If
    End Sub

    Private Sub Splitter1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter1.SplitterMoved
        ModuleDetailResize()
    End Sub

    ' Resizes the bitmaps for the TP Pins upon form resize to be used for static module layout drawing.
    Private Sub SizeTPPinImages(Width As Integer, Height As Integer)
        ' Size the pin graphics
        If Height < 1 Or Width < 1 Then Return
        SizedTPScrCnt = New Bitmap(My.Resources.TPScrCnt, New System.Drawing.Size(Width, Height))
        SizedTPScrNCnt = New Bitmap(My.Resources.TPScrNCnt, New System.Drawing.Size(Width, Height))
        SizedTPContYes = New Bitmap(My.Resources.ContYes, New System.Drawing.Size(Width, Height))
        SizedTPContNo = New Bitmap(My.Resources.ContNo, New System.Drawing.Size(Width, Height))
    End Sub

    Sub DrawModules()
        ' Routine to draw the panel area based on currently connected modules

        Dim ModuleString As String = ""

        ' Initialize module and pin detail display
        If SelectedModule <> 128 Then ModulePanelArray(SelectedModule).BorderStyle = System.Windows.Forms.BorderStyle.None
        ' Any redraw of the module strip also deselects the module and hides the pin grid.
        SelectedModule = 128
        For PinCountX = 0 To 12
            For PinCountY = 0 To 12
                PinsPanelArray(PinCountX, PinCountY).Visible = False
            Next
        Next

        ' Reset module display
        For ModuleCount As Integer = 0 To 127
            ' Only the image decides visibility below. A module whose type is not M32, M144 or
            ' M156 keeps no image and stays hidden.
            ModulePanelArray(ModuleCount).Visible = False
            ModulePanelArray(ModuleCount).BackgroundImage = Nothing
        Next

        ' Layout is suspended so the flow panel reflows once rather than once per module panel.
        ModuleFlowLayoutPanel.SuspendLayout()

        ' Set bitmap for each active Module Panel (connected or disconnected)
        For ModuleCount As Integer = 1 To 128
            Select Case APEX_Firing_Software.ConnectedModules(ModuleCount).ModuleType
                Case Is = "M32"
                    ModulePanelArray(ModuleCount).BackgroundImage = My.Resources.M32
                    ModuleString = "M32"
                Case Is = "M144"
                    ModulePanelArray(ModuleCount).BackgroundImage = My.Resources.M144
                    ModuleString = "M144"
                Case Is = "M156"
                    ModulePanelArray(ModuleCount).BackgroundImage = My.Resources.M156
                    ModuleString = "M156"
            End Select
            If Not IsNothing(ModulePanelArray(ModuleCount).BackgroundImage) Then
                ModuleLabelArray(ModuleCount).Text = "Mod " & ModuleCount & ": " & ModuleString
                ModulePanelArray(ModuleCount).Visible = True
            End If
        Next

        ModuleFlowLayoutPanel.ResumeLayout()
    End Sub

    Private Sub DrawModuleDetails(ModuleNumber As Integer)
        ' Routine to draw the details of the module (cues available, etc.) when Module Panel is clicked.
        ModuleDetailPanel.Visible = False

        ModuleDetailPanel.SuspendLayout()

        ' First replace the DoubleBufferPanel with the proper Module Type class to allow specific class data update
        Dim DialogModule
        Select Case APEX_Firing_Software.ConnectedModules(ModuleNumber).ModuleType
            Case Is = "M156"
                DialogModule = New Modules.M156
                ' DialogModule refers to the shared module object in ConnectedModules, so drawing
                ' reflects its current pin flags.
                DialogModule = APEX_Firing_Software.ConnectedModules(ModuleNumber)
            Case Is = "M144"
                DialogModule = New Modules.M144
                DialogModule = APEX_Firing_Software.ConnectedModules(ModuleNumber)
            Case Is = "M32"
                DialogModule = New Modules.M32
                DialogModule = APEX_Firing_Software.ConnectedModules(ModuleNumber)
            Case Is = "NA"
                DialogModule = New Modules.ApexModule
                MsgBox("Unexpected condition: Program has not set module type for module #." & ModuleNumber)
            Case Else
                DialogModule = New Modules.ApexModule
                MsgBox("Unexpected condition: Module type set to an invalid value.")
        End Select

        ' Fill in module properties based on type.   M156 and M144 have 12 slats and therefore all need to be handled the same.
        If DialogModule.ModuleType = "M156" Or DialogModule.ModuleType = "M144" Then
            ' Columns 0 to 12 are slats A to M. M144 uses only A to L, so column 12 is hidden for
            ' it.
            For SlatLetter As Integer = 0 To 12

                ' Last slat is disconnected on M144 (only M156 has 5 Pins per slat pack)
                If SlatLetter = 12 And DialogModule.ModuleType = "M144" Then
                    ' M144 has no column M, so its heading and pins stay hidden.
                    PinsPanelArray(SlatLetter, 0).Visible = False
                Else
                    PinsLabelArray(SlatLetter, 0).Text = SlatHeadingValues(SlatLetter)
                    PinsPanelArray(SlatLetter, 0).Visible = True
                End If

                ' Set TP pin graphic.   Sequence properties to be added later based on slat object properties.
                For PinNumber As Integer = 1 To 12
                    PinsPanelArray(SlatLetter, PinNumber).BackgroundImage = Nothing
                    If SlatLetter = 12 And DialogModule.ModuleType = "M144" Then
                        PinsPanelArray(SlatLetter, PinNumber).Visible = False
                    Else
                        PinsLabelArray(SlatLetter, PinNumber).Text = PinNumber
                        PinsPanelArray(SlatLetter, PinNumber).Visible = True
                    End If

                Next

            Next
            ' SetModuleSequenceContinuity has already recorded which slats in which Modules are associated with 
            ' which Sequences to eliminate looping of sequences during module export.  Returning that value here 
            ' so we can see which slats are in the current sequence and update display on screen.
            Dim ModSeqCont As Boolean

            ' Pins uses 1-based slats while grid columns are 0-based, so Pins(1, 3) is drawn at
            ' column 0 (A), row 3. An in-sequence pin gets a Scr image and any other pin a Cont
            ' image, each chosen by Connected.
            For SlatNumber = 1 To DialogModule.Pins.GetUpperbound(0)
                For PinNumber = 1 To DialogModule.Pins.GetUpperbound(1)
                    If DialogModule.Pins(SlatNumber, PinNumber).Connected = True Then
                        ModSeqCont = DialogModule.Pins(SlatNumber, PinNumber).InSequence
                        If ModSeqCont = True Then
                            PinsPanelArray(SlatNumber - 1, PinNumber).BackgroundImage = SizedTPScrCnt
                        Else
                            PinsPanelArray(SlatNumber - 1, PinNumber).BackgroundImage = SizedTPContYes
                        End If
                    Else
                        ModSeqCont = DialogModule.Pins(SlatNumber, PinNumber).InSequence
                        If ModSeqCont = True Then
                            PinsPanelArray(SlatNumber - 1, PinNumber).BackgroundImage = SizedTPScrNCnt
                        Else
                            PinsPanelArray(SlatNumber - 1, PinNumber).BackgroundImage = SizedTPContNo
                        End If
                    End If
                Next
            Next

        ElseIf DialogModule.ModuleType = "M32" Then
            ' Counts M32 pins as the grid is drawn, column by column.
            Dim SlatPinNumber As Integer = 1

            For SlatLetter As Integer = 0 To 12
                ' First row has the number of pin slats and is left blank.  
                PinsPanelArray(SlatLetter, 0).Visible = False
                ' Rear panel (I) of M32 has no functional pins.   
                For PinNumber As Integer = 1 To 12
                    ' Leave all pin slats hidden for now.  Currently the Lightning Pack has no detailed properties like grouping.
                    PinsPanelArray(SlatLetter, PinNumber).BackgroundImage = Nothing
                    ' M32 pins occupy grid columns 5 to 8 and rows 1 to 8. They are numbered down
                    ' each column, so SlatPinNumber runs 1 to 32. Example: column 6, row 3 is pin
                    ' 11.
                    If SlatLetter >= 5 And SlatLetter <= 8 Then
                        If PinNumber >= 1 And PinNumber <= 8 Then
                            PinsLabelArray(SlatLetter, PinNumber).Text = SlatPinNumber
                            PinsPanelArray(SlatLetter, PinNumber).Visible = True
                            ' SetModuleSequenceContinuity has already recorded which slats in which Modules are associated with 
                            ' which Sequences to eliminate looping of sequences during module export.  Returning that value here 
                            ' so we can see which slats are in the current sequence and update display on screen.
                            If DialogModule.Pins(SlatPinNumber).Connected = True Then
                                If DialogModule.Pins(SlatPinNumber).InSequence = True Then
                                    PinsPanelArray(SlatLetter, PinNumber).BackgroundImage = SizedTPScrCnt
                                Else
                                    PinsPanelArray(SlatLetter, PinNumber).BackgroundImage = SizedTPContYes
                                End If
                            Else
                                If DialogModule.Pins(SlatPinNumber).InSequence = True Then
                                    PinsPanelArray(SlatLetter, PinNumber).BackgroundImage = SizedTPScrNCnt
                                Else
                                    PinsPanelArray(SlatLetter, PinNumber).BackgroundImage = SizedTPContNo
                                End If
                            End If
                            SlatPinNumber += 1
                        Else
                            PinsPanelArray(SlatLetter, PinNumber).Visible = False
                        End If
                    Else
                        PinsPanelArray(SlatLetter, PinNumber).Visible = False
                    End If
                Next
            Next
        End If

        ModuleDetailPanel.ResumeLayout()
        ModuleDetailPanel.Visible = True
    End Sub

    Private Sub ModuleDetailResize()
        Dim VerticalSpacing = 2
        Dim HorizontalSpacing = 10
        ' Example: with a 720 x 440 panel, width 720 / 13 - 10 rounds to 45 and height (440 - 20)
        ' / 13 - 2 rounds to 30. Columns then start every 55 pixels and rows every 32.
        Dim NewPinWidth As Integer = ModuleDetailPanel.Width / 13 - HorizontalSpacing
        Dim NewPinHeight As Integer = (ModuleDetailPanel.Height - 20) / 13 - VerticalSpacing

        ModuleDetailPanel.Visible = False
        ' The panel is hidden and layout suspended while 169 panels move, to avoid visible redraw
        ' steps.
        ModuleDetailPanel.SuspendLayout()

        ' Resize pin panels and reposition as needed.
        For PinCountX As Integer = 0 To 12
            For PinCountY As Integer = 0 To 12
                PinsPanelArray(PinCountX, PinCountY).Location = New System.Drawing.Point(PinCountX * NewPinWidth + PinCountX * HorizontalSpacing, PinCountY * NewPinHeight + PinCountY * VerticalSpacing)
                PinsPanelArray(PinCountX, PinCountY).Size = New System.Drawing.Size(NewPinWidth, NewPinHeight)
            Next
        Next

        ' Resize the pictures to match panels
        SizeTPPinImages(NewPinWidth, NewPinHeight)

        ' If a module is selection entire panel is being redrawn and picture will be resized.
        If SelectedModule <> 128 Then DrawModuleDetails(SelectedModule)

        ' Both sizes follow the form height. At the 695 minimum height the module strip may grow
        ' to 215 and the sequence list is 515 high, matching the designer value.
        ModuleFlowLayoutPanel.MaximumSize = New Size(ModuleFlowLayoutPanel.MaximumSize.Width, Me.Height - 480)
        FLPLoadedSequence.Size = New Size(152, Me.Size.Height - 180)
    End Sub

    Sub UpdateSequenceLabelColor()
        ' Update color of Sequence label based on sequence item count (Light Green if sequence with items, System color if blank)
        If SelectedSequence = 0 Then Exit Sub
        If APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents > 0 Then
            SequenceLabelArray(SelectedSequence).BackColor = System.Drawing.Color.LawnGreen
        Else
            SequenceLabelArray(SelectedSequence).BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub

    Sub ModuleClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Routine to process module click (call)
        ProcessModuleClick(CType(sender, System.Windows.Forms.Panel).Tag)
    End Sub

    Sub ModuleLabelClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Routine to process module click (call)
        ProcessModuleClick(CType(sender, System.Windows.Forms.Label).Tag)
    End Sub

    Sub ProcessModuleClick(ByVal Tag As String)
        ' Routine to process module click (from label or panel click)
        ' Process click of Module Panel (or Module Label click)
        If SelectedModule <> 128 Then
            ModulePanelArray(SelectedModule).BorderStyle = System.Windows.Forms.BorderStyle.None
        Else
            ' First (ever) module selection requires "update" of the ModuleDetail Panel before resizing of the contents is available.
            ' Solving a problem with Scroll Bars appearing and not allowing rescaling.
            ModuleDetailPanel.Visible = True
            ModuleDetailPanel.Update()
            ' SelectedModule is still 128 here, so this resize does not draw details.
            ' DrawModuleDetails below does that once the new module is set.
            ModuleDetailResize()
        End If
        ' The Tag string converts to the module index set at load.
        SelectedModule = Tag
        ModulePanelArray(SelectedModule).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' Pin InSequence flags are refreshed before drawing because DrawModuleDetails reads them.
        APEX_Firing_Software.SetModuleSequenceContinuity()
        DrawModuleDetails(SelectedModule)

    End Sub

    Sub PinsClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Routine to process module click (call)
        ProcessPinClick(CType(sender, System.Windows.Forms.Panel).Tag)
    End Sub

    Sub PinsLabelClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Routine to process module click (call)
        ProcessPinClick(CType(sender, System.Windows.Forms.Label).Tag)
    End Sub
    Sub ProcessPinClick(ByVal PanelTag As String)
        ' Routine to process Pin click or SelectedSequenceEvent change (from label or panel click)
        Dim ModNum As Integer
        Dim ModType As String
        Dim ProcessedTag() As String
        Dim PinNumber As Integer
        Dim SlatNumber As Integer
        ' The 300-event limit is checked once per click, before any cues are added.
        If SelectedSequence = 0 Then
            MsgBox("Select Sequence to be built before adding cues.")
            Exit Sub
        ElseIf APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents >= 300 Then
            MsgBox("Sequence event limit reached." & vbCrLf & vbCrLf & "Sequences are limited to 300 events each.")
            Exit Sub
        End If
        ' tempApex is the module held in ConnectedModules, so pin reads below see its current
        ' state.
        Dim tempApex As Object = APEX_Firing_Software.ConnectedModules(SelectedModule)
        ProcessedTag = PanelTag.Split(",")
        ' Process whether click was on a Panel or Button
        ModNum = SelectedModule
        ModType = APEX_Firing_Software.ConnectedModules(SelectedModule).ModuleType
        ' Field 2 of the tag is the grid column and field 1 is the grid row. A click on "C,5,2"
        ' gives SlatNumber 2 and PinNumber 5. PinNumber 0 means the slat heading row was
        ' clicked.
        SlatNumber = ProcessedTag(2)
        PinNumber = ProcessedTag(1)

        Select Case APEX_Firing_Software.ConnectedModules(SelectedModule).ModuleType

            Case Is = "M156", "M144"
                ' Prevent processing of clicks on non-existent connections (off screen)
                If SlatNumber + 1 > tempApex.Pins.GetUpperBound(0) Or PinNumber > tempApex.Pins.GetUpperBound(1) Then Exit Sub
                ' Clicking a heading cell adds all 12 pins of that slat in order. With AutoDelay
                ' on, each pin is followed by a delay, e.g. 24 items per slat.
                If PinNumber = 0 Then
                    For TestPin As Integer = 1 To 12
                        ' For some reason the Instance of tempApex.Pins is fixed when the expression is evaluated in the 
                        ' operation so need to evaluate separately to get the right instance to test.
                        Dim tempPin As Object = tempApex.Pins(SlatNumber + 1, TestPin)
                        If tempPin.Connected = True Then
                            PinsPanelArray(SlatNumber, TestPin).BackgroundImage = SizedTPScrCnt
                        Else
                            PinsPanelArray(SlatNumber, TestPin).BackgroundImage = SizedTPScrNCnt
                        End If
                        AddNewSeqButton("Fire Event", SelectedModule, ModType, SlatNumber, TestPin, 0)
                        ' Auto delay goes through the Add Delay button, so an empty delay box
                        ' shows its message and adds no delay, while the cue is still added.
                        If AutoDelay.Checked Then ButtonAddDelay.PerformClick()
                    Next
                Else
                    Dim tempPin As Object = tempApex.Pins(SlatNumber + 1, PinNumber)
                    If tempPin.Connected = True Then
                        PinsPanelArray(SlatNumber, PinNumber).BackgroundImage = SizedTPScrCnt
                    Else
                        PinsPanelArray(SlatNumber, PinNumber).BackgroundImage = SizedTPScrNCnt
                    End If
                    ' Create and Process New Button (separate function)
                    AddNewSeqButton("Fire Event", SelectedModule, ModType, SlatNumber, PinNumber, 0)
                    If AutoDelay.Checked Then ButtonAddDelay.PerformClick()
                End If
                UpdateSequenceLabelColor()

            Case Is = "M32"

                Dim CalculatedPinNumber As Integer
                ' Same numbering as DrawModuleDetails. Column 6, row 3 gives (6 - 5) * 8 + 3 = 11.
                CalculatedPinNumber = (SlatNumber - 5) * 8 + PinNumber
                If tempApex.Pins(CalculatedPinNumber).Connected = True Then
                    PinsPanelArray(SlatNumber, PinNumber).BackgroundImage = SizedTPScrCnt
                Else
                    PinsPanelArray(SlatNumber, PinNumber).BackgroundImage = SizedTPScrNCnt
                End If

                ' Create and Process New Button (separate function)
                AddNewSeqButton("Fire Event", SelectedModule, ModType, SlatNumber, PinNumber, 0)
                If AutoDelay.Checked Then ButtonAddDelay.PerformClick()
                UpdateSequenceLabelColor()

        End Select

    End Sub

    Sub SequenceClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Load selected sequence 
        Dim index As Integer = 0
        If SelectedSequence <> 0 Then
            ' reset previous sequence display (border and panel display)
            SequenceLabelArray(SelectedSequence).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            FLPLoadedSequence.Controls.Clear()

        End If

        ' Set selected sequence and load sequence buttons after 
        ' clearing the loaded sequence window (cleared above)
        SelectedSequence = CType(sender, System.Windows.Forms.Label).Tag
        SelectedSequenceEvent = -1
        ' Setting the name box raises TextChanged, which writes the same name back to the sequence
        ' and its label.
        TextBoxSequenceName.Text = SequenceLabelArray(SelectedSequence).Text
        SequenceLabelArray(SelectedSequence).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' Buttons are rebuilt in event order with Tag equal to the event index, so Controls order
        ' matches the sequence.
        For Each SeqEvent As SequenceEvent In APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents
            LoadSeqButton(SeqEvent.EventType, SeqEvent.ModNum, SeqEvent.ModType, SeqEvent.Slat, SeqEvent.SlatNumber, SeqEvent.Pin, SeqEvent.DelayTime, index)
            index += 1
        Next

    End Sub

    Private Sub SequenceEventBtnClickHandler(sender As Object, e As EventArgs)
        ' Sets the selected button in sequence (border drawing) and opens up delay time edit dialogue if delay.
        ' Update latest index (if button was previously selected, reset its border back to unselected)
        If SelectedSequenceEvent <> -1 Then
            ' SelectedSequenceEvent is used directly as an index into FLPLoadedSequence.Controls.
            ' This relies on button order matching Tag order.
            Dim tempButton As Button = CType(FLPLoadedSequence.Controls.Item(SelectedSequenceEvent), Button)
            tempButton.FlatStyle = FlatStyle.Standard
            tempButton.FlatAppearance.BorderSize = 1
        End If

        ' If this button index was previously selected, open delay update dialogue if type is Delay 
        If SelectedSequenceEvent = CType(sender, Button).Tag Then
            Dim SeqEventText As String = FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Text

            ' Don't allow delay updates on cues.
            If SeqEventText.Contains("Delay:") Then
                ' DelayUpdateBox to Edit Delay Time
                Dim tempX As Integer = FLPLoadedSequence.Location.X + FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Location.X
                Dim tempY As Integer = FLPLoadedSequence.Location.Y + FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Location.Y
                ' DelayUpdateBox belongs to PanelLeft, so the button position inside
                ' FLPLoadedSequence is offset by that panel's position. The extra 50 and 4 pixels
                ' place the box over the button's text.
                DelayUpdateBox.Location = New System.Drawing.Point(tempX + 50, tempY + 4)
                DelayUpdateBox.Text = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Item(SelectedSequenceEvent).DelayTime
                ' Capture also serves as the "edit open" flag tested by HandleMouseDown and
                ' DelayUpdate.
                DelayUpdateBox.Capture = True
                DelayUpdateBox.Visible = True
                DelayUpdateBox.BringToFront()
                DelayUpdateBox.Focus()
                DelayUpdateBox.SelectAll()

            End If
            ' else do nothing
        End If

        ' Update latest index and set the border on the now selected button
        SelectedSequenceEvent = CType(sender, Button).Tag
        CType(sender, Button).FlatStyle = FlatStyle.Flat
        CType(sender, Button).FlatAppearance.BorderSize = 3
    End Sub

    Private Sub DelayUpdateBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DelayUpdateBox.KeyPress
        ' Only allow numbers and decimal to be entered in the box.
        Dim KeysToKeep As String = "0123456789."
        ' Esc closes the editor and keeps the stored delay unchanged.
        If e.KeyChar = ChrW(27) Then
            ' If Esc key is pressed, empty the text and hide the box.
            Me.DelayUpdateBox.Text = ""
            Me.DelayUpdateBox.Capture = False
            Me.DelayUpdateBox.Visible = False
            FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Focus()
        Else
            If e.KeyChar = Chr(13) Then
                DelayUpdate()
            End If
            ' Enter is also marked handled, because only digits, the decimal point and Backspace
            ' reach the box.
            e.Handled = If((KeysToKeep.IndexOf(e.KeyChar) <> -1) OrElse (e.KeyChar = ControlChars.Back), False, True)
        End If
    End Sub

    Private Sub HandleMouseDown(sender As Object, e As MouseEventArgs)
        ' If delay update box is active, process the update and hide the box when mouse down
        If DelayUpdateBox.Capture Then DelayUpdate()
    End Sub

    ''' <summary>
    ''' DelayUpdate can run twice, from a mouse down and then from Leave. The second call finds
    ''' Capture already False and only hides the box and restores focus.
    ''' </summary>
    Private Sub DelayUpdateBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayUpdateBox.Leave
        DelayUpdate()
        ' DelayUpdateBox will lose focus when mouse down action is initiated on other elements.
    End Sub

    Private Sub DelayUpdate()
        If DelayUpdateBox.Capture And IsNumeric(DelayUpdateBox.Text) Then
            FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Text = "Delay: " & DelayUpdateBox.Text & " seconds"
            ' Converted with Visual Basic string-to-Single rules, e.g. "2.5" gives 2.5.
            Dim NewDelay As Single = DelayUpdateBox.Text
            APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Item(SelectedSequenceEvent).DelayTime = NewDelay
            DelayUpdateBox.Text = ""
            DelayUpdateBox.Capture = False
            DelayUpdateBox.Visible = False

        Else  ' if text is empty or no number, hide the box without changing the delay
            DelayUpdateBox.Text = ""
            DelayUpdateBox.Capture = False
            DelayUpdateBox.Visible = False

        End If
        ' Focus goes back to the selected button because the Delete, PgUp and PgDn handling needs
        ' FLPLoadedSequence to contain focus.
        FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Focus()
    End Sub

    Private Sub ButtonDeleteSeqItem_Click(sender As Object, e As EventArgs) Handles ButtonDeleteSeqItem.Click

        DeleteSeqButton(SelectedSequenceEvent)
        UpdateSequenceLabelColor()
        ' After a deletion with no remaining selection, the first event becomes selected when any
        ' are left.
        If SelectedSequenceEvent = -1 Then
            If APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents > 0 Then SelectedSequenceEvent = 0
        End If
        If APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents > 0 Then
            Dim tempButton As Button = CType(FLPLoadedSequence.Controls.Item(SelectedSequenceEvent), Button)
            tempButton.FlatStyle = FlatStyle.Flat
            tempButton.FlatAppearance.BorderSize = 3
        End If
    End Sub

    Private Sub ButtonClearSeq_Click(sender As Object, e As EventArgs) Handles ButtonClearSeq.Click
        ' Clears the sequence list of items if user OK's the action.
        If SelectedSequence = 0 Then Exit Sub

        Dim SeqClearResponse As MsgBoxResult
        Dim DeleteIndex As Integer = 0
        SeqClearResponse = MsgBox("This will delete the entire sequence.  Continue with sequence deletion?", vbQuestion + vbYesNo, "Delete Sequence?")
        If SeqClearResponse = vbYes Then
            For DeleteIndex = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Count - 1 To 0 Step -1
                APEX_Firing_Software.SequencesArray(SelectedSequence).RemoveSequenceEvent(DeleteIndex)
            Next
            ' The old object is replaced, and its name is reset to "Sequence n" for slot n.
            APEX_Firing_Software.SequencesArray(SelectedSequence) = New Sequence
            APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceName = "Sequence " & SelectedSequence
            APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents = 0
            APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceIndex = SelectedSequence
            SequenceLabelArray(SelectedSequence).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            FLPLoadedSequence.Controls.Clear()
            SelectedSequenceEvent = -1

        End If
        ' Runs even when the clear was cancelled. Pin images are rebuilt from the refreshed
        ' InSequence flags.
        APEX_Firing_Software.SetModuleSequenceContinuity()
        If SelectedModule <> 128 Then DrawModuleDetails(SelectedModule)

        UpdateSequenceLabelColor()
    End Sub

    Private Sub ButtonMoveSeqItemUp_Click(sender As Object, e As EventArgs) Handles ButtonMoveSeqItemUp.Click
        MoveButtonUp(SelectedSequenceEvent)
    End Sub

    Private Sub ButtonMoveSeqItemDown_Click(sender As Object, e As EventArgs) Handles ButtonMoveSeqItemDown.Click
        MoveButtonDown(SelectedSequenceEvent)
    End Sub

    ' Function to create a new button and add to the FLPloadedSequence flow control
    Private Sub AddNewSeqButton(ByVal Type As String, ByVal ModNumber As Integer, ByVal ModType As String, ByVal Slat As Integer, ByVal Pin As Integer, ByVal DelayTime As Single)
        Dim intPin As Integer
        ' Delay events pass Slat 0, so they still receive the first heading value.
        Dim SlatLetter As String = APEX_Firing_Software.SlatHeadingValues(Slat)
        Dim ApexMod
        If SelectedSequence = 0 Then
            MsgBox("Select the Sequence at the top of the screen that you would like to build.")
            Exit Sub
        End If

        Dim tempButton As New Button()
        tempButton.Size = New System.Drawing.Size(124, 25)
        ' The event count before this add is the zero-based position at the end of the list, and
        ' it becomes the button's Tag.
        tempButton.Name = "SeqBtn" & APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents
        tempButton.Tag = APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents
        tempButton.FlatStyle = FlatStyle.Standard
        tempButton.FlatAppearance.BorderSize = 1

        If Type = "Fire Event" Then
            If ModType = "M32" Then
                ' Same column and row to pin mapping as ProcessPinClick. Slat 7, pin 2 gives 18.
                intPin = (Slat - 5) * 8 + Pin
                tempButton.Text = "Fire: " & ModType & " " & ModNumber & "-" & intPin
            Else
                tempButton.Text = "Fire: " & ModType & " " & ModNumber & "-" & SlatLetter & "-" & Pin
            End If
            ' Determine available pin properties    
            If APEX_Firing_Software.ConnectedModules(ModNumber).ContPerformed = False Then
                tempButton.BackColor = Color.LightGray
            Else
                Select Case ModType
                    Case Is = "M32"
                        ApexMod = New Modules.M32
                        ApexMod = APEX_Firing_Software.ConnectedModules(ModNumber)
                        If ApexMod.Pins(intPin).Connected = True Then
                            tempButton.BackColor = Color.LawnGreen
                        Else
                            tempButton.BackColor = Color.LightGray
                        End If

                    Case Is = "M156"
                        ApexMod = New Modules.M156
                        ApexMod = APEX_Firing_Software.ConnectedModules(ModNumber)
                        If ApexMod.Pins(Slat + 1, Pin).Connected = True Then
                            tempButton.BackColor = Color.LawnGreen
                        Else
                            tempButton.BackColor = Color.LightGray
                        End If

                    Case Is = "M144"
                        ApexMod = New Modules.M144
                        ApexMod = APEX_Firing_Software.ConnectedModules(ModNumber)
                        If ApexMod.Pins(Slat + 1, Pin).Connected = True Then
                            tempButton.BackColor = Color.LawnGreen
                        Else
                            tempButton.BackColor = Color.LightGray
                        End If

                    Case Is = "NA"
                        tempButton.BackColor = Color.LightGray

                    Case Else
                        tempButton.BackColor = Color.Pink ' Error.  Shouldn't get here.
                End Select
            End If
        ElseIf Type = "Delay" Then
            tempButton.Text = "Delay: " & DelayTime & " seconds"
            tempButton.BackColor = Color.LightSkyBlue
            ' "Delay: 12.5 seconds" is 19 characters and fits. "Delay: 12.25 seconds" is 20 and
            ' gets a two-line button.
            If tempButton.Text.Length > 19 Then tempButton.Size = New Size(124, 40)
        End If

        AddHandler tempButton.Click, AddressOf SequenceEventBtnClickHandler
        FLPLoadedSequence.Controls.Add(tempButton)
        FLPLoadedSequence.ScrollControlIntoView(tempButton)
        ' The sequence object is updated after the button is added. Button Tag and event index
        ' only agree when both steps complete.
        APEX_Firing_Software.SequencesArray(SelectedSequence).NewSequenceEvent(Type, ModNumber, ModType, SlatLetter, Slat, Pin, DelayTime)
    End Sub

    Private Sub LoadSeqButton(ByVal Type As String, ByVal ModNumber As Integer, ByVal ModType As String, ByVal Slat As String, ByVal SlatNumber As Integer, ByVal Pin As Integer, ByVal DelayTime As Single, ByVal Index As Integer)
        Dim intPin As Integer
        Dim ApexMod


        Dim tempButton As New Button()
        tempButton.Size = New System.Drawing.Size(124, 25)
        tempButton.Tag = Index
        tempButton.FlatStyle = FlatStyle.Standard
        tempButton.FlatAppearance.BorderSize = 1

        'Create Button for Fire Pin Sequence event and set available pin properties
        If Type = "Fire Event" Then
            Select Case ModType
                Case "M32"
                    intPin = (SlatNumber - 5) * 8 + Pin
                    ApexMod = New Modules.M32
                    ApexMod = APEX_Firing_Software.ConnectedModules(ModNumber)
                    tempButton.Text = "Fire: " & ModType & " " & ModNumber & "-" & intPin
                    If ApexMod.Pins(intPin).Connected = True Then
                        tempButton.BackColor = Color.LawnGreen
                    Else
                        tempButton.BackColor = Color.LightGray
                    End If
                Case "M144", "M156"
                    ' M144 and M156 share this path because both index pins as Pins(slat + 1,
                    ' pin).
                    ApexMod = New Modules.M144
                    ApexMod = APEX_Firing_Software.ConnectedModules(ModNumber)
                    tempButton.Text = "Fire: " & ModType & " " & ModNumber & "-" & Slat & "-" & Pin
                    If ApexMod.Pins(SlatNumber + 1, Pin).Connected = True Then
                        tempButton.BackColor = Color.LawnGreen
                    Else
                        tempButton.BackColor = Color.LightGray
                    End If
                Case Else
            End Select
        ElseIf Type = "Delay" Then
            tempButton.Text = Type & ": " & DelayTime & " seconds"
            tempButton.BackColor = Color.LightSkyBlue
        End If

        AddHandler tempButton.Click, AddressOf SequenceEventBtnClickHandler
        FLPLoadedSequence.Controls.Add(tempButton)
        UpdateSequenceLabelColor()

    End Sub

    Private Sub DeleteSeqButton(ByVal Index As Integer)
        ' Deletes a sequence button from loaded sequence flow panel
        If SelectedSequenceEvent = -1 Then Exit Sub

        For Each tempButtonControl As Control In FLPLoadedSequence.Controls

            Dim tempButton As Button = CType(tempButtonControl, Button)
            If tempButton.Tag = Index Then
                ' Delete item from sequence list with Index = Tag of button
                ' Remove control and set sequence and pin properties
                Dim ModNumber = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Item(Index).ModNum
                Dim ModType = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Item(Index).ModType
                ' SlatNumber is the 0-based grid column, while Pins uses Slat + 1 for the M144 and
                ' M156 types.
                Dim Slat = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Item(Index).SlatNumber
                Dim Pin = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Item(Index).Pin

                Dim ApexMod As Object = APEX_Firing_Software.ConnectedModules(ModNumber)

                FLPLoadedSequence.Controls.Remove(tempButton)
                ' Update sequence object
                APEX_Firing_Software.SequencesArray(SelectedSequence).RemoveSequenceEvent(Index)
                ' InSequence is recomputed before the image is chosen, because the pin may still
                ' be used by another event or sequence.
                APEX_Firing_Software.SetModuleSequenceContinuity()

                ' Only the grid on screen shows this module's pins.
                If ModNumber = SelectedModule Then
                    Select Case ModType
                        'Delete Button for Fire Pin Sequence event and set available pin properties
                        Case Is = "M32"
                            ' Lightning Pack has no sliding or fixed grouping like TP Pack
                            Dim PinNumber As Integer = (Slat - 5) * 8 + Pin
                            If ApexMod.Pins(PinNumber).InSequence = False Then
                                Dim tempPin = ApexMod.Pins(PinNumber)
                                If tempPin.Connected = True Then
                                    PinsPanelArray(Slat, Pin).BackgroundImage = APEX_Firing_Software.SizedContYes
                                Else
                                    PinsPanelArray(Slat, Pin).BackgroundImage = APEX_Firing_Software.SizedContNo
                                End If
                            Else
                                Dim tempPin = ApexMod.Pins(PinNumber)
                                If tempPin.Connected = True Then
                                    PinsPanelArray(Slat, Pin).BackgroundImage = SizedTPScrCnt
                                Else
                                    PinsPanelArray(Slat, Pin).BackgroundImage = SizedTPScrNCnt
                                End If
                            End If
                        Case Is = "M144", "M156"
                            If ApexMod.Pins(Slat + 1, Pin).InSequence = False Then
                                Dim tempPin = ApexMod.Pins(Slat + 1, Pin)
                                If tempPin.Connected = True Then
                                    PinsPanelArray(Slat, Pin).BackgroundImage = APEX_Firing_Software.SizedContYes
                                Else
                                    PinsPanelArray(Slat, Pin).BackgroundImage = APEX_Firing_Software.SizedContNo
                                End If
                            Else
                                Dim tempPin = ApexMod.Pins(Slat + 1, Pin)
                                If tempPin.Connected = True Then
                                    PinsPanelArray(Slat, Pin).BackgroundImage = SizedTPScrCnt
                                Else
                                    PinsPanelArray(Slat, Pin).BackgroundImage = SizedTPScrNCnt
                                End If
                            End If

                    End Select
                End If

            End If
        Next

        ' Change the tag value for the following items (lower the tag value on the buttons to account for the deleted item)
        For Each tempButtonControl As Control In FLPLoadedSequence.Controls
            Dim tempButton As Button = CType(tempButtonControl, Button)
            ' for all items > deleted item, lower the index by 1 to match the item index value
            If tempButton.Tag > Index Then
                ' Keeps every Tag equal to its button's position and event index. Deleting index 2
                ' of five buttons turns tags 3 and 4 into 2 and 3.
                tempButton.Tag = tempButton.Tag - 1
                tempButton.TabIndex -= 1
            End If
        Next
        ' If last item button deleted, decrement SelectedSequenceEvent so that there will be a selected event.
        If SelectedSequenceEvent = APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents Then SelectedSequenceEvent -= 1
        ' If the last of five events (index 4) was deleted, four remain and the selection above
        ' drops to 3. Only the button whose Tag matches the selection gets the thick flat border
        ' and focus, so Delete, PgUp and PgDn keep acting on it.
        For Each Tempbutton In FLPLoadedSequence.Controls
            If Tempbutton.Tag = SelectedSequenceEvent Then
                Tempbutton.FlatStyle = FlatStyle.Flat
                Tempbutton.FlatAppearance.BorderSize = 3
                Tempbutton.Focus()
            End If
        Next

    End Sub

    Private Sub MoveButtonUp(ByVal Index As Integer)
        If SelectedSequenceEvent = -1 Then Exit Sub
        ' The first event cannot move up.
        If SelectedSequenceEvent = 0 Then Exit Sub

        For Each tempButtonControl As Control In FLPLoadedSequence.Controls
            Dim tempButton As Button = CType(tempButtonControl, Button)
            If tempButton.Tag = Index - 1 Then
                ' item to be moved up, 
                tempButton.Tag = tempButton.Tag + 1
                tempButton.TabIndex += 1
            ElseIf tempButton.Tag = Index Then
                tempButton.Tag = tempButton.Tag - 1
                tempButton.TabIndex -= 1
            End If
        Next
        ' SetChildIndex moves the button so that Controls order, Tag values and the event order in
        ' the sequence stay the same. The Tag swap above and MoveEventUp below must always run
        ' together. Example for Index 3: the button tagged 2 becomes 3, the button tagged 3
        ' becomes 2 and moves to position 2.
        FLPLoadedSequence.Controls.SetChildIndex(FLPLoadedSequence.Controls.Item(Index), Index - 1)
        APEX_Firing_Software.SequencesArray(SelectedSequence).MoveEventUp(Index)
        SelectedSequenceEvent = SelectedSequenceEvent - 1
    End Sub

    Private Sub MoveButtonDown(ByVal Index As Integer)
        If SelectedSequenceEvent = -1 Then Exit Sub
        ' The last event cannot move down.
        If SelectedSequenceEvent = APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents - 1 Then Exit Sub

        For Each tempButtonControl As Control In FLPLoadedSequence.Controls
            Dim tempButton As Button = CType(tempButtonControl, Button)
            If tempButton.Tag = Index Then
                ' item to be moved down, 
                tempButton.Tag = tempButton.Tag + 1
                tempButton.TabIndex += 1
            ElseIf tempButton.Tag = Index + 1 Then
                tempButton.Tag = tempButton.Tag - 1
                tempButton.TabIndex -= 1
            End If
        Next
        ' Mirror of MoveButtonUp. For Index 3, the button tagged 4 becomes 3, the selected one
        ' becomes 4 and moves to position 4, and the sequence event moves down to match.
        FLPLoadedSequence.Controls.SetChildIndex(FLPLoadedSequence.Controls.Item(Index), Index + 1)
        APEX_Firing_Software.SequencesArray(SelectedSequence).MoveEventDown(Index)
        SelectedSequenceEvent = SelectedSequenceEvent + 1
    End Sub

    Public Sub frmSequenceBuilder_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Process keypresses for Delete, Page Up, Page Down from main form

        If (e.KeyCode = Keys.Delete) And (FLPLoadedSequence.ContainsFocus) Then
            ' When the selected button does not have focus, Enter sent to the focused button
            ' raises its Click. That makes the focused button the selected event, so the key acts
            ' on it.
            If SelectedSequenceEvent = -1 OrElse FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Focused = False Then SendKeys.SendWait("{Enter}")

            ' Delete item from sequence list with Index = Tag of button and PgUp/PgDn press.
            DeleteSeqButton(SelectedSequenceEvent)
        End If

        ' Check for PgUp key
        If (e.KeyCode = Keys.Prior) And (FLPLoadedSequence.ContainsFocus) Then
            If SelectedSequenceEvent = -1 OrElse FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Focused = False Then SendKeys.SendWait("{Enter}")
            ' item to be moved up, 
            MoveButtonUp(SelectedSequenceEvent)

        End If

        ' Check for PgDn key
        If (e.KeyCode = Keys.Next) And (FLPLoadedSequence.ContainsFocus) Then
            If SelectedSequenceEvent = -1 OrElse FLPLoadedSequence.Controls.Item(SelectedSequenceEvent).Focused = False Then SendKeys.SendWait("{Enter}")
            ' item to be moved down
            MoveButtonDown(SelectedSequenceEvent)

        End If

    End Sub

    Private Sub TextBoxSequenceName_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSequenceName.TextChanged
        ' The designer limits names to 18 characters. Each edit updates both the stored name and
        ' the label.
        If Not SelectedSequence = 0 Then
            ' Keeps Sequence Name synchronized to the SequencesArray object
            APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceName = TextBoxSequenceName.Text
            SequenceLabelArray(SelectedSequence).Text = TextBoxSequenceName.Text
        End If
    End Sub

    Private Sub TextBoxAddModNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxAddModNum.KeyPress
        ' Only allow numbers in the module number box.  
        Dim KeysToKeep As String = "0123456789"
        e.Handled = If((KeysToKeep.IndexOf(e.KeyChar) <> -1) OrElse (e.KeyChar = ControlChars.Back), False, True)
    End Sub

    Private Sub ButtonAddModule_Click(sender As Object, e As EventArgs) Handles ButtonAddModule.Click
        ' Adds a disconnected module so that its cues can be included in sequences.
        If TextBoxAddModNum.Text = Nothing Or ComboBoxAddModType.SelectedItem Is Nothing Then
            MsgBox("Enter module number and select module type.")
            Exit Sub
        End If
        ' The box takes at most three digits, so CInt gives 0 to 999 and only 1 to 128 is accepted
        ' below. Only a slot whose type is "NA" can be replaced.
        Dim tempModNum As Integer = CInt(TextBoxAddModNum.Text)

        ' Skip if invalid (missing or out of bounds) module entered
        If tempModNum = 0 Or tempModNum > 128 Then
            MsgBox("The entered module number is not valid.  Enter value between 1 and 128.")
        ElseIf Not (APEX_Firing_Software.ConnectedModules(tempModNum).ModuleType = "NA") Then
            ' Skip if module is already active
            MsgBox("The entered module is connected.  Select the Module below to add cues to sequence.")
        Else
            ' Populate disconnected module in the module array
            APEX_Firing_Software.ConnectedModules(tempModNum) = New Modules.ApexModule()
            ' Based on selection of index add to the module type
            Select Case ComboBoxAddModType.SelectedIndex()
                Case Is = 2
                    APEX_Firing_Software.ConnectedModules(tempModNum) = New Modules.M156
                Case Is = 1
                    APEX_Firing_Software.ConnectedModules(tempModNum) = New Modules.M144
                Case Is = 0
                    APEX_Firing_Software.ConnectedModules(tempModNum) = New Modules.M32
            End Select
        End If
        ' Redraws in every case, which also clears the current module selection.
        DrawModules()
    End Sub

    Private Sub TextBoxAddDelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxAddDelay.KeyPress
        ' Only allow numbers and decimal to be entered in the box.
        Dim KeysToKeep As String = "0123456789."
        e.Handled = If((KeysToKeep.IndexOf(e.KeyChar) <> -1) OrElse (e.KeyChar = ControlChars.Back), False, True)
    End Sub

    Private Sub ButtonAddDelay_Click(sender As Object, e As EventArgs) Handles ButtonAddDelay.Click
        ' check for valid entry - if not display dialogue with help data
        If Not IsNumeric(TextBoxAddDelay.Text) Then
            MsgBox("Enter delay time in seconds" & vbCrLf & vbCrLf & "Examples: ""5.25"", ""15"", ""0.5"")")
            Exit Sub
        Else
            ' Delays are stored with module 0, type "NA", slat 0 and pin 0. The text is converted
            ' to Single, e.g. "0.5" gives 0.5.
            AddNewSeqButton("Delay", 0, "NA", 0, 0, CType(TextBoxAddDelay.Text, Single))
        End If
    End Sub

    Private Sub ButtonSaveSeq_Click(sender As Object, e As EventArgs) Handles ButtonSaveSeq.Click
        Dim SaveSeqDialogue As New SaveFileDialog
        SaveSeqDialogue.Filter = "Show Files (*.seq)|*.seq"


        If SaveSeqDialogue.ShowDialog() = DialogResult.OK Then
            Dim SeqOutput As New StreamWriter(SaveSeqDialogue.FileName)
            Dim currSequence As Sequence
            ' currSequence refers to the stored sequence itself, so the file reflects its current
            ' state.
            currSequence = APEX_Firing_Software.SequencesArray(SelectedSequence)
            SeqOutput.WriteLine("SequenceFileType,Single")
            SeqOutput.WriteLine("Name," & currSequence.SequenceName)
            SeqOutput.WriteLine("NumberEvents," & currSequence.NumberofEvents)
            For Each Item In currSequence.SequenceEvents
                Dim LineTemp As String = Nothing
                ' Each event line has eight fields: type, an empty field, module number, module
                ' type, slat letter, slat number, pin and delay. The loader reads fields 2 to 7,
                ' so field positions must stay in step with it.
                LineTemp = Item.EventType & ",," & Item.ModNum & "," & Item.ModType & "," & Item.Slat & "," & Item.SlatNumber & "," & Item.Pin & "," & Item.DelayTime
                SeqOutput.WriteLine(LineTemp)
            Next
            SeqOutput.Close()
            MsgBox("File successfully saved.")

        End If


    End Sub

    Private Sub ButtonSaveAllSeq_Click(sender As Object, e As EventArgs) Handles ButtonSaveAllSeq.Click
        Dim SaveSeqDialogue As New SaveFileDialog
        SaveSeqDialogue.Filter = "Show Files (*.seq)|*.seq"


        If SaveSeqDialogue.ShowDialog() = DialogResult.OK Then

            Dim SeqOutput As New StreamWriter(SaveSeqDialogue.FileName)
            SeqOutput.WriteLine("SequenceFileType,All")

            ' Same slot range as the sequence labels. Each sequence writes a Name and a
            ' NumberEvents line before its events.
            For SequenceIndex = 1 To APEX_Firing_Software.SequencesArray.GetUpperBound(0) - 1
                SeqOutput.WriteLine("Name," & APEX_Firing_Software.SequencesArray(SequenceIndex).SequenceName)
                SeqOutput.WriteLine("NumberEvents," & APEX_Firing_Software.SequencesArray(SequenceIndex).NumberofEvents)
                For Each Item In APEX_Firing_Software.SequencesArray(SequenceIndex).SequenceEvents
                    Dim LineTemp As String = Nothing
                    LineTemp = Item.EventType & ",," & Item.ModNum & "," & Item.ModType & "," & Item.Slat & "," & Item.SlatNumber & "," & Item.Pin & "," & Item.DelayTime
                    SeqOutput.WriteLine(LineTemp)
                Next
            Next

            SeqOutput.Close()
            MsgBox("File successfully saved.")

        End If


    End Sub

    Private Sub ButtonLoadSeq_Click(sender As Object, e As EventArgs) Handles ButtonLoadSeq.Click
        Dim CurrentLine() As String
        Dim LoadSeqDialogue As New OpenFileDialog
        Dim FileType As String = "NA"
        If SelectedSequence = 0 Then
            MsgBox("Select the Sequence at the top of the screen before loading.")
            Exit Sub
        ElseIf APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents > 0 Then
            ' Only the selected sequence is checked for existing events before the overwrite
            ' warning.
            If MsgBox("Currently loaded Sequence or Sequences will be overwritten.", vbOKCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If

        LoadSeqDialogue.Filter = "Show Files (*.seq)|*.seq"
        Dim LoadSequenceFile As String
        Dim DeleteIndex As Integer

        If LoadSeqDialogue.ShowDialog() = DialogResult.OK Then
            ' Get file and prepare/initialize the presently selected sequence by freeing events and associated buttons
            LoadSequenceFile = LoadSeqDialogue.FileName
            SelectedSequenceEvent = -1
            FLPLoadedSequence.Controls.Clear()
            ' The selected slot is reset before the file is read, so a "Single" file replaces its
            ' contents.
            APEX_Firing_Software.SequencesArray(SelectedSequence) = New Sequence
            APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents = 0
            APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceIndex = SelectedSequence

            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(LoadSequenceFile)
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                Do While Not MyReader.EndOfData
                    ' An exception on any line is reported and parsing continues with the next
                    ' line.
                    Try
                        CurrentLine = MyReader.ReadFields()

                        ' parse file type
                        If CurrentLine(0) = "SequenceFileType" Then
                            FileType = CurrentLine(1)
                            ' A "Single" file keeps the current SelectedSequence, so its events
                            ' fill the slot just reset. An "All" file fills slots from 1 upward,
                            ' one per Name line.
                            If FileType = "All" Then
                                ' Set SelectedSequence to zero so that name increment line (following) will increment to first sequence slot            
                                SelectedSequence = 0
                            ElseIf FileType = "NA" Then
                                MsgBox("Error loading Sequence File.")
                            End If

                        End If

                        ' parse sequence name (new sequence name or additional sequence name to be loaded)
                        If CurrentLine(0) = "Name" Then
                            'Check whether adding to current sequence or if first sequence 
                            If FileType = "All" Then
                                ' If it's a file of multiple sequences, update the array index and clear the sequence to be uploaded with.
                                SelectedSequence += 1
                                ' Remove all SequenceEvents from Sequences object - Using Sequence SequenceEvent Object Methods
                                For DeleteIndex = APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceEvents.Count - 1 To 0 Step -1
                                    APEX_Firing_Software.SequencesArray(SelectedSequence).RemoveSequenceEvent(DeleteIndex)
                                Next
                                APEX_Firing_Software.SequencesArray(SelectedSequence) = New Sequence
                                APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceName = "Sequence " & SelectedSequence
                                APEX_Firing_Software.SequencesArray(SelectedSequence).NumberofEvents = 0
                                APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceIndex = SelectedSequence
                                SequenceLabelArray(SelectedSequence).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                            End If
                            ' Update the Sequence Name (loads/adds-to file data)
                            APEX_Firing_Software.SequencesArray(SelectedSequence).SequenceName = CurrentLine(1)
                        End If

                        ' parse number of events (Redundant and does not actually update Sequences Object NumberOfEvents)
                        If CurrentLine(0) = "NumberEvents" Then
                        End If

                        ' parse sequence events and update the NumberOfEvents for each 
                        If CurrentLine(0) = "Fire Event" Or CurrentLine(0) = "Delay" Then
                            ' SelectedSequenceEvent only counts loaded events here and is reset to
                            ' -1 after the loop.
                            SelectedSequenceEvent += 1
                            ' Fields 2 to 7 line up with the columns written by the save routines,
                            ' and field 1 is the empty separator.
                            APEX_Firing_Software.SequencesArray(SelectedSequence).NewSequenceEvent(CurrentLine(0), CurrentLine(2), CurrentLine(3), CurrentLine(4), CurrentLine(5), CurrentLine(6), CurrentLine(7))
                            ' Make sure that the Sequences Object updates to reflect added sequence event but that buttons are not drawn to screen until loaded.
                        End If

                    Catch ex As Exception
                        MsgBox("Error loading Sequence(s) from file: " & ex.Message)
                    End Try
                Loop
            End Using
        End If

        ' Clean up screen (deselect sequences, pin events, etc.)
        SelectedSequence = 0
        ' With no sequence selected after loading, the event panel stays empty until a sequence
        ' label is clicked.
        SelectedSequenceEvent = -1

        ' Update the sequence event buttons to the loaded sequences
        FLPLoadedSequence.Controls.Clear()

        For index As Integer = 1 To APEX_Firing_Software.SequencesArray.GetUpperBound(0) - 1
            SequenceLabelArray(index).Text = APEX_Firing_Software.SequencesArray(index).SequenceName
            SequenceLabelArray(index).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            If APEX_Firing_Software.SequencesArray(index).NumberofEvents > 0 Then
                SequenceLabelArray(index).BackColor = System.Drawing.Color.LawnGreen
            Else
                SequenceLabelArray(index).BackColor = System.Drawing.SystemColors.Control
            End If
        Next

        ' Flags are recomputed for the loaded events, then modules are redrawn, which also clears
        ' the module selection.
        APEX_Firing_Software.SetModuleSequenceContinuity()
        DrawModules()

    End Sub

End Class
