Imports System.IO.Ports
Imports System.Threading
Imports System.IO
Imports System.Windows.Forms.ToolTip
Imports WMPLib

Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

#Region "Touch Panel Firing: "
    '  ****************************Firing Control for Touch Panel Buttons**************************************************
    Private Sub TimerTouchPanelFire_Tick(sender As Object, e As EventArgs) Handles TimerTouchPanelFire.Tick
        'This subroutine executes firing via a timer. 1 out of 5  or 20% of all Timer1 Ticks will proceed with check to fire. Fire
        'commands are actually initiated at 5 x the timer speed. (20% of 5 = 100%). This is done to control the upload speed of the CIM.
        '(5 x a number of modules without a trailing delay greater than 12 can result in no command being sent because of the strain
        'of getting 5 commands per cycle. So, we are controlling the upload code to be at max 4 per cycle.
        'CIM buffer to store firing commands. If the buffer is full, the CIM ceases acceptance of new commands until there is room.
        'Also overall firing sends commands to the CIM at 25 ms intervals.  This is 4x 6.25 ms rule.

        Dim RowColumnData As Integer 'Integer which represents row and column data on an Apex module.
        Dim FireModAddrString As String  'Firing commands for firing a pin
        Dim FireModType As String
        Dim ModuleNumber As Integer 'Variables used to fire each pin.
        Dim CurrentSlat As Integer, CurrentPin As Integer
        Dim Dialogue As MsgBoxResult

        Dim EventIndex As Integer
        Dim WaitForInterval As Boolean


        'Fire only if system has been "ARMED" or user clicks "ARM" button after show file is loaded.
        If TouchPanelArmed = False Then Exit Sub

        'Do pickle switch check each time that firing occurs.  If pickle switch is open, temporarily halt firing and re-check.
        If TPPickleSwitchCheck = False Then
            'halt firing due to open pickle switch
            TimerTouchPanelFire.Stop()

            'run check of pickle switch and set TPPickleSwitchCheck variable accordingly.
            TPPickleSwitchCheck = ThisHardware.PickleSwitchCheck
            If TPPickleSwitchCheck = False Then
                'Pickle switch is open.  First, pause firing (Code above).  Then, message the user to close it to continue firing.
                Dialogue = MsgBox("Pickle switch is open!" & vbCrLf & vbCrLf & "Close Pickle switch in order to continue firing." & vbCrLf & vbCrLf & "If Pickle switch is closed and error continues, check CIM battery" & vbCrLf & vbCrLf & "Click ""RETRY"" to re-check Pickle switch.  Click ""CANCEL"" to Disarm Touch Panel Firing.", MsgBoxStyle.Question + MsgBoxStyle.RetryCancel)

                ' TPPickleSwitchCheck stays False after Retry, so the next tick stops the timer
                ' and checks the switch again.
                If Dialogue = vbRetry Then
                    TimerTouchPanelFire.Start()
                    Exit Sub
                ElseIf Dialogue = vbCancel Then
                    'User has executed TP "DISARM" button.
                    'Stop Firing
                    TimerTouchPanelFire.Stop()
                    LabelTPArmStatus.Text = "Disarming..."
                    LabelTPArmStatus.BackColor = Color.Yellow
                    ' Refresh paints the yellow "Disarming..." label before the modal box blocks
                    ' the thread.
                    Me.Refresh()
                    MsgBox("Set CIM ARM Key to ""OFF""!!!" & Environment.NewLine & "...then click OK")
                    'Disarm Code
                    For i = 1 To 128
                        ' The loop reads ConnectedModules(1) through (128), so that array needs an
                        ' upper bound of at least 128. Only modules with ContPerformed set are
                        ' disarmed.
                        If ConnectedModules(i).ContPerformed = True Then
                            'Module/Slat/Pin array has been previously populated from show file.  Check Mods #1 -128 for pins connected to floating mod pin
                            'And ground them.
                            ThisHardware.DisarmModule(i + 127)
                        End If
                    Next
                    'Change Buttons so user cannot test fire Touch Panel
                    ButtonTPDisarm.Enabled = False
                    ButtonTPDisarm.Visible = False
                    ButtonTPArm.Enabled = True
                    ButtonTPArm.Visible = True
                    ' With TouchPanelArmed False, every later tick exits at the first check until
                    ' the user arms again.
                    TouchPanelArmed = False
                    LabelTPArmStatus.Text = "System Disarmed"
                    LabelTPArmStatus.BackColor = Color.Transparent
                    ' The CIM connection timer restarts once firing is disarmed.
                    TimerCIMConnection.Start()
                    Exit Sub
                End If
            Else
                ' The switch is closed, so the timer restarts and this same tick carries on into
                ' sequencing and sending.
                TimerTouchPanelFire.Start()
            End If
        End If

        'Check sequence by sequence for any that are firing.  When a sequence is started, it creates a backcolorsequence array that uses the 
        'arduino colors and a pattern to sweep colors across all pin panels on the module.
        'Once each firing cycle (5 x timer1), go thru each sequence that is firing and advance each colors in the Sequence Color Array by 1.
        'Once sequence is complete, set color back to gray, BackColorSequence back to White.
        'Go Sequence
        For SequenceIndex = 1 To (SequencesArray.GetUpperBound(0) - 1)

            ' A sequence adds a command only while fewer than 5 are waiting, which caps the
            ' backlog. A Delay event is also skipped while the queue holds 5 or more, so its wait
            ' can run past DelayTime.
            If SequencesArray(SequenceIndex).FiringInProgress = True And TPFireCommands.Count < 5 Then
                'Sequence is firing.  Check Sequence Index.  If Sequence Index = number of events, then sequence is complete.
                If SequencesArray(SequenceIndex).FireEventIndex >= SequencesArray(SequenceIndex).NumberofEvents Then
                    ' The sequence ends once every event has been handled. Its index and color
                    ' step return to 0, so starting it again replays it from the first event.
                    SequencesArray(SequenceIndex).FiringInProgress = False
                    SequencesArray(SequenceIndex).FireEventIndex = 0
                    SequencesArray(SequenceIndex).FireColorProgression = 0
                    SequenceLabelArray(SequenceIndex).BackColor = Color.Gray
                Else
                    'Sequence is in progress
                    EventIndex = SequencesArray(SequenceIndex).FireEventIndex
                    FireModAddrString = ""

                    'Each event in the sequence it either a fire event or a delay event.
                    If SequencesArray(SequenceIndex).SequenceEvents(EventIndex).EventType = "Fire Event" Then
                        'Event is a fire event.  Fire the event.
                        FireModType = SequencesArray(SequenceIndex).SequenceEvents(EventIndex).ModType
                        ModuleNumber = SequencesArray(SequenceIndex).SequenceEvents(EventIndex).ModNum
                        CurrentSlat = SequencesArray(SequenceIndex).SequenceEvents(EventIndex).SlatNumber
                        CurrentPin = SequencesArray(SequenceIndex).SequenceEvents(EventIndex).Pin

                        Select Case FireModType
                            Case "M156", "M144"
                                'fires 1 pin at a time so we check specific pin addresses highlighted by triggering delay form.
                                'Setup command strings to fire the approriate Mod/Pin/Slat base on user selection.
                                FireModAddrString = Chr(ModuleNumber + 127) & Chr(CurrentSlat + 75) & Chr(0) & Chr(ModuleNumber + 127) & Chr(CurrentPin + 62) & Chr(2)
                                ' M156 and M144 events queue two commands joined in one string,
                                ' and both go out in a single transmit. The slat number is passed
                                ' to ClearConnectedPin with 1 added.
                                ConnectedModules(ModuleNumber).ClearConnectedPin(CurrentPin, CurrentSlat + 1)
                            Case "M32"
                                'fires 1 slat at a time.  So, reset comand accordingly.
                                RowColumnData = (CurrentSlat - 5) * 8 + CurrentPin
                                ' An M32 event is a single three-character command and needs no
                                ' separate slat command.
                                FireModAddrString = Chr(ModuleNumber + 127) & Chr(RowColumnData + 62) & Chr(2)
                                ConnectedModules(ModuleNumber).ClearConnectedPin(RowColumnData, 1)
                        End Select

                        'Add fire command to list.
                        TPFireCommands.Add(FireModAddrString)

                        'Advance event index to next event in sequence
                        SequencesArray(SequenceIndex).FireEventIndex = SequencesArray(SequenceIndex).FireEventIndex + 1

                        ' The stopwatch restarts after each fire, so a following Delay event
                        ' measures from this fire.
                        SequencesArray(SequenceIndex).TimeSinceLastFire.Reset()
                        SequencesArray(SequenceIndex).TimeSinceLastFire.Start()

                        'Flash panel blue if this is the module currently being displayed.
                        If ModuleNumber = TPSelectedModule Then
                            ' Only the pin panel of the module currently on screen changes its
                            ' image. Events for other modules update only their ConnectedModules
                            ' entry.
                            TPPinsPanelArray(CurrentSlat, CurrentPin).BackgroundImage = SizedTPScrNCnt
                        End If

                    ElseIf SequencesArray(SequenceIndex).SequenceEvents(EventIndex).EventType = "Delay" Then
                        ' ElapsedMilliseconds / 1000 is floating division, so DelayTime is
                        ' compared in seconds, with fractions kept. The delay ends only when that
                        ' time is strictly exceeded.
                        If SequencesArray(SequenceIndex).TimeSinceLastFire.ElapsedMilliseconds / 1000 > SequencesArray(SequenceIndex).SequenceEvents(EventIndex).DelayTime Then
                            SequencesArray(SequenceIndex).FireEventIndex = SequencesArray(SequenceIndex).FireEventIndex + 1
                            SequencesArray(SequenceIndex).TimeSinceLastFire.Reset()
                            SequencesArray(SequenceIndex).TimeSinceLastFire.Start()
                        End If
                    Else
                        MsgBox("Error: Unkown Event Type")
                    End If

                    'update sequence color based on time elapse. Each X firin cycles, change color by 1 step in this sequences assigned color array
                    If TPColorTriggerCount > 5 Then
                        SequenceLabelArray(SequenceIndex).BackColor = TPColorSequence(SequencesArray(SequenceIndex).FireColorProgression)
                        'reset backcolor array index back to zero if at end of array
                        If SequencesArray(SequenceIndex).FireColorProgression > 28 Then
                            SequencesArray(SequenceIndex).FireColorProgression = 0
                        Else
                            'Firing Count is not past 28 so advance by 1.
                            SequencesArray(SequenceIndex).FireColorProgression = SequencesArray(SequenceIndex).FireColorProgression + 1
                        End If
                    End If
                End If
            End If
        Next

        'Reset color trigger count for sequence colors once it gets past 5 firing cycles (which is 100% due to count/5).
        If TPColorTriggerCount > 5 Then
            TPColorTriggerCount = 0
        Else
            TPColorTriggerCount = TPColorTriggerCount + 1
        End If

        '****************************Firing Control for Touch Panel Buttons**************************************************
        If 22 < TPTimeSinceLastFire.ElapsedMilliseconds And TPTimeSinceLastFire.ElapsedMilliseconds <= 35 Then
            'Wait until the firing interval has passed.
            WaitForInterval = True
            Do While WaitForInterval
                If TPTimeSinceLastFire.ElapsedMilliseconds > 35 Then WaitForInterval = False
            Loop
        End If

        ' At most one queued command goes out per tick, and always the oldest. Before 35 ms have
        ' passed, nothing is sent on this tick.
        If TPTimeSinceLastFire.ElapsedMilliseconds > 35 Then
            'Fire Again
            If TPFireCommands.Count <> 0 Then
                ThisHardware.TransmitUSB(TPFireCommands(0))
                TPFireCommands.Remove(TPFireCommands(0))
                TPTimeSinceLastFire.Reset()
                TPTimeSinceLastFire.Start()
            Else
                ' The switch is only re-read when the queue is empty. If it reads open here, the
                ' next tick halts the timer and asks the user before any further command is
                ' queued.
                If ThisHardware.PickleSwitchCheck = False Then TPPickleSwitchCheck = False
            End If
        End If


    End Sub
    '****************************Stopwatch for Touch Panel Buttons**************************************************
    Private Sub ButtonTPStopwatchReset_Click(sender As Object, e As EventArgs) Handles ButtonTPStopwatchReset.Click
        'This subroutine resets the TP Stopwatch
        TPStopwatchDisplay.Reset()
        ' Reset also stops the stopwatch. The label is set directly because the display timer is
        ' already stopped and will not refresh it.
        ButtonTPStopwatchReset.Visible = False
        LabelTPStopwatchDisplay.Text = "00:00"
    End Sub
    Private Sub ButtonTPStopwatchStop_Click(sender As Object, e As EventArgs) Handles ButtonTPStopwatchStop.Click
        'This subroutine stops the TP Stopwatch
        TPStopwatchDisplay.Stop()
        ' Stopping the display timer leaves the label showing the last value.
        TimerTouchPanelDisplay.Stop()
        ButtonTPStopwatchReset.Visible = True
        ButtonTPStopwatchStop.Visible = False
    End Sub
    Private Sub TimerTouchPanelDisplay_Tick(sender As Object, e As EventArgs) Handles TimerTouchPanelDisplay.Tick
        'This sub counts the time that firing is in progress.  It displays on the Touch Panel.
        Dim SecondsInProgress As Long, MinutesInProgress As Long, SecondsInProgress_Mod60 As Long
        Dim MinutesDisplay As String = ""
        ' Dividing by 1000 gives a Double, and storing it in a Long rounds to the nearest second.
        ' For example, 59,600 ms becomes 60 s and shows as "01:00".
        SecondsInProgress = TPStopwatchDisplay.ElapsedMilliseconds / 1000
        MinutesInProgress = SecondsInProgress \ 60
        SecondsInProgress_Mod60 = SecondsInProgress Mod 60
        If MinutesInProgress < 10 Then
            MinutesDisplay = "0" + MinutesInProgress.ToString + ":"
        Else
            MinutesDisplay = MinutesInProgress.ToString + ":"
        End If
        If SecondsInProgress_Mod60 < 10 Then
            MinutesDisplay = MinutesDisplay + "0" + SecondsInProgress_Mod60.ToString
        Else
            MinutesDisplay = MinutesDisplay + SecondsInProgress_Mod60.ToString
        End If
        LabelTPStopwatchDisplay.Text = MinutesDisplay
    End Sub
