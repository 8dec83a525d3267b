' Builds and runs the form's touch-panel firing screen. InitializeTouchPanel creates 129 module
' tiles, a 13 by 13 grid of slat/pin cells and one label per sequence, and wires their Click
' events to the handlers here. A tile click goes to TPProcessClickedModule, a cell click goes to
' TPFirePinCue, and a sequence label click goes to SequenceClickHandler. Arming runs continuity
' through ThisHardware, arms every module that performed continuity and starts the fire timer;
' disarming stops that timer and disarms those modules. Sequence clicks take effect only while
' TouchPanelArmed is True, and only the arm handler sets it.
Imports APEXApplication.Modules

Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run before any of the click handlers below can fire, because it creates the controls
    ''' they read and attaches the handlers to them.
    ''' </summary>
    Private Sub InitializeTouchPanel()

        Dim Pincounter As Integer
        Dim i As Integer

        TPModuleDetailPanel.SuspendLayout()

        Dim ModuleCounter As Integer

        ' Indices 0 through 128 give 129 tiles, one for each ConnectedModules slot that
        ' SetModuleSequenceContinuity scans.
        For ModuleCounter = 0 To 128
            TPModulePanelArray(ModuleCounter) = New DoubleBufferPanel
            TPModuleLabelArray(ModuleCounter) = New Label
            TPModulePanelArray(ModuleCounter).Visible = False
            ' The index is stored as a string on both the panel and its label, so
            ' TPProcessClickedModule can turn either sender back into an array index with
            ' Convert.ToInt32.
            TPModulePanelArray(ModuleCounter).Tag = CStr(ModuleCounter)
            TPModuleLabelArray(ModuleCounter).Tag = CStr(ModuleCounter)
            TPModulePanelArray(ModuleCounter).Size = New System.Drawing.Size(95, 90)
            TPModulePanelArray(ModuleCounter).BackgroundImageLayout = ImageLayout.Zoom
            TPModulePanelArray(ModuleCounter).BackColor = Color.Transparent
            TPModuleFlowLayoutPanel.Controls.Add(TPModulePanelArray(ModuleCounter))
            TPModulePanelArray(ModuleCounter).Controls.Add(TPModuleLabelArray(ModuleCounter))
            ' Clicks on the tile and on its label both end in TPProcessClickedModule. Without the
            ' label handler, a click landing on the text would do nothing.
            AddHandler TPModulePanelArray(ModuleCounter).Click, AddressOf TPModuleClickHandler
            AddHandler TPModuleLabelArray(ModuleCounter).Click, AddressOf TPModuleLabelClickHandler
        Next

        'Add Pins Panels & Labels: (0 to 12 instead of 1 to 12 because each slat has a NCON/Pin0)
        For Slatcounter = 0 To 12
            ' Each slat gets 13 cells, and cell 0 is its heading rather than a pin.
            For Pincounter = 0 To 12
                TPPinsPanelArray(Slatcounter, Pincounter) = New DoubleBufferPanel
                TPPinsLabelArray(Slatcounter, Pincounter) = New Label

                TPPinsPanelArray(Slatcounter, Pincounter).BorderStyle = BorderStyle.FixedSingle
                TPPinsPanelArray(Slatcounter, Pincounter).Dock = DockStyle.None
                TPPinsPanelArray(Slatcounter, Pincounter).BackgroundImageLayout = ImageLayout.Zoom
                TPPinsPanelArray(Slatcounter, Pincounter).BackColor = Color.Transparent
                TPPinsPanelArray(Slatcounter, Pincounter).Visible = False
                ' TPFirePinCue receives this comma-separated string, for example heading value, 4,
                ' 2 for slat 2 pin 4. Its field order must stay in step with whatever parses it.
                TPPinsPanelArray(Slatcounter, Pincounter).Tag = SlatHeadingValues(Slatcounter) & "," & Pincounter & "," & Slatcounter 'Tag = Slat letter, Pin, Slat for click handler
                TPPinsLabelArray(Slatcounter, Pincounter).Tag = SlatHeadingValues(Slatcounter) & "," & Pincounter & "," & Slatcounter 'Tag = Slat letter, Pin, Slat for click handler
                TPModuleDetailPanel.Controls.Add(TPPinsPanelArray(Slatcounter, Pincounter))
                TPPinsLabelArray(Slatcounter, Pincounter).Dock = DockStyle.Top
                TPPinsLabelArray(Slatcounter, Pincounter).TextAlign = ContentAlignment.TopLeft
                TPPinsPanelArray(Slatcounter, Pincounter).Controls.Add(TPPinsLabelArray(Slatcounter, Pincounter))
                ' Cell 0 is skipped before the handlers are attached, so clicking a slat heading
                ' never fires a cue.
                If Pincounter = 0 Then Continue For
                AddHandler TPPinsPanelArray(Slatcounter, Pincounter).Click, AddressOf TPPinsClickHandler
                AddHandler TPPinsLabelArray(Slatcounter, Pincounter).Click, AddressOf TPPinsLabelClickHandler
            Next

            'Rearrange Slat Label (to end of pin array):
            TPPinsPanelArray(Slatcounter, 0).BorderStyle = BorderStyle.None
            ' Cell 0 is restyled as the slat heading: no border and bold bottom-centred text, set
            ' apart from the pin cells.
            TPPinsLabelArray(Slatcounter, 0).TextAlign = ContentAlignment.BottomCenter
            TPPinsLabelArray(Slatcounter, 0).Dock = DockStyle.Bottom
            TPPinsLabelArray(Slatcounter, 0).Font = New System.Drawing.Font(TPPinsLabelArray(Slatcounter, 0).Font, System.Drawing.FontStyle.Bold)
        Next

        'Touch Panel Sequence Labels
        For i = 1 To SequencesArray.GetUpperBound(0) - 1
            ' The loop starts at 1 and stops one short of the upper bound. It covers the same
            ' sequence range as ButtonSequenceAbort_Click and the continuity pass, so the first
            ' and last entries of SequencesArray get no label.
            SequenceLabelArray(i) = New Label
            SequenceLabelArray(i).Font = New Font("Calibri", 9, FontStyle.Regular)
            SequenceLabelArray(i).Text = SequencesArray(i).SequenceName
            ' The integer index stored here is read back by SequenceClickHandler to select the
            ' sequence to fire.
            SequenceLabelArray(i).Tag = i
            SequenceLabelArray(i).BorderStyle = BorderStyle.FixedSingle
            SequenceLabelArray(i).Margin = New Padding(2, 2, 2, 2)
            SequenceLabelArray(i).Dock = DockStyle.None
            SequenceLabelArray(i).Height = 20
            SequenceLabelArray(i).Width = 135
            SequenceLabelArray(i).TextAlign = ContentAlignment.MiddleCenter

            FLPSequenceLabels.Controls.Add(SequenceLabelArray(i))
            AddHandler SequenceLabelArray(i).Click, AddressOf SequenceClickHandler
            SequencesArray(i).SequenceName = SequenceLabelArray(i).Text
        Next

        'TP Firing Sequence Cue Colors
        TPColorSequence(0) = Color.FromArgb(0, 102, 204)
        ' Entries 0 to 14 lighten step by step from (0,102,204) to (102,178,255), and 15 to 29
        ' repeat them in reverse. Stepping through indices 0 to 29 and wrapping therefore fades to
        ' light and back without a jump at the wrap.
        TPColorSequence(1) = Color.FromArgb(0, 108, 217)
        TPColorSequence(2) = Color.FromArgb(0, 115, 229)
        TPColorSequence(3) = Color.FromArgb(0, 121, 242)
        TPColorSequence(4) = Color.FromArgb(0, 128, 255)
        TPColorSequence(5) = Color.FromArgb(13, 134, 255)
        TPColorSequence(6) = Color.FromArgb(25, 141, 255)
        TPColorSequence(7) = Color.FromArgb(38, 147, 255)
        TPColorSequence(8) = Color.FromArgb(51, 153, 255)
        TPColorSequence(9) = Color.FromArgb(64, 159, 255)
        TPColorSequence(10) = Color.FromArgb(76, 166, 255)
        TPColorSequence(11) = Color.FromArgb(82, 169, 255)
        TPColorSequence(12) = Color.FromArgb(89, 172, 255)
        TPColorSequence(13) = Color.FromArgb(95, 175, 255)
        TPColorSequence(14) = Color.FromArgb(102, 178, 255)
        TPColorSequence(15) = Color.FromArgb(102, 178, 255)
        TPColorSequence(16) = Color.FromArgb(95, 175, 255)
        TPColorSequence(17) = Color.FromArgb(89, 172, 255)
        TPColorSequence(18) = Color.FromArgb(82, 169, 255)
        TPColorSequence(19) = Color.FromArgb(76, 166, 255)
        TPColorSequence(20) = Color.FromArgb(64, 159, 255)
        TPColorSequence(21) = Color.FromArgb(51, 153, 255)
        TPColorSequence(22) = Color.FromArgb(38, 147, 255)
        TPColorSequence(23) = Color.FromArgb(25, 141, 255)
        TPColorSequence(24) = Color.FromArgb(13, 134, 255)
        TPColorSequence(25) = Color.FromArgb(0, 128, 255)
        TPColorSequence(26) = Color.FromArgb(0, 121, 242)
        TPColorSequence(27) = Color.FromArgb(0, 115, 229)
        TPColorSequence(28) = Color.FromArgb(0, 108, 217)
        TPColorSequence(29) = Color.FromArgb(0, 102, 204)

        ' No stopwatch is running yet, so both stopwatch buttons start hidden.
        ' SequenceClickHandler and the disarm handler show them later.
        ButtonTPStopwatchReset.Visible = False
        ButtonTPStopwatchStop.Visible = False

        'Resize module details upon opening
        TPModuleDetailResize()
        TPModuleDetailPanel.ResumeLayout()

    End Sub

    Private Sub TPSplitter1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles TPSplitter1.SplitterMoved

        ' The detail grid is re-laid out whenever the splitter changes the space it has.
        TPModuleDetailResize()

    End Sub

    ''' <summary>
    ''' Runs in two passes: it first clears the sequence flag on every pin of every known module,
    ''' then sets it again for each pin that a Fire Event targets in any firable sequence. Flags
    ''' from an earlier sequence set therefore do not linger.
    ''' </summary>
    Public Sub SetModuleSequenceContinuity()
        'This Sub resets continuity on all pins that should be continuitied for the selected sequence.

        Dim i As Integer
        Dim j, k, PinIndex As Integer
        ' myModule is declared as Object, so Pins is reached by late binding. One variable can
        ' then serve each of the module classes.
        Dim myModule As Object

        For i = 0 To 128
            Select Case ConnectedModules(i).ModuleType
                Case "M156", "M144"
                    myModule = ConnectedModules(i)

                    For j = 0 To myModule.Pins.GetUpperbound(0)
                        For k = 0 To myModule.Pins.GetUpperbound(1)
                            ' k, the second-dimension index, is passed first and j second, the
                            ' same order as the (pin, slat + 1) arguments in the M144/M156 calls
                            ' below.
                            ConnectedModules(i).ClearSequencePin(CByte(k), CByte(j))
                        Next
                    Next

                Case "M32"
                    myModule = ConnectedModules(i)

                    ' M32 pins are cleared from 1 to upper bound - 1, always with 1 as the second
                    ' argument, matching how they are set below.
                    For PinIndex = 1 To myModule.Pins.GetUpperbound(0) - 1
                        ConnectedModules(i).ClearSequencePin(CByte(PinIndex), 1)
                    Next

            End Select
        Next


        Dim Slat As Integer
        Dim SequenceEvent As SequenceEvent

        'Create continuity references for all modules fired in the sequence
        For Slatcounter = 1 To SequencesArray.GetUpperBound(0) - 1 'Don't check checkout or continuity sequence
            For Each SequenceEvent In SequencesArray(Slatcounter).SequenceEvents

                If SequenceEvent.EventType = "Fire Event" Then
                    ' A slot whose type is NA gets a module object created from the event's
                    ' ModType. If ModType is none of the three listed, the slot keeps the plain
                    ' ApexModule.
                    If ConnectedModules(SequenceEvent.ModNum).ModuleType = "NA" Then
                        ConnectedModules(SequenceEvent.ModNum) = New ApexModule 'Populate connected modules array with module type

                        Select Case SequenceEvent.ModType
                            Case "M32"
                                ConnectedModules(SequenceEvent.ModNum) = New M32
                            Case "M144"
                                ConnectedModules(SequenceEvent.ModNum) = New M144
                            Case "M156"
                                ConnectedModules(SequenceEvent.ModNum) = New M156
                        End Select

                    End If

                    Select Case SequenceEvent.ModType

                        Case "M32" 'This is not designed to Handle M32, fortunately, M32's have no continuity circuit.  If M32's did have continuity circuits, the circuitry would have to be different. This does deal with the pins on the initial sequencing of M32's.
                            ' M32 pins are flattened into one index with slat 5 as base and eight
                            ' pins per slat. For example, SlatNumber 6 and Pin 3 give (6 - 5) * 8
                            ' + 3 = 11, which is stored with 1 as the second argument.
                            Slat = (SequenceEvent.SlatNumber - 5) * 8 + SequenceEvent.Pin
                            ConnectedModules(SequenceEvent.ModNum).SetSequencePin(CByte(Slat), 1)

                        Case "M144"
                            ' The slat is shifted by one because row 0 of each slat belongs to the
                            ' heading/NCON position.
                            ConnectedModules(SequenceEvent.ModNum).SetSequencePin(CByte(SequenceEvent.Pin), CByte(SequenceEvent.SlatNumber + 1))

                        Case "M156"
                            ConnectedModules(SequenceEvent.ModNum).SetSequencePin(CByte(SequenceEvent.Pin), CByte(SequenceEvent.SlatNumber + 1))

                    End Select
                End If

            Next 'Next Sequence Event In SequencesArray

        Next 'Next Sequence in SequencesArray

    End Sub

    Public Sub SequenceClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        If TouchPanelArmed = False Then
            MsgBox("Touch Panel must be armed before firing.")
            Return
        End If

        ' The label's Tag holds the integer index assigned at creation. No range check is needed
        ' here because only those labels carry this handler.
        SelectedSequence = CType(sender, Label).Tag
        ' This flag marks the sequence for firing; the fire timer started at arming then processes
        ' it.
        SequencesArray(SelectedSequence).FiringInProgress = True

        ' When the sequence starts with a delay, its own stopwatch restarts here so the delay
        ' counts from this click. A sequence with no events is ended by the next fire tick.
        If SequencesArray(SelectedSequence).NumberofEvents > 0 AndAlso SequencesArray(SelectedSequence).SequenceEvents(0).EventType = "Delay" Then
            ' When the sequence starts with a delay, its own stopwatch restarts here so the delay
            ' counts from this click. A sequence with no events is ended by the next fire tick.
            SequencesArray(SelectedSequence).TimeSinceLastFire.Reset()
            SequencesArray(SelectedSequence).TimeSinceLastFire.Start()
        End If

        'Start overall fire stopwatch if it is not ALREADY running
        If TPStopwatchDisplay.IsRunning = False Then
            TPStopwatchDisplay.Start()
            TimerTouchPanelDisplay.Start()
            ButtonTPStopwatchStop.Visible = True
            ButtonTPStopwatchReset.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only the FiringInProgress flags are cleared. The system stays armed and the fire and display
    ''' timers keep running.
    ''' </summary>
    Private Sub ButtonSequenceAbort_Click(sender As Object, e As EventArgs) Handles ButtonSequenceAbort.Click
        Dim i As Integer

        For i = 1 To SequencesArray.GetUpperBound(0) - 1
            SequencesArray(i).FiringInProgress = False
        Next
    End Sub

    Private Sub ButtonTPArm_Click(sender As Object, e As EventArgs) Handles ButtonTPArm.Click

        Dim temparray() As ApexModule
        Dim MyModule As Integer
        Dim FailedModules As String = ""
        Dim ArmModCheck As Boolean
        Dim ModuleArmFail As Boolean = False
        Dim response As MsgBoxResult


        ' The connection timer is paused so its periodic check cannot use the link while arming
        ' commands are sent. Every exit path starts it again.
        TimerCIMConnection.Stop()

        If ThisHardware.CheckComms() = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else

            'Create Empty Module Array for Comparison to Connected Modules Array
            ReDim temparray(129)
            ConnectedModules.CopyTo(temparray, 0)

            LabelTPArmStatus.Text = "Arming modules..."
            LabelTPArmStatus.BackColor = Color.Yellow
            Me.Refresh()

            'Run continuity check on all modules
            ThisHardware.ModulesContinuity()

            temparray.CopyTo(ConnectedModules, 0)

            'If any modules failed to arm, check for modules on an empty port and set flag if discrepancies found
            For MyModule = 1 To 128
                ' A module that ModulesContinuity did not mark as performed gets its own
                ' continuity test. Slot 0 is outside this loop and the arm loop.
                If ConnectedModules(MyModule).ContPerformed = False Then
                    ConnectedModules(MyModule).TestContinuity()
                End If
            Next

            MsgBox("Set CIM ARM Key to ""ON""" & vbCrLf & vbCrLf & "...then click OK")

            'Arm Modules (Only modules that performed continuity will be armed)
            For MyModule = 1 To 128
                If ConnectedModules(MyModule).ContPerformed = True Then
                    ' Module numbers are offset by 127 to get the hardware address, so module 1 is
                    ' sent as 128 and module 5 as 132. DisarmModule uses the same offset.
                    ArmModCheck = ThisHardware.ArmModule(MyModule + 127)
                    If ArmModCheck = False Then
                        ModuleArmFail = True
                        ' Failed module numbers are joined with tabs so they can be listed in the
                        ' one message below.
                        FailedModules = FailedModules & "Mod-#" & MyModule & vbTab 'Add the modules that failed to arm to a list of modules that failed to arm for possible error reporting.
                    End If
                End If
            Next

            'MODULE ARM ERROR REPORTING:  
            If ModuleArmFail = True Then
                response = MsgBox("System was unable to arm the following modules:" & vbCrLf & FailedModules & vbCrLf & "  - Check that CIM is connected and ARM key is set to ""ON""." & vbCrLf & "  - Verify Modules are connected and powered on." & vbCrLf & "  - Ensure CIM and module batteries are not low." & vbCrLf & vbCrLf & "Would you like to ignore and continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Module ARM On Failure")

                If response = vbNo Then
                    Dim ModCounter As Integer
                    'Disarm Armed Modules
                    For ModCounter = 1 To 128 'Loop through module array
                        ' Declining disarms every slot holding an M32, M144 or M156, including
                        ' modules that were never armed.
                        If ConnectedModules(ModCounter).ModuleType = "M32" Or ConnectedModules(ModCounter).ModuleType = "M144" Or ConnectedModules(ModCounter).ModuleType = "M156" Then
                            ThisHardware.DisarmModule(ModCounter + 127)
                        End If
                    Next ModCounter

                    LabelTPArmStatus.Text = "System Disarmed"
                    LabelTPArmStatus.BackColor = Color.Transparent
                    Me.Refresh()

                    TimerCIMConnection.Start()
                    Return

                End If

            End If

            ' The pickle switch state is read once at arming and kept for later code to use.
            TPPickleSwitchCheck = ThisHardware.PickleSwitchCheck()
            ButtonTPArm.Enabled = False
            ButtonTPArm.Visible = False
            ButtonTPDisarm.Enabled = True
            ButtonTPDisarm.Visible = True
            LabelTPArmStatus.Text = "SYSTEM ARMED"
            LabelTPArmStatus.BackColor = Color.Red
            TouchPanelArmed = True

            ' Firing only happens from this point on, because this timer is what processes
            ' sequences flagged by SequenceClickHandler.
            TimerTouchPanelFire.Start()

            'Clear time since last fire items
            TPTimeSinceLastFire.Reset()
            TPTimeSinceLastFire.Start()

            ' The display stopwatch is reset for the new session, and its buttons are hidden until
            ' a sequence starts it.
            TPStopwatchDisplay.Reset()
            ButtonTPStopwatchReset.Visible = False
            ButtonTPStopwatchStop.Visible = False

        End If

        TimerCIMConnection.Start()

    End Sub

    Private Sub ButtonTPDisarm_Click(sender As Object, e As EventArgs) Handles ButtonTPDisarm.Click

        ' The fire timer and both stopwatches stop first, so no cue can fire while modules are
        ' being disarmed, even if disarming later fails.
        TimerCIMConnection.Stop()
        TimerTouchPanelFire.Stop()
        TPStopwatchDisplay.Stop()
        TimerTouchPanelDisplay.Stop()
        ButtonTPStopwatchReset.Visible = True
        ButtonTPStopwatchStop.Visible = False

        Dim ModDisarmResult As Boolean
        Dim DisarmModuleFail As Boolean = False
        Dim MyModule As Integer
        Dim Response As MsgBoxResult

        If ThisHardware.CheckComms() = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else

            LabelTPArmStatus.Text = "Disarming..."
            LabelTPArmStatus.BackColor = Color.Yellow
            Me.Refresh()

            MsgBox("Set CIM ARM Key to ""OFF""!!!" & Environment.NewLine & "...then click OK")

            'Disarm Armed Modules
            For MyModule = 1 To 128 'Loop through module array
                ' The modules disarmed are the same set the arm handler tried to arm, selected by
                ' ContPerformed.
                If ConnectedModules(MyModule).ContPerformed = True Then
                    ModDisarmResult = ThisHardware.DisarmModule(MyModule + 127)
                    If ModDisarmResult = False Then
                        DisarmModuleFail = True
                    End If
                End If
            Next MyModule

            If DisarmModuleFail = True Then
                Response = MsgBox("CAUTION:  CIM was unable to disarm all modules." & Environment.NewLine & Environment.NewLine & "This was either because CIM ARM Key was not set to OFF," & Environment.NewLine & "or loss of communication with one or more modules." & Environment.NewLine & Environment.NewLine & "Would you like to re-attempt module disarming?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)

                If Response = vbYes Then
                    ' A retry re-enters this handler from the top, and that call finishes the
                    ' button updates and restarts the timer itself. The Return stops this outer
                    ' call from doing them a second time.
                    ButtonTPDisarm.PerformClick()
                    Return
                End If
            End If

            'Change Touchpanel Buttons and labels
            ButtonTPDisarm.Enabled = False
            ButtonTPDisarm.Visible = False
            ButtonTPArm.Enabled = True
            ButtonTPArm.Visible = True
            TouchPanelArmed = False
            LabelTPArmStatus.Text = "System Disarmed"
            LabelTPArmStatus.BackColor = Color.Transparent

        End If

        TimerCIMConnection.Start()

    End Sub

    Public Sub TPModuleClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender is cast to Panel here and to Label in the sibling handler. This works because
        ' each handler is attached only to controls of that type.
        TPProcessClickedModule(CType(sender, Panel).Tag)

    End Sub

    Public Sub TPModuleLabelClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        TPProcessClickedModule(CType(sender, Label).Tag)

    End Sub

    Public Sub TPProcessClickedModule(ByVal TagString As String)
        'This sub draws and shows the module pin details - it is called because a user clicked on a module in the module overview.

        If TPSelectedModule <> 128 Then
            TPModulePanelArray(TPSelectedModule).BorderStyle = BorderStyle.None
        Else 'When selecting for the first time, the below code corrects the view
            TPModuleDetailPanel.Visible = True
            TPModuleDetailPanel.Update()
            TPModuleDetailResize()
        End If
        ' The Tag string is parsed back to the index stored by InitializeTouchPanel. The tile's
        ' border then marks it as the current selection.
        TPSelectedModule = Convert.ToInt32(TagString)
        TPModulePanelArray(TPSelectedModule).BorderStyle = BorderStyle.Fixed3D

        DrawTPModuleDetails(TPSelectedModule)

    End Sub

    Public Sub TPPinsClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The pin cell's comma-separated tag of slat heading, pin and slat goes to TPFirePinCue
        ' unchanged. Heading cells never reach this handler.
        TPFirePinCue(CType(sender, Panel).Tag)

    End Sub

    Public Sub TPPinsLabelClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' This mirrors the panel handler, so a click on the pin's text fires the same cue as a
        ' click on the cell.
        TPFirePinCue(CType(sender, Label).Tag)

    End Sub

End Class
