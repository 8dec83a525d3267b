' Lays out the module detail pin grid, runs continuity tests through ThisHardware, compares their
' results with the loaded show file and fills the fire cue list. ConnectedModules and
' ShowFileModules are shared arrays indexed 1 to 128 by module number, and a ModuleType of "NA"
' marks a slot with no module. SelectedModule holds the chosen module, with 128 treated as none
' selected. Each test handler stops TimerCIMConnection, checks the link with CheckComms and
' restarts the timer at its end, so the timer's ticks are paused while a test runs. The
' discrepancy summary and the fire tab only do their work when ThisShowFile.checkIfValid reports a
' valid show file.
Imports System.Threading

Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the 13 by 13 grid of pin panels to fill ModuleDetailPanel, resizes the pin images to
    ''' match, then redraws the selected module. The panel is hidden and its layout suspended first,
    ''' so the 169 moves and resizes are not painted one by one.
    ''' </summary>
    Private Sub ModuleDetailResize()
        'Set visibility of modDetailPnl to false
        ModuleDetailPanel.Visible = False
        ModuleDetailPanel.SuspendLayout()

        'set the locations and sizes of the pins panels within the array
        Dim ypxlsep As Integer = 2
        Dim xpxlsep As Integer = 10
        Dim xloc As Integer
        Dim yloc As Integer
        Dim xsize As Integer
        Dim ysize As Integer
        ' The "/" divides as Double, and the result is rounded to the nearest Integer on
        ' assignment. A panel 660 wide gives 660 / 13 = 50.77, minus 10 is 40.77, so each pin
        ' panel is 41 wide. The height loses 20 pixels before the split, so 300 high gives 280 /
        ' 13 - 2 = 19.54, which rounds to 20.
        xsize = (ModuleDetailPanel.Width / 13) - xpxlsep
        ysize = ((ModuleDetailPanel.Height - 20) / 13) - ypxlsep

        ' j picks the column and i the row. Each panel starts at its index times its size plus its
        ' index times the gap, so with xsize 41, column 12 starts at 12 * 41 + 12 * 10 = 612.
        For j = 0 To 12
            For i = 0 To 12
                xloc = (j) * xsize + (j * xpxlsep)
                yloc = (i) * ysize + (i * ypxlsep)
                PinsPanelArray(j, i).Location = New System.Drawing.Point(xloc, yloc)
                PinsPanelArray(j, i).Size = New System.Drawing.Size(xsize, ysize)
            Next
        Next

        SizePinImages(xsize, ysize)

        'Draw appropriate module
        If Not SelectedModule = 128 Then
            DrawModuleDetails(SelectedModule)
        End If

        ' Only the height cap changes: the module list may grow to the form height less 480
        ' pixels, and its existing width cap is kept.
        ModuleFlowLayoutPanel.MaximumSize = New System.Drawing.Size(ModuleFlowLayoutPanel.MaximumSize.Width, Me.Height - 480)
    End Sub

    ''' <summary>
    ''' After the user confirms, clears every module slot and lets ModulesContinuity scan the
    ''' system. It then calls TestContinuity on each of the 128 modules while stepping the progress
    ''' bar, and redraws the module overview.
    ''' </summary>
    Private Sub ButtonSysWideCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSysWideCont.Click
        Dim i As Integer
        TimerCIMConnection.Stop()
        If MsgBox("Are you sure you want to perform a system wide continuity test?", vbYesNo, "Continuity Test") = vbYes Then
            ' If the link check fails, the test is skipped and a reconnect is attempted.
            ' DrawModules below still runs, because it sits outside this If.
            If ThisHardware.CheckComms = False Then
                MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
                ThisHardware.OpenConnection()
            Else
                SetProgressWindowLocation()
                ' The bar starts at 30 and is stepped once for each of the 128 modules.
                frmProgressStatus.ProgressBar.Maximum = 250
                frmProgressStatus.ProgressBar.Value = 30
                frmProgressStatus.LabelProgress.Text = "Checking for connected modules..."
                frmProgressStatus.Show()
                frmProgressStatus.Refresh()

                ' Slots 1 to 128 get fresh base ApexModule objects before the scan, so no module
                ' object from an earlier test is kept. Slot 0 is left untouched.
                For i = 1 To 128 Step 1
                    ConnectedModules(i) = New Modules.ApexModule
                Next

                ThisHardware.ModulesContinuity()

                For i = 1 To 128 Step 1
                    frmProgressStatus.ProgressBar.PerformStep()
                    frmProgressStatus.LabelProgress.Text = "Testing Module #" & i & " continuity..."
                    frmProgressStatus.Refresh()
                    ' DoEvents lets the progress form repaint and pending window messages be
                    ' handled between modules during this long loop.
                    Application.DoEvents()
                    ConnectedModules(i).TestContinuity()
                Next

                frmProgressStatus.Close()
            End If

            DrawModules()
        End If
        TimerCIMConnection.Start()
    End Sub

    ''' <summary>
    ''' Runs only the system scan, with no confirmation prompt and no per-module TestContinuity,
    ''' then redraws the overview. The progress bar is shown at 10 of 130 and is never stepped.
    ''' </summary>
    Private Sub ButtonModOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModOnly.Click
        Dim i As Integer
        TimerCIMConnection.Stop()
        If ThisHardware.CheckComms = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else
            SetProgressWindowLocation()
            frmProgressStatus.ProgressBar.Maximum = 130
            frmProgressStatus.ProgressBar.Value = 10
            frmProgressStatus.LabelProgress.Text = "Checking for connected modules..."
            frmProgressStatus.Show()
            frmProgressStatus.Refresh()

            For i = 1 To 128 Step 1
                ConnectedModules(i) = New Modules.ApexModule
            Next

            ThisHardware.ModulesContinuity()

            frmProgressStatus.Close()

            DrawModules()
        End If
        TimerCIMConnection.Start()
    End Sub

    ''' <summary>
    ''' Tests the selected module. If its slot still has type "NA", the whole system is scanned
    ''' first so the module can be identified; otherwise a short timed progress animation is shown
    ''' instead. Both paths end by testing the module, drawing its details and closing the progress
    ''' form.
    ''' </summary>
    Private Sub ButtonIndModCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonIndModCont.Click
        Dim i As Integer
        TimerCIMConnection.Stop()
        If ThisHardware.CheckComms = False Then
            MsgBox("Connection to CIM has been lost.  Please check USB Connection and battery and try again.")
            ThisHardware.OpenConnection()
        Else
            ' 128 is the no-selection marker, so the user is asked to pick a module instead.
            If SelectedModule = 128 Then
                MsgBox("Please select a module first")
            ElseIf MsgBox("Are you sure you want to perform a continuity test on module " & SelectedModule & "?", vbYesNo, "Continuity Test") = vbYes Then
                If ConnectedModules(SelectedModule).ModuleType = "NA" Then
                    SetProgressWindowLocation()
                    frmProgressStatus.ProgressBar.Maximum = 120
                    frmProgressStatus.ProgressBar.Value = 10
                    frmProgressStatus.LabelProgress.Text = "Checking for connected module..."
                    frmProgressStatus.Show()
                    frmProgressStatus.Refresh()
                    ThisHardware.ModulesContinuity()
                    ConnectedModules(SelectedModule).TestContinuity()
                    ' DrawModules clears the selection, so the tested module is selected again.
                    Dim TestedModule As Integer = SelectedModule
                    DrawModules()
                    SelectedModule = TestedModule
                    ModulePanelArray(SelectedModule).BorderStyle = BorderStyle.Fixed3D
                Else
                    frmProgressStatus.ProgressBar.Maximum = 100
                    frmProgressStatus.ProgressBar.Value = 30
                    frmProgressStatus.LabelProgress.Text = "Checking for connected module..."
                    frmProgressStatus.Show()
                    frmProgressStatus.Refresh()
                    ' A timed animation only: 100 steps with a 5 ms sleep each, about half a
                    ' second on the UI thread. PerformStep never pushes Value past Maximum, so the
                    ' bar stays full once it reaches 100.
                    For i = 1 To 100 Step 1
                        frmProgressStatus.ProgressBar.PerformStep()
                        frmProgressStatus.ProgressBar.Refresh()
                        Thread.Sleep(5)
                    Next
                End If

                ' Reached from both branches, so the progress label and the detail redraw are
                ' shared.
                frmProgressStatus.LabelProgress.Text = "Testing Module #" & SelectedModule & " continuity..."
                frmProgressStatus.Show()
                frmProgressStatus.Refresh()
                ConnectedModules(SelectedModule).TestContinuity()
                DrawModuleDetails(SelectedModule)
                frmProgressStatus.Close()
            End If
        End If
        TimerCIMConnection.Start()
    End Sub

    ''' <summary>
    ''' Only the continuity-only button's CheckedChanged is handled. The handler therefore runs both
    ''' when that button is checked and when it is cleared, and the cleared case is where the
    ''' script-compare choice is picked up.
    ''' </summary>
    Private Sub RadioBContinuityResult_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioBContOnlyResults.CheckedChanged
        If RadioBContOnlyResults.Checked Then
            ' DrawModules is redrawn to match the result type.
            SelectedContResultType = ContinuityOnly
            DrawModules()
        ElseIf RadioBScriptCompResults.Checked Then
            ' Any exception from the validity check, such as ThisShowFile being Nothing, gets the
            ' same message as an invalid file. SelectedContResultType is left unchanged.
            Try
                If ThisShowFile.checkIfValid Then
                    SelectedContResultType = WithScriptCompare
                    DrawModules()
                Else
                    MsgBox("No valid show file is loaded", MsgBoxStyle.Exclamation)
                End If
            Catch
                MsgBox("No valid show file is loaded", MsgBoxStyle.Exclamation)
            End Try
        Else
            MsgBox("Unexpected Continuity Result Radio Button Selected.")
        End If
    End Sub

    ''' <summary>
    ''' Reports, module by module, how the show file differs from the last continuity results. Slots
    ''' where both sides are "NA" are skipped. A type mismatch gets one line, and matching types are
    ''' compared pin by pin, listing only pins whose scripted and connected states differ.
    ''' </summary>
    Private Sub ButtonDiscrepancySummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDiscrepancySummary.Click
        Dim Flag As Boolean
        Dim ModNumber As Integer
        Dim strText As String
        Dim iSlat As Integer
        Dim iPin As Integer
        Dim SP156 As Modules.M156
        Dim SP144 As Modules.M144
        Dim SP32 As Modules.M32
        Dim CP156 As Modules.M156
        Dim CP144 As Modules.M144
        Dim CP32 As Modules.M32

        ' Any exception in the loop, including a failed DirectCast or a Nothing slot, stops the
        ' report with the no-valid-show-file message. Entries already added stay in the list, but
        ' the form is not shown.
        Try
            If ThisShowFile.checkIfValid Then
                For ModNumber = 1 To 128
                    ' Flag records whether this module produced a discrepancy line. It chooses
                    ' between the all-good line and a bare separator at the end.
                    Flag = False
                    If ShowFileModules(ModNumber).ModuleType <> "NA" Or ConnectedModules(ModNumber).ModuleType <> "NA" Then
                        frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add("Module #" & ModNumber)

                        ' When the types differ, no pins are compared. The three cases below cover
                        ' a module missing from the script, a scripted module that is missing, and
                        ' a different type found.
                        If ShowFileModules(ModNumber).ModuleType <> ConnectedModules(ModNumber).ModuleType Then
                            Flag = True
                            'Modules do not match, pull them off the list and notate the error
                            If ShowFileModules(ModNumber).ModuleType = "NA" Then
                                'Module found but not in ShowFile
                                strText = "     MODULE NOT IN SCRIPT, Connected Mod Type: " & ConnectedModules(ModNumber).ModuleType
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(Environment.NewLine)

                            ElseIf ConnectedModules(ModNumber).ModuleType = "NA" Then
                                ' ContPerformed picks the message: tested and found absent, or not
                                ' yet tested.
                                If ConnectedModules(ModNumber).ContPerformed = True Then
                                    'Module Expected but Not Found when continuity was done
                                    strText = "     Script Mod Type: " & ShowFileModules(ModNumber).ModuleType & ", MODULE NOT CONNECTED"
                                    frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                    frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(Environment.NewLine)
                                Else
                                    'Module Expected but Not tested
                                    strText = "     Script Mod Type: " & ShowFileModules(ModNumber).ModuleType & ", Continuity Test not yet performed"
                                    frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                    frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(Environment.NewLine)
                                End If


                            Else
                                'Different Module Found than expected
                                strText = "     Script Mod Type: " & ShowFileModules(ModNumber).ModuleType & ", Connected Mod Type: " & ConnectedModules(ModNumber).ModuleType
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(Environment.NewLine)
                            End If
                        Else
                            'find out what module we need to compare results for by casting it to module type
                            Select Case ShowFileModules(ModNumber).ModuleType
                                Case "M156"
                                    SP156 = DirectCast(ShowFileModules(ModNumber), Modules.M156)
                                    CP156 = DirectCast(ConnectedModules(ModNumber), Modules.M156)

                                    'the Modules are an M156, compare the continuity results for each pin
                                    For iSlat = 1 To 13
                                        For iPin = 1 To 12
                                            If SP156.Pins(iSlat, iPin).InShowFile And CP156.Pins(iSlat, iPin).Connected Then
                                                'All good - no output on screen
                                            ElseIf SP156.Pins(iSlat, iPin).InShowFile And CP156.Pins(iSlat, iPin).Connected = False Then
                                                'should be connected but is not
                                                Flag = True
                                                strText = "     " & SlatHeadingValues(iSlat - 1) & "-" & iPin & ": scripted, but NOT CONNECTED"
                                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                            ElseIf SP156.Pins(iSlat, iPin).InShowFile = False And CP156.Pins(iSlat, iPin).Connected Then
                                                'connected but not scripted
                                                Flag = True
                                                strText = "     " & SlatHeadingValues(iSlat - 1) & "-" & iPin & ": NOT SCRIPTED, but is connected"
                                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                            ElseIf SP156.Pins(iSlat, iPin).InShowFile = False And CP156.Pins(iSlat, iPin).Connected = False Then
                                                'all good here too, no output on screen
                                            End If
                                        Next
                                    Next

                                Case "M144"
                                    SP144 = DirectCast(ShowFileModules(ModNumber), Modules.M144)
                                    CP144 = DirectCast(ConnectedModules(ModNumber), Modules.M144)

                                    'the Modules are an M144, compare the continuity results for each pin
                                    For iSlat = 1 To 12
                                        For iPin = 1 To 12
                                            If SP144.Pins(iSlat, iPin).InShowFile And CP144.Pins(iSlat, iPin).Connected Then
                                                'All good - no output on screen
                                            ElseIf SP144.Pins(iSlat, iPin).InShowFile And CP144.Pins(iSlat, iPin).Connected = False Then
                                                'should be connected but is not
                                                Flag = True
                                                strText = "     " & SlatHeadingValues(iSlat - 1) & "-" & iPin & ": scripted, but NOT CONNECTED"
                                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                            ElseIf SP144.Pins(iSlat, iPin).InShowFile = False And CP144.Pins(iSlat, iPin).Connected Then
                                                'connected but not scripted
                                                Flag = True
                                                strText = "     " & SlatHeadingValues(iSlat - 1) & "-" & iPin & ": NOT SCRIPTED, but is connected"
                                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                            ElseIf SP144.Pins(iSlat, iPin).InShowFile = False And CP144.Pins(iSlat, iPin).Connected = False Then
                                                'all good here too, no output on screen
                                            End If
                                        Next
                                    Next

                                Case "M32"
                                    SP32 = DirectCast(ShowFileModules(ModNumber), Modules.M32)
                                    CP32 = DirectCast(ConnectedModules(ModNumber), Modules.M32)

                                    'the Modules are an M32, compare the continuity results for each pin
                                    For iPin = 1 To 32
                                        If SP32.Pins(iPin).InShowFile And CP32.Pins(iPin).Connected Then
                                            'All good - no output on screen
                                        ElseIf SP32.Pins(iPin).InShowFile And CP32.Pins(iPin).Connected = False Then
                                            'should be connected but is not
                                            Flag = True
                                            strText = "     " & iPin & ": scripted, but NOT CONNECTED"
                                            frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                        ElseIf SP32.Pins(iPin).InShowFile = False And CP32.Pins(iPin).Connected Then
                                            'connected but not scripted
                                            Flag = True
                                            strText = "     " & iPin & ": NOT SCRIPTED, but is connected"
                                            frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                        ElseIf SP32.Pins(iPin).InShowFile = False And CP32.Pins(iPin).Connected = False Then
                                            'all good here too, no output on screen
                                        End If
                                    Next
                            End Select
                            ' Each module compared by pins ends with a blank-line entry, preceded
                            ' by the all-good line when Flag stayed False. Type-mismatch modules
                            ' added their own separator and never reach this.
                            If Flag = False Then
                                strText = "No discrepancies found - all good!"
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(strText)
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(Environment.NewLine)
                            Else
                                frmContDiscrepancy.ContinuityDiscrepancyList.Items.Add(Environment.NewLine)
                            End If
                        End If
                    End If
                Next
                frmContDiscrepancy.Show()
            Else
                MsgBox("No valid show file is loaded", MsgBoxStyle.Exclamation)
            End If
        Catch
            MsgBox("No valid show file is loaded", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the progress window at 40 percent across and 30 percent down the form. The \ operator
    ''' divides as integers first, so a width of 1050 gives 1050 \ 100 = 10, times 40 = 400, and a
    ''' height of 750 gives 7 * 30 = 210.
    ''' </summary>
    Private Sub SetProgressWindowLocation()
        ProgressXLocation = Me.Location.X + ((Me.Width) \ 100) * 40
        ProgressYLocation = Me.Location.Y + ((Me.Height \ 100) * 30)
    End Sub

    ''' <summary>
    ''' Sorts the show's cues by frame, loads its music into the player and adds one list row per
    ''' fire event, marking the rows whose pin is disabled. Without a valid show file, it warns the
    ''' user and returns to the first tab.
    ''' </summary>
    Private Sub TabPageFire_Selected()
        Dim i As Integer
        Dim FirePackage As Showfilereader.ShowFile.FireCluster
        Dim FireEvent As Showfilereader.ShowFile.FireEvent
        Dim ModSlat As Integer
        Dim Slat As Integer
        Dim iCounter As Integer = 0
        Me.Refresh()

        'check to see if the show file exists, and if so, populate the fire time info
        If ThisShowFile.checkIfValid Then
            ' The sort is ascending by FireFrame. List.Sort is not stable, so cues with equal times
            ' may change order.
            ThisShowFile.FireSeries.Sort(Function(a, b) (a.FireFrame.CompareTo(b.FireFrame)))

            'update the music in the player
            Player.URL = ThisShowFile.Music
            ' Stopping right after setting URL keeps the newly loaded music from playing until it
            ' is started.
            Player.controls.stop()

            ListViewFireCueInfo.SuspendLayout()
            ' Because the list is cleared first, iCounter always equals the index of the item just
            ' added, which the SubItems calls rely on.
            ListViewFireCueInfo.Items.Clear()
            For Each FirePackage In ThisShowFile.FireSeries
                For Each FireEvent In FirePackage.FireEvents
                    ' Exact-match lookup of the event's slat heading, giving the heading index
                    ' plus 1. There is no Exit For, so if several headings match, the last one
                    ' wins. The non-M32 branch repeats the lookup ignoring case.
                    For i = 0 To 12
                        If SlatHeadingValues(i) = FireEvent.Slat Then
                            Slat = i + 1
                        End If
                    Next

                    ' M32 modules have a single row of pins, so the pin is checked with slat 1 and
                    ' the label leaves out the slat.
                    If ShowFileModules(FireEvent.ModuleNumber).ModuleType = "M32" Then
                        If ShowFileModules(FireEvent.ModuleNumber).CheckPinEnabled(FireEvent.Pin, 1) Then
                            ListViewFireCueInfo.Items.Add(FireEvent.FireTime)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add("Mod #" & FireEvent.ModuleNumber & " - " & FireEvent.Pin)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Caliber)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Effect)
                            iCounter += 1
                        Else
                            ' Disabled cues still get a row, with "DISABLED" in the time column
                            ' and a light blue background, so every scripted event stays listed.
                            ListViewFireCueInfo.Items.Add("DISABLED")
                            ListViewFireCueInfo.Items(iCounter).SubItems.Add("Mod #" & FireEvent.ModuleNumber & " - " & FireEvent.Pin)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Caliber)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Effect)
                            ListViewFireCueInfo.Items.Item(iCounter).BackColor = Color.LightBlue
                            iCounter += 1
                        End If
                    Else
                        For ModSlat = 0 To 12
                            ' The comparison ignores letter case, and Exit For keeps the first
                            ' matching heading.
                            If String.Compare(FireEvent.Slat, SlatHeadingValues(ModSlat), True) = 0 Then
                                Slat = ModSlat + 1
                                Exit For
                            End If
                        Next

                        If ShowFileModules(FireEvent.ModuleNumber).CheckPinEnabled(FireEvent.Pin, Slat) Then
                            ListViewFireCueInfo.Items.Add(FireEvent.FireTime)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add("Mod #" & FireEvent.ModuleNumber & "  " & FireEvent.Slat & " " & FireEvent.Pin)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Caliber)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Effect)
                            iCounter += 1
                        Else
                            ListViewFireCueInfo.Items.Add("DISABLED")
                            ListViewFireCueInfo.Items(iCounter).SubItems.Add("Mod #" & FireEvent.ModuleNumber & "  " & FireEvent.Slat & " " & FireEvent.Pin)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Caliber)
                            ListViewFireCueInfo.Items.Item(iCounter).SubItems.Add(FireEvent.Effect)
                            ListViewFireCueInfo.Items.Item(iCounter).BackColor = Color.LightBlue
                            iCounter += 1
                        End If
                    End If
                Next
            Next
            ListViewFireCueInfo.ResumeLayout()

            'rebuilds the strings to ensure sorting is fully complete.
            ThisShowFile.BuildFireStrings()
        Else
            MsgBox("Must load a valid .sho file before firing the show.", MsgBoxStyle.Exclamation)
            TabControl1.SelectedIndex = 0
        End If
    End Sub
End Class