#End Region

#Region "Test Music Tab "

    '===Test Music Tab Subroutines===
    Private Sub ButtonTMPlay_Click(sender As Object, e As EventArgs) Handles ButtonTMPlay.Click
        'This sub retrieves the user entry for audio start time and starts playback of the music audio object
        'and jumps that content to the selected time for audio to start to play.
        SetTestMusicTime.Visible = False
        LabelTMStartTime.Text = "Playing..."
        LabelTestMusicPlayTime.Visible = True
        'Sets and plays the music audio object
        TestMusicPlayer.controls.currentPosition = SetTestMusicTime.Value.Hour * 3600 + SetTestMusicTime.Value.Minute * 60 + SetTestMusicTime.Value.Second
        TestMusicPlayer.controls.play()
        TmrTestMusic.Start()
    End Sub
    Private Sub ButtonTMPause_Click(sender As Object, e As EventArgs) Handles ButtonTMPause.Click
        'This sub pauses playback of the music audio object.
        TestMusicPlayer.controls.pause()
        TmrTestMusic.Stop()
        ' The shown play time goes back into the picker, so the next Play resumes from the paused
        ' point to the nearest second.
        SetTestMusicTime.Text = LabelTestMusicPlayTime.Text
        SetTestMusicTime.Visible = True
        LabelTMStartTime.Text = "Start Time"
        LabelTestMusicPlayTime.Visible = False
    End Sub
    Private Sub TmrTestMusic_Tick(sender As Object, e As EventArgs) Handles TmrTestMusic.Tick
        'This sub tracks live playback and displays it on the Test Music tab.
        Dim hours, minutes, seconds As Integer
        hours = TestMusicPlayer.controls.currentPosition \ 3600
        minutes = ((TestMusicPlayer.controls.currentPosition Mod 3600) \ 60)
        ' currentPosition is a Double, and \ rounds its operands to whole numbers first. For 59.7
        ' s the seconds round to 60, and for 3599.7 s the minutes come to 60. The two lines below
        ' fold those results to 0.
        seconds = (((TestMusicPlayer.controls.currentPosition Mod 3600) Mod 60) \ 1)
        If seconds = 60 Then seconds = 0
        If minutes = 60 Then minutes = 0
        LabelTestMusicPlayTime.Text = hours.ToString("00") + ":" + minutes.ToString("00") + ":" + seconds.ToString("00")
    End Sub
    Private Sub TestMusicPlayer_MediaError(sender As Object) Handles TestMusicPlayer.MediaError
        MsgBox("Cannot play media file.", MsgBoxStyle.Exclamation)
    End Sub
    Private Sub Player_TestMusicPlayerStateChange(ByVal NewState As Integer) Handles TestMusicPlayer.PlayStateChange
        'This sub tracks changes in playback state and sets GUI accordingly.
        Select Case NewState.Equals(8)
            Case True
                MsgBox("End of Music has been reached")
                TestMusicPlayer.controls.pause()
                TmrTestMusic.Stop()
                SetTestMusicTime.Text = LabelTestMusicPlayTime.Text
                SetTestMusicTime.Visible = True
                LabelTMStartTime.Text = "Start Time"
                LabelTestMusicPlayTime.Visible = False
            Case Else
                'Do nothing
        End Select
    End Sub

    ''' <summary>
    ''' When the comms check fails, the connection is reopened and the switch is not read on this
    ''' click.
    ''' </summary>
    Private Sub ButtonPickleCheck_Click(sender As Object, e As EventArgs) Handles ButtonPickleCheck.Click
        Dim PickleSwitchClosed As Boolean
        If ThisHardware.CheckComms = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else
            PickleSwitchClosed = ThisHardware.PickleSwitchCheck
            If PickleSwitchClosed Then
                MsgBox("Pickle Switch is connected")
            Else
                MsgBox("Pickle Switch is NOT CONNECTED", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a Mod A selection, a Mod B number and a Mod B type. M156 and M144 may swap with
    ''' each other, but M32 swaps only with M32. M156 to M144 first asks for confirmation because M
    ''' Slat cues will not fire.
    ''' </summary>
    Private Sub ButtonModSwap_Click(sender As Object, e As EventArgs) Handles ButtonModSwap.Click
        Dim DataA() As String
        Dim ModAType, ModAAddr As String
        Dim ModBType As String
        Dim ModBAddr As Integer
        Dim SwapResults As Integer
        Dim M144WarningDialogueResult As MsgBoxResult
        Dim ModCount As Integer

        ComboBoxModA.Focus()
        'Get input from Mod A combo box.
        If IsNothing(ComboBoxModA.SelectedItem) Then
            MsgBox("Module A selection is blank." & vbCrLf & vbCrLf & "Select value for Module A, enter a Module B #, and select Module B type before executing Module Swap.")
        ElseIf TextBoxModNumB.Text = "" Then
            MsgBox("Module B # is blank." & vbCrLf & vbCrLf & "Select value for Module A, enter a Module B #, and select Module B type before executing Module Swap.")
        Else
            ComboBoxModBType.Focus()
            If IsNothing(ComboBoxModBType.SelectedItem) Then
                MsgBox("Module B Type selection is blank." & vbCrLf & vbCrLf & "Select value for Module A, enter a Module B #, and select Module B type before executing Module Swap.")
            Else
                'Both #B Mod Num/Typ selected and has valid value.  Proceed to mod swap and sort through different possible changes.
                ComboBoxModA.Focus()
                ' Items are built below as "# N Type: T". Splitting on spaces gives "#", N,
                ' "Type:" and T, so index 1 is the address and index 3 the type.
                DataA = ComboBoxModA.SelectedItem.ToString.Split(" ")
                ModAAddr = DataA(1)
                ModAType = DataA(3)

                ComboBoxModBType.Focus()
                ModBType = ComboBoxModBType.SelectedItem.ToString
                ' "$" and "," pass the key filter; text that is no number is refused below as 0.
                If IsNumeric(TextBoxModNumB.Text) Then ModBAddr = TextBoxModNumB.Text Else ModBAddr = 0

                'First, check that input for module address # is valid (between 1 and 128)
                If ModBAddr < 1 Or ModBAddr > 128 Then
                    MsgBox("Entered Module B # is not valid.  Value must be 1 - 128.")
                    TextBoxModNumB.Text = ""
                    Exit Sub
                End If

                'Then, Loop thru the various conditions that can exist with swapping one module for another
                If String.Equals(ModAType, "M156", StringComparison.CurrentCultureIgnoreCase) Then
                    If String.Equals(ModBType, "m156", StringComparison.CurrentCultureIgnoreCase) Then
                        'CIM module A is M156 and Module B is M156. So, all we are doing here is changing the address in the approriate class instance.
                        SwapResults = ExecuteModSwap(ModAAddr, ModBAddr, ModBType)
                    ElseIf String.Equals(ModBType, "m144", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M156, and module B is m144.
                        M144WarningDialogueResult = MsgBox("Notice: Any scripted M Slat cues will not be fired." & Environment.NewLine & Environment.NewLine & "Continue with module swap?", MsgBoxStyle.YesNo)
                        If M144WarningDialogueResult = vbYes Then
                            SwapResults = ExecuteModSwap(ModAAddr, ModBAddr, ModBType)
                        Else
                            'User does not want to proceed, cancel module swap.
                            Exit Sub
                        End If
                    ElseIf String.Equals(ModBType, "m32", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M156, and module B is m32. Not possible to make this swap as it neccesitates changing the processor type in the module directly.
                        MsgBox("Module Swap is unable to accomodate swapping M32 for an M156." & Environment.NewLine & "Show File will have to be modified and reloaded for this type of change.")
                        Exit Sub
                    Else
                        MsgBox("Unknown Mod Type for Mod B: " + ModBType)
                        Exit Sub
                    End If

                ElseIf String.Equals(ModAType, "M144", StringComparison.CurrentCultureIgnoreCase) Then
                    If String.Equals(ModBType, "m156", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M144 and Module B is M156. Same command after performing this swap.
                        SwapResults = ExecuteModSwap(ModAAddr, ModBAddr, ModBType)
                    ElseIf String.Equals(ModBType, "m144", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M144 and Module B is m144.
                        SwapResults = ExecuteModSwap(ModAAddr, ModBAddr, ModBType)
                    ElseIf String.Equals(ModBType, "m32", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M144, and module B is m32. Not possible to make this swap as it neccesitates changing the processor type in the module directly.
                        MsgBox("Module Swap is unable to accomodate swapping M32 for an M144." & Environment.NewLine & "Show File will have to be modified and reloaded for this type of change.")
                        Exit Sub
                    Else
                        MsgBox("Unknown Mod Type for Mod B: " + ModBType)
                        Exit Sub
                    End If

                ElseIf String.Equals(ModAType, "M32", StringComparison.CurrentCultureIgnoreCase) Then
                    If String.Equals(ModBType, "m156", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M32 and Module B is M156. Not Possible Swap due to the way scripts are written in these modules based upon processor type.
                        MsgBox("Module Swap is unable to accomodate swapping M156 for an M32." & Environment.NewLine & "Show File will have to be modified and reloaded for this type of change.")
                        Exit Sub
                    ElseIf String.Equals(ModBType, "m144", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M32 and Module B is m144. Not Possible Swap due to the way scripts are written in these modules based upon processor type.
                        MsgBox("Module Swap is unable to accomodate swapping M144 for an M32." & Environment.NewLine & "Show File will have to be modified and reloaded for this type of change.")
                        Exit Sub
                    ElseIf String.Equals(ModBType, "m32", StringComparison.CurrentCultureIgnoreCase) Then
                        'Module A is M32, and module B is m32.
                        SwapResults = ExecuteModSwap(ModAAddr, ModBAddr, ModBType)
                    Else
                        MsgBox("Unknown Mod Type for Mod B:" + ModBType)
                    End If
                Else
                    MsgBox("Unknown Mod Type for Mod A: " + ModAType)
                End If

                ' The codes map to messages: 0 means B is already used in the show, 1 the swap was
                ' done, 2 only the type changed, 3 nothing to change, and any other value means A
                ' was not found.
                If SwapResults = 0 Then
                    MsgBox("Entered Module B is already a used module in the loaded Show File." & vbCrLf & vbCrLf & "Module swap was NOT executed.")
                ElseIf SwapResults = 1 Then
                    MsgBox("Module Swap Complete!" & vbCrLf & vbCrLf & "Change will be reflected in Continuity and Show Firing")
                ElseIf SwapResults = 2 Then
                    MsgBox("Selected A and B Module Numbers match, so only the Module Type was updated." & vbCrLf & vbCrLf & "Change will be reflected in Continuity and Show Firing")
                ElseIf SwapResults = 3 Then
                    MsgBox("Selected A and B Module Numbers and Module Type match, so there is nothing to swap.")
                Else
                    MsgBox("Selected Module A was not found in the modules loaded from the show file.  Swap was not completed.")
                End If

                'Clear out Mod A Combo Box and populate it with its new swapped module.
                ComboBoxModA.Items.Clear()
                ComboBoxModA.Text = ""
                For ModCount = 1 To 128
                    If ShowFileModules(ModCount).ModuleType <> "NA" Then ComboBoxModA.Items.Add("# " & ModCount & " Type: " & ShowFileModules(ModCount).ModuleType.ToString)
                Next
            End If
        End If
    End Sub

    Private Sub TextBoxModNumB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxModNumB.KeyPress
        ' Allow entry of numeric characters 0 - 9, don't allow a letter.
        Dim allowCharacters As String = "0123456789$,"

        ' Digits, "$", "," and Backspace are let through. Every other key is swallowed by setting
        ' Handled.
        If allowCharacters.IndexOf(e.KeyChar) <> -1 OrElse e.KeyChar = ChrW(Keys.Back) Then
        Else
            e.Handled = True
        End If
    End Sub

#End Region
End Class
