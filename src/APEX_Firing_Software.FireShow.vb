Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    'Variables for firing

#Region "Arm and Disarm Modules"
    'Arm Modules
    Private Sub ArmModules_Click(sender As Object, e As EventArgs) Handles ButtonArmModules.Click

        'Disable Connection timer
        TimerCIMConnection.Stop()

        Dim ErrFlag As Boolean = 0       'Used to see if module arming throws errors
        Dim ErrMods As String = ""
        Dim ModArm As Boolean           'Used to capture return from HAL attempt to arm
        Dim SystemErr As MsgBoxResult         'used to capture return from message box when ModArm is false

        'Check CIM commms.  If comms fail, prompt restart of connxn and return to main
        If ThisHardware.CheckComms = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else

            ' Any exception inside this block, including one from the hardware calls, lands in the
            ' Catch and is reported as a missing show file. The armed state is then not set.
            Try
                If ThisShowFile.isValid = True Then     'Check for show file loaded correctly and known good
                    Me.LabelArmStatus.Text = "Arming modules..."
                    Me.LabelArmStatus.BackColor = Color.Yellow
                    Me.Refresh()

                    ThisHardware.ModulesContinuity()         'Check continuity of connected modules.

                    'A module cannot be armed unless ARM key is set to ON. Warn user if arming fails and give option to ignore and continue.
                    MsgBox("Set CIM ARM Key to ""ON""" & ControlChars.NewLine & ControlChars.NewLine & "...then click OK")

                    'Attempt to arm all modules listed in current show file.  Do not include CIM.
                    For Each ShowModule In ThisShowFile.Modules
                        ' Each module number is offset by 127 here and in every DisarmModule call,
                        ' so keep the two offsets matching.
                        ModArm = ThisHardware.ArmModule(ShowModule(0) + 127)
                        If ModArm = False Then
                            ErrFlag = 1
                            ErrMods = ErrMods + "Mod-#" + ShowModule(0) + ControlChars.Tab
                        End If
                    Next

                    'Warn user that module(s) could not be armed and give option to ignore.
                    If ErrFlag = True Then
                        SystemErr = MsgBox("System was unable to arm the following modules:" & ControlChars.NewLine & ErrMods & ControlChars.NewLine & "  - Check that CIM is connected and ARM key is set to ""ON""." & ControlChars.NewLine & "  - Verify Modules are connected and powered on." & ControlChars.NewLine & "  - Ensure CIM and module batteries are not low." & ControlChars.NewLine & ControlChars.NewLine & "Would you like to ignore and continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Module ARM On Failure")

                        'If user chooses not to ignore armed modules failure, then disarm any modules that were armed and return to main.
                        If SystemErr = vbNo Then
                            ' Disarm is sent to every module in the show file, not only those that
                            ' failed to arm.
                            For Each ShowModule In ThisShowFile.Modules
                                ThisHardware.DisarmModule(ShowModule(0) + 127)
                            Next
                            TimerCIMConnection.Start()
                            Exit Sub            'Return to main without changing anything.
                        End If
                    End If

                    'If any Modules were armed OR if user chose to ignore armed modules failure, change system to ARMED state
                    Me.ButtonArmModules.Enabled = 0             'Disable ARM Modules button
                    Me.ButtonArmModules.Visible = 0
                    Me.ButtonDisarmModules.Enabled = 1
                    Me.ButtonDisarmModules.Visible = 1
                    Me.ButtonFireShow.Enabled = 1
                    Me.LabelArmStatus.Text = "SYSTEM ARMED"
                    Me.LabelArmStatus.BackColor = Color.Red
                Else
                    MsgBox("The loaded show file is not valid", MsgBoxStyle.Exclamation)
                End If
            Catch
                MsgBox("A show file is not loaded", MsgBoxStyle.Exclamation) 'Throw error if there is no valid show file loaded
            End Try
        End If

        'Start CIM connection timer
        TimerCIMConnection.Start()

    End Sub

    'Disarm Modules.
    Private Sub DisarmModules()

        'Disable CIM connection timer
        TimerCIMConnection.Stop()

        Dim ErrFlag As Boolean = 0       'Used to see if module disarming throws errors
        Dim ModDisarm As Boolean        'Used to capture return from HAL attempt to disarm
        Dim SystemErr As MsgBoxResult         'Used to capture return from continuity fail message box

        'Check CIM commms.  If comms fail, prompt restart of connxn and return to main
        If ThisHardware.CheckComms = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else

            Try
                If ThisShowFile.isValid = True Then     'Check for show file loaded correctly and known good
                    Me.LabelArmStatus.Text = "Disarming..."
                    Me.LabelArmStatus.BackColor = Color.Yellow
                    Me.Refresh()

                    'A module cannot be disarmed unless ARM key is set to OFF. Warn user if disarming fails.
                    MsgBox("Set CIM ARM Key to ""OFF""!!!" + Environment.NewLine + "...then click OK")

                    'Disarm all modules listed in current show file
                    For Each ShowModule In ThisShowFile.Modules
                        ModDisarm = ThisHardware.DisarmModule(ShowModule(0) + 127)
                        If ModDisarm = False Then
                            ErrFlag = 1
                        End If
                    Next

                    If ErrFlag = True Then
                        SystemErr = MsgBox("CAUTION:  CIM was unable to disarm all modules." + Environment.NewLine + Environment.NewLine + _
                                           "This was either because CIM ARM Key was not set to OFF," + Environment.NewLine + _
                                           "or loss of communication with one or more modules." + Environment.NewLine + Environment.NewLine + _
                                           "Would you like to re-attempt module disarming?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                        'If user chooses to re-attempt, retry disarming modules. Otherwise, set system to disarmed state
                        If SystemErr = vbYes Then           'If system was unable to disarm and user wishes to retry, disarm again
                            ' The retry runs this method again, also while
                            ' the Disarm button is hidden, and Exit Sub leaves the state changes
                            ' and the timer restart to that inner run.
                            DisarmModules()
                            Exit Sub
                        End If
                    End If

                    'If user elects to ignore unsuccessful module disarming, set system to disarmed state
                    Me.ButtonDisarmModules.Enabled = 0             'Disable Disarm Modules button
                    Me.ButtonDisarmModules.Visible = 0
                    Me.ButtonArmModules.Enabled = 1
                    Me.ButtonArmModules.Visible = 1
                    Me.ButtonFireShow.Enabled = 0
                    Me.LabelArmStatus.Text = "System Disarmed"
                    Me.LabelArmStatus.BackColor = Color.Transparent
                Else
                    MsgBox("The loaded show file is not valid", MsgBoxStyle.Exclamation)
                End If
            Catch
                MsgBox("A show file is not loaded", MsgBoxStyle.Exclamation) 'Throw error if there is no valid show file loaded
            End Try
        End If

        'Start CIM connection timer
        TimerCIMConnection.Start()

    End Sub

    Private Sub DisarmModules_Click(sender As Object, e As EventArgs) Handles ButtonDisarmModules.Click
        DisarmModules() 'Disarm modules when the DisarmModules button is clicked
    End Sub
#End Region

#Region "Firing Controls"

    Private Sub ButtonFireShow_Click(sender As Object, e As EventArgs) Handles ButtonFireShow.Click
        Dim PickleSwitchStatus As Boolean
        Dim StartMessageBoxResponse As MsgBoxResult

        'Disable CIM connection timer
        TimerCIMConnection.Stop()

        'Check CIM commms.  If comms fail, prompt restart of connxn and return to main
        If ThisHardware.CheckComms = False Then
            MsgBox("Connection to CIM failed. Trying to reconnect, but not starting the show.", MsgBoxStyle.Exclamation)
            ThisHardware.OpenConnection()
            TimerCIMConnection.Start()
            Exit Sub
        Else
            'Check for closed pickle switch.  If open, start show is aborted
            PickleSwitchStatus = ThisHardware.PickleSwitchCheck()
            If PickleSwitchStatus = False Then
                MsgBox("Pickle switch is open.  Unable to start show.", MsgBoxStyle.Exclamation)
                TimerCIMConnection.Start()
                Exit Sub
            End If
        End If

        'READY TO FIRE SHOW
        Dim CPHours As Integer
        Dim CPMinutes As Integer
        Dim CPSeconds As Integer

        GetCurrentPosition(CPHours, CPMinutes, CPSeconds)
        StartMessageBoxResponse = MsgBox("Are you sure?  THIS WILL START THE SHOW AT TIME " & CPHours.ToString("00") & ":" & _
                                         CPMinutes.ToString("00") & ":" & CPSeconds.ToString("00"), MsgBoxStyle.Question + MsgBoxStyle.YesNo)

        ' The same button resumes after a pause, and CurrentCue and the music
        ' position are kept, so firing continues from there.
        If StartMessageBoxResponse = vbYes Then             'If user selects "yes" on are you sure message box, commence show firing
            FiringInProgress = True

            ' Tab pages lose their labels during firing and get them back on cancel or at the end
            ' of the show.
            Me.TabPageScript.Text = ""                  'Remove tab label when system begins firing so user doesn't have access
            Me.TabPageContinuity.Text = ""
            Me.TabPageTouchPanel.Text = ""
            Me.TabPageTools.Text = ""

            'Start Firing
            Me.TimeSinceLastFire.Start()        'Start the Firing
            Me.Player.enabled = 1               'Enable Media Player for music
            Me.tmrMusicTimer.Start()            'Start music timer
            Me.tmrFireTimeDisplay.Start()       'Start the Fire Time Display
            Me.Player.controls.play()           'Start music playback
            ' TimeTotalFire is reset on every press, so after a resume it counts from the resume,
            ' not from the original start.
            Me.TimeTotalFire.Reset()            'Reset Total Fire Timer
            Me.TimeTotalFire.Start()            'Start Total Fire Timer

            'Disable all buttons on media player firing screen while show firing is in progress
            Me.ButtonFireShow.Enabled = 0               'Disable FireShow Button (so user doesn't accidentally press again
            Me.ButtonPauseShow.Enabled = 1              'Enable Pause button
            Me.ButtonCancelFiring.Enabled = 1           'Enable Cancel Firing Button
            Me.ButtonSkipAhead15.Enabled = 1            'Enable Skip Ahead by 15 seconds button
            Me.ButtonSkipAhead60.Enabled = 1            'Enable Skip Ahead by 60 seconds button
            Me.ButtonDisarmModules.Visible = 0          'Disable Disarm Button
            Me.ButtonSetStartTime.Visible = 0           'Disable Set Start Time Button
            Me.ButtonFireShow.Text = "Firing in Progress" 'Change Fire button label
            Me.LabelFireTimeHeading.Text = "Current Fire Time" 'Change Show Start Time Label to Current Fire Time Label

            ' On a resume the current row is already gold.
            If Me.CurrentCue = 0 Then Me.ListViewFireCueInfo.Items.Item(0).BackColor = Color.Gold 'Set background color of current position line
        Else
            TimerCIMConnection.Start()
        End If

    End Sub

    ''' <summary>
    ''' Stopping tmrMusicTimer is what halts firing. CurrentCue and the music position are kept for
    ''' resume, and the stopwatches keep running.
    ''' </summary>
    Private Sub ButtonPauseShow_Click(sender As Object, e As EventArgs) Handles ButtonPauseShow.Click

        Me.Player.controls.pause()              'Pause playback
        Me.tmrMusicTimer.Stop()                 'Stop music timer
        Me.tmrFireTimeDisplay.Stop()            'Stop the Fire Time Display
        Me.ButtonFireShow.Enabled = 1           'Enable FireShow Button (to allow resumption of firing)
        Me.ButtonPauseShow.Enabled = 0          'Disable Pause button 
        Me.ButtonDisarmModules.Visible = 1      'Enable Disarm Button
        Me.ButtonSetStartTime.Visible = 1       'Enable Set Start Time Button
        Me.ButtonFireShow.Text = "Resume Firing" 'Change Fire button label
        Me.LabelFireTimeHeading.Text = "Show Start Time" 'Change Current Fire Time Label to Show Start Time Label

    End Sub

    Private Sub ButtonCancelFiring_Click(sender As Object, e As EventArgs) Handles ButtonCancelFiring.Click
        ' Pausing first means nothing fires while the confirmation box is open. Answering No
        ' leaves the show paused and resumable.
        Me.ButtonPauseShow.PerformClick()                       'Stop the show
        Dim CancelShowMessageBoxResponse As MsgBoxResult
        CancelShowMessageBoxResponse = MsgBox("Show has been paused." & ControlChars.NewLine & ControlChars.NewLine & "Canceling Show will " & _
        "clear current firing position and clear current music position." & ControlChars.NewLine & ControlChars.NewLine & _
        "You will not be able to resume the show after Cancelling." & ControlChars.NewLine & ControlChars.NewLine & _
        "ARE YOU SURE YOU WANT TO CANCEL SHOW FIRING?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)
        If CancelShowMessageBoxResponse = vbYes Then                'If user selects "yes" on are you sure message box
            Me.tmrMusicTimer.Enabled = 0                        'Disable Music Timer
            Me.tmrFireTimeDisplay.Enabled = 0                   'Disable Firing Timer
            Me.CurrentFrame = 0                                 'Reset current fire frame number to 0
            Me.CurrentCue = 0                                   'Reset current cue to 0
            Me.FireInfoClearedCue = 0                           'Reset Fire Info Cleared Cue number to 0
            Me.FireInfoCurrentCue = 0                           'Reset Fire Info Current Cue number to 0
            Me.Player.controls.currentPosition = 0              'Reset music position to 0
            Me.LabelFireTime.Text = "00:00:00"                  'Reset Fire Time Display to 0
            Me.JustFired = 0                                    'Reset just fired flag to 0
            Me.FiringComplete = 0                               'Reset firing complete flag to 0
            Me.PriorFireClusterDelay = 0                        'Reset prior fire cluster delay to 0
            Me.FiringInProgress = 0                             'Reset Firing flag to 0

            Me.TabPageScript.Text = "Script"                    'Restore access to Show Scripts
            Me.TabPageContinuity.Text = "Continuity"            'Restore access to Continuity Checking
            Me.TabPageTouchPanel.Text = "Touch Panel"           'Restore access to Touch Panel KB
            Me.TabPageTools.Text = "Tools"                      'Restore access to Tools 

            Me.ButtonCancelFiring.Enabled = 0                   'Disable Cancel Firing Button (to prevent user from pressing again)
            Me.ButtonPauseShow.Enabled = 0                      'Disable Pause button 
            Me.ButtonSkipAhead15.Enabled = 0                    'Disable Skip Ahead by 15 seconds button
            Me.ButtonSkipAhead60.Enabled = 0                    'Disable Skip Ahead by 60 seconds button
            Me.ButtonSetStartTime.Visible = 1                   'Enable Set Start Time Button
            Me.ButtonFireShow.Text = "Fire With Music"          'Change Fire button label
            Me.LabelFireTimeHeading.Text = "Show Start Time"    'Change Current Fire Time Label to Show Start Time Label
            ' Disarming comes after the reset and prompts for the ARM key. DisarmModules also
            ' restarts the CIM timer itself.
            Me.DisarmModules_Click(sender, e)                   'Disarm Modules if show is cancelled
            Me.TimerCIMConnection.Start()                       'Restart CIM Connection Timer
        End If
    End Sub

    Private Sub Player_MediaError(sender As Object) Handles Player.MediaError
        MsgBox("Cannot play media file.", MsgBoxStyle.Exclamation)
    End Sub

    Private Sub Player_PlayStateChange(NewState As Integer) Handles Player.PlayStateChange
        ' 8 is the media-ended play state. The display timer is stopped before the modal message
        ' box because timers still tick while it is open.
        If NewState.Equals(8) Then                          'Music completed
            Me.Player.controls.stop()                       'Stop music
            Me.tmrFireTimeDisplay.Stop()                    'Stop the Fire Time Display
            Me.tmrFireTimeDisplay.Enabled = 0               'Disable the Fire Timer Display
            MsgBox("Show firing complete.")                 'Display success message
            Me.CurrentFrame = 0                             'Reset current fire frame number to 0
            Me.CurrentCue = 0                               'Reset current cue to 0
            Me.FireInfoClearedCue = 0                       'Reset Fire Info Cleared Cue number to 0
            Me.FireInfoCurrentCue = 0                       'Reset Fire Info Current Cue number to 0
            Me.Player.controls.currentPosition = 0          'Reset music position to 0
            Me.LabelFireTime.Text = "00:00:00"              'Reset Fire Time Display to 0
            Me.JustFired = 0                                'Reset just fired flag to 0
            Me.FiringComplete = 0                           'Reset firing complete flag to 0
            Me.PriorFireClusterDelay = 0                    'Reset prior fire cluster delay to 0
            TabPageFire_Selected()                          'Update Fire Info Window
            ' DisarmModules shows its own prompts before FiringInProgress is cleared.
            DisarmModules()                                 'Disarm CIM
            Me.FiringInProgress = 0                         'Reset FiringInProgress flag to 0 (to allow user to leave fire show tab)

            Me.TabPageScript.Text = "Script"                'Restore access to Show Scripts
            Me.TabPageContinuity.Text = "Continuity"        'Restore access to Continuity Checking
            Me.TabPageTouchPanel.Text = "Touch Panel"       'Restore access to Touch Panel KB
            Me.TabPageTools.Text = "Tools"                  'Restore access to Tools

            Me.ButtonCancelFiring.Enabled = 0               'Disable Cancel Firing Button (to prevent user from pressing again)
            Me.ButtonPauseShow.Enabled = 0                  'Disable Pause button 
            Me.ButtonSkipAhead15.Enabled = 0                'Disable Skip Ahead by 15 seconds button
            Me.ButtonSkipAhead60.Enabled = 0                'Disable Skip Ahead by 60 seconds button
            Me.ButtonSetStartTime.Visible = 1               'Enable Set Start Time Button
            Me.ButtonFireShow.Text = "Fire With Music"      'Change Fire button label
            Me.LabelFireTimeHeading.Text = "Show Start Time" 'Change Current Fire Time Label to Show Start Time Label
            Me.TimerCIMConnection.Start()                   'Start CIM Connection Timer
        End If
    End Sub

    ''' <summary>
    ''' This tick drives firing. It converts the music position to a 30 fps frame, waits out the
    ''' spacing after the last cluster, then fires the next cue if its frame has been reached.
    ''' </summary>
    Private Sub tmrMusicTimer_Tick(sender As Object, e As EventArgs) Handles tmrMusicTimer.Tick

        Dim CheckForFire As Boolean     'Flag to check for cue with currently firing frame

        'Calculate current frame, given start position, in seconds (from MP3 playback) for firing cue.
        Me.CurrentFrame = Me.Player.controls.currentPosition * 30

        ' Once FiringComplete is set, the timer and stopwatches stop but the player does not. The
        ' end-of-show reset runs from the play-state change.
        If Me.FiringComplete = True Then        'firing is complete.  Shutdown music and launch immediately
            Me.tmrMusicTimer.Stop()
            Me.tmrMusicTimer.Enabled = False
            Me.TimeSinceLastFire.Stop()
            Me.TimeTotalFire.Stop()
        Else

            'Firing isn't complete

            'If prior cue fired, wait 1000/30 ms before sending another fire signal
            'Grace is used to differentiate between clusters separated by 1 ms (60fps) and clusters separated by one frame (30fps)
            If (18 + PriorFireClusterDelay) < Me.TimeSinceLastFire.ElapsedMilliseconds And Me.TimeSinceLastFire.ElapsedMilliseconds <= (34 + PriorFireClusterDelay) Then

                'Check current frame number against next cue fire time.

                'Loops until ms/delay are sent and CheckForFire is reset to false at the end of the loop.
                'Needed to provide delay for 30FPS show in which cues are coded 1 frame apart (33ms)
                CheckForFire = 1
                ' This loop spins on the UI thread until more than 34 + PriorFireClusterDelay ms
                ' have passed, so a tick that lands inside the window waits out the rest of it
                ' instead of leaving it to a later tick. With a delay of 0 and 25 ms elapsed it
                ' blocks for about 10 ms, and no other form event runs meanwhile.
                While CheckForFire = True
                    If Me.TimeSinceLastFire.ElapsedMilliseconds > (34 + PriorFireClusterDelay) Then CheckForFire = 0
                End While
            End If
            ' Firing is allowed only once the gap since the last cluster exceeds 34 ms plus the
            ' prior cluster's delay. 34 ms is just over one 30 fps frame (33.3 ms), so cues one
            ' frame apart still go out as separate clusters.
            If Me.TimeSinceLastFire.ElapsedMilliseconds > (34 + PriorFireClusterDelay) Then

                'Compare current frame to next cue starting firing point

                If Me.CurrentFrame >= ThisShowFile.FireSeries(Me.CurrentCue).FireFrame Then
                    ' CurrentFrame is the music position times 30, so 12.5 s gives frame 375. The
                    ' test above is >= rather than =, so a cue whose frame passed between ticks
                    ' fires late instead of being missed. At most one cue fires per tick.
                    Dim LaunchSequence As String = ""

                    'If match is found, send fire packet(s) (up to 10) to HAL to be fired.
                    Me.ThisHardware.TransmitUSB(ThisShowFile.FireSeries(CurrentCue).ClusterFireString)
                    Me.ThisHardware.ReceiveUSB(0)

                    'Set cluster time delay to match that in Hardware Class
                    Me.PriorFireClusterDelay = Me.ThisShowFile.FireSeries(CurrentCue).ClusterFireDelay

                    ' The list holds one row per FireEvent, in FireSeries order.
                    ' FireInfoCurrentCue is a row index and advances by each cue's event count,
                    ' while CurrentCue advances by one. SetFireInfoCurrentCue rebuilds the row
                    ' index by the same rule.
                    For Each FireEvent In Me.ThisShowFile.FireSeries(CurrentCue).FireEvents

                        'De-selects the firing list view items.
                        Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue).Selected = 0

                        'Changes the gold background color of the prior firing cue to red
                        If (Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue).BackColor = Color.Gold) Then
                            Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue).BackColor = Color.Red
                        End If

                        'Sets the prior cue flag color to zero
                        Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue).Tag = 0

                        'Sets the top item in the list view if the item becomes not visible.
                        If Me.FireInfoCurrentCue > 5 Then
                            ' This scrolls the list so the current row sits four rows below the
                            ' top. For example, row 8 makes row 4 the top item.
                            Me.ListViewFireCueInfo.TopItem = Me.ListViewFireCueInfo.Items(FireInfoCurrentCue - 4)
                        End If

                        'Increment the current cue
                        Me.FireInfoCurrentCue += 1

                    Next

                    'Stopwatch to keep track of when last fire was launched
                    Me.TimeSinceLastFire.Reset()
                    ' The stopwatch restarts right after the transmit, so the spacing window for
                    ' the next cue is measured from this cluster.
                    Me.TimeSinceLastFire.Start()
                    Me.PriorFireClusterDelay = Me.ThisShowFile.FireSeries(CurrentCue).ClusterFireDelay

                    ' At the last cue only the flag is set. The next tick stops the timer and
                    ' stopwatches, and the music plays on until the player reports the end of the
                    ' media.
                    If Me.CurrentCue = ThisShowFile.FireSeries.Count - 1 Then                               'End of firing order

                        'Marks firing as complete at the last cue.
                        Me.FiringComplete = 1
                    Else                                                                                    'Not the end of firing order

                        'Highlights the next firing cue as the current cue (usually coincides with a line of music)
                        'Cues shown in light blue are skipped.
                        Dim i As Integer = 0
                        ' Rows marked light blue are passed over when choosing the next gold row.
                        ' If every remaining row is light blue, firing is marked complete and the
                        ' method returns before CurrentCue is incremented. The next tick then
                        ' stops the timer.
                        While Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue + i).BackColor = Color.LightBlue
                            i += 1

                            'This ends the tmrMusicTimer subroutine if all firing cues have passed.
                            If (Me.FireInfoCurrentCue + i) >= Me.ListViewFireCueInfo.Items.Count Then
                                Me.FiringComplete = 1
                                Exit Sub
                            End If
                        End While
                        'Changes the background color of the next cue to gold
                        Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue + i).BackColor = Color.Gold
                    End If
                    'Increment the current cue number by 1
                    Me.CurrentCue += 1
                Else
                    ' The pickle switch is polled only on ticks when no cue is due. Pausing first
                    ' stops tmrMusicTimer, so no tick fires while the modal message box is open.
                    If Me.ThisHardware.PickleSwitchCheck = False Then       'This check failed.  Pickle switch open.  Stop
                        Me.ButtonPauseShow_Click(sender, e)                 'Stop firing if pickle switch opens
                        MsgBox("Pickle switch is open!  Show has been paused." & ControlChars.NewLine & ControlChars.NewLine & "Close Pickle switch, then click Fire Show button to resume" & ControlChars.NewLine & ControlChars.NewLine & "If Pickle switch is closed and error continues, check CIM battery", MsgBoxStyle.Critical)
                    End If
                End If
            End If
        End If


    End Sub

    Private Sub ButtonSetStartTime_Click(sender As Object, e As EventArgs) Handles ButtonSetStartTime.Click

        ' The button works in two presses. The first press shows the picker seeded with the
        ' current position, and the second applies the picked time.
        If Me.SetFireTime.Visible = False Then 'Set desired show start time if pauseshow button is pressed

            'Sets the set fire time to the current position
            Dim CPHours As Integer
            Dim CPMinutes As Integer
            Dim CPSeconds As Integer
            GetCurrentPosition(CPHours, CPMinutes, CPSeconds)
            ' Only the time of day of this value is read back, so the date is arbitrary. A
            ' position of 24 hours or more would make this DateTime constructor throw.
            Me.SetFireTime.Value = New DateTime(2006, 1, 29, CPHours, CPMinutes, CPSeconds)

            Me.SetFireTime.Visible = 1              'Enables the set fire time control item
            Me.LabelFireTime.Visible = 0            'Disables the fire time textbox
            Me.ButtonSetStartTime.Text = "Set Start Time"        'Change fire time button text
            Me.ButtonCancelSetTime.Visible = 1      'Enable Cancel Set Time Button

            Exit Sub
        End If

        'Set fire time has been selected.
        Dim TotalSeconds As Double      'Set fire time converted to total seconds
        ' For example, 01:02:05 gives 3725 seconds.
        TotalSeconds = ((Me.SetFireTime.Value.Hour * 3600) + (Me.SetFireTime.Value.Minute * 60) + (Me.SetFireTime.Value.Second))

        'Finds the next unfired cue
        Dim PriorCue As Integer = Me.CurrentCue
        Me.CurrentCue = 0
        ' The scan runs through FireSeries in order for the first cue whose FireFrame is not
        ' before the chosen time, and a cue exactly on that frame is kept for firing. 00:02:05 is
        ' 125 s, which is frame 3750. If the time is past the last cue, the message is shown and the
        ' current cue, the list and the player position stay as they were.
        While TotalSeconds * 30 > ThisShowFile.FireSeries(CurrentCue).FireFrame
            'If the cue is the last cue, there are no cues to fire, so show an error.
            If Me.CurrentCue = ThisShowFile.FireSeries.Count - 1 Then
                Me.CurrentCue = PriorCue
                MsgBox("The selected start time is past the last cue's fire time.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Me.CurrentCue += 1
        End While

        'Sets the fire info cue to the next cue which will be fired
        SetFireInfoCurrentCue()

        'Set playback position to user input time in seconds
        Me.Player.controls.currentPosition = TotalSeconds

        Me.LabelFireTime.Text = Me.SetFireTime.Value.Hour.ToString("00") & ":" & _
                                Me.SetFireTime.Value.Minute.ToString("00") & ":" & _
                                Me.SetFireTime.Value.Second.ToString("00")


        Me.SetFireTime.Visible = 0                              'Disable set fire time
        Me.LabelFireTime.Visible = 1                            'Enable the label fire time
        Me.ButtonSetStartTime.Text = "Adjust Start Time"       'Change fire time button text
        Me.ButtonCancelSetTime.Visible = 0                      'Disable Cancel Set Time Button

    End Sub

    'Cancel Set Time button
    Private Sub ButtonCancelSetTime_Click(sender As Object, e As EventArgs) Handles ButtonCancelSetTime.Click
        'Change text on Set Time Button to default text
        Me.ButtonSetStartTime.Text = "Adjust Start Time"
        'Disable Cancel Set Time Button
        Me.ButtonCancelSetTime.Visible = 0
        'Disable Set Time Window
        Me.SetFireTime.Visible = 0
        'Enable label fire time
        Me.LabelFireTime.Visible = 1
    End Sub

    'Update Fire Time Display Timer
    Private Sub TmrFireTimeDisplay_Tick(sender As Object, e As EventArgs) Handles tmrFireTimeDisplay.Tick

        Dim CPHours As Integer
        Dim CPMinutes As Integer
        Dim CPSeconds As Integer

        GetCurrentPosition(CPHours, CPMinutes, CPSeconds)
        Me.LabelFireTime.Text = CPHours.ToString("00") & ":" & CPMinutes.ToString("00") & ":" & CPSeconds.ToString("00") 'Update current firing time display

        'Clears the red background from fired cues after they have been shown for two ticks
        Dim i As Integer = Me.FireInfoClearedCue
        ' Tag counts display ticks since a row fired, and it is set to 0 when the row fires. A row
        ' goes 0 to 1 to 2 over two ticks and is cleared on the third. FireInfoClearedCue only
        ' counts up and rows fire in order, so rows before it are not visited again.
        While i <= Me.FireInfoCurrentCue - 1
            Select Case Me.ListViewFireCueInfo.Items(i).Tag
                Case 0
                    Me.ListViewFireCueInfo.Items(i).Tag += 1
                Case 1
                    Me.ListViewFireCueInfo.Items(i).Tag += 1
                Case 2
                    If Me.ListViewFireCueInfo.Items(i).BackColor = Color.Red Then
                        Me.ListViewFireCueInfo.Items(i).BackColor = Color.Transparent
                    End If

                    'Marks the cue as cleared
                    Me.FireInfoClearedCue += 1
            End Select
            i += 1
        End While

    End Sub

    ''' <summary>
    ''' Each part is rounded to a whole number by CType and is computed from the position on its
    ''' own. For example, 3725.7 s gives 01:02:06.
    ''' </summary>
    Private Sub GetCurrentPosition(ByRef CPHours As Integer, ByRef CPMinutes As Integer, ByRef CPSeconds As Integer)
        CPHours = CType(Me.Player.controls.currentPosition, Int64) \ 3600 'Calculate hours in current position
        CPMinutes = CType((Me.Player.controls.currentPosition Mod 3600), Int64) \ 60 'Calculate minutes in current position
        CPSeconds = CType((Me.Player.controls.currentPosition Mod 3600) Mod 60, Int64) 'Calculate seconds in current position
        'Fixes the rounding error.
        If CPSeconds = 60 Then CPSeconds = 0
        ' Rounding can push minutes to 60 as well as seconds; 3599.6 Mod 3600 rounds to 3600, for
        ' example. Hours are taken from the rounded total, so 3599.6 s shows 01:00:00 and 119.6 s
        ' shows 00:02:00.
        If CPMinutes = 60 Then CPMinutes = 0
    End Sub

    Private Sub ButtonSkipAhead15_Click(sender As Object, e As EventArgs) Handles ButtonSkipAhead15.Click
        ' This is the same cue search as for a set start time, starting from the current position
        ' plus 15 s. For example, 100 s moves to 115 s, which is frame 3450.
        Dim TotalSeconds As Double = Me.Player.controls.currentPosition + 15

        'Match time to appropriate current cue
        Dim PriorCue As Integer = Me.CurrentCue
        Me.CurrentCue = 0
        While TotalSeconds * 30 > ThisShowFile.FireSeries(CurrentCue).FireFrame
            'Prevents the user from skipping to the end of the show
            If Me.CurrentCue = ThisShowFile.FireSeries.Count - 1 Then
                Me.CurrentCue = PriorCue
                MsgBox("Skip ahead exceeds the last cue's fire time.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Me.CurrentCue += 1
        End While

        'Set the max fire info current cue to the next cue position
        Me.SetFireInfoCurrentCue()

        ' The player is moved only after a matching cue is found, so the cue index and the music
        ' position change together.
        Me.Player.controls.currentPosition = TotalSeconds
    End Sub

    Private Sub ButtonSkipAhead60_Click(sender As Object, e As EventArgs) Handles ButtonSkipAhead60.Click
        ' This is the same cue search as for a set start time, starting from the current position
        ' plus 60 s. For example, 100 s moves to 160 s, which is frame 4800.
        Dim TotalSeconds As Double = Me.Player.controls.currentPosition + 60

        'Match time to appropriate current cue
        Dim PriorCue As Integer = Me.CurrentCue
        Me.CurrentCue = 0
        While TotalSeconds * 30 > ThisShowFile.FireSeries(CurrentCue).FireFrame
            'Prevents the user from skipping to the end of the show
            If Me.CurrentCue = ThisShowFile.FireSeries.Count - 1 Then
                Me.CurrentCue = PriorCue
                MsgBox("Skip ahead exceeds the last cue's fire time.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Me.CurrentCue += 1
        End While

        'Set the max fire info current cue to the next cue position
        Me.SetFireInfoCurrentCue()

        Me.Player.controls.currentPosition = TotalSeconds
    End Sub

    ''' <summary>
    ''' The row index is the sum of the FireEvents counts of all cues before CurrentCue. For
    ''' example, cues with 2 and 3 events and CurrentCue 2 give row 5.
    ''' </summary>
    Private Sub SetFireInfoCurrentCue()
        ' The row that was current before the move is current no longer.
        For Each Row As ListViewItem In Me.ListViewFireCueInfo.Items
            If Row.BackColor = Color.Gold Then Row.BackColor = Color.Transparent
        Next
        'Set the max fire info current cue to the next cue position
        Me.FireInfoCurrentCue = 0

        'Visually shows which cues have been fired, locating the current cue in the info box
        If Me.CurrentCue > 0 Then
            Dim t As Integer = 0
            While t <= Me.CurrentCue - 1
                For Each FireEvent In Me.ThisShowFile.FireSeries(t).FireEvents
                    Me.FireInfoCurrentCue += 1
                Next
                t += 1
            End While
        End If

        ' On the last cue no row is highlighted and the list is not scrolled.
        If Me.CurrentCue = Me.ThisShowFile.FireSeries.Count - 1 Then Exit Sub
        Me.ListViewFireCueInfo.Items(Me.FireInfoCurrentCue).BackColor = Color.Gold

        'Sets the top item in the list view if the item becomes not visible.
        If Me.FireInfoCurrentCue > 5 Then
            Me.ListViewFireCueInfo.TopItem = Me.ListViewFireCueInfo.Items(FireInfoCurrentCue - 4)
        End If
    End Sub


#End Region


End Class
