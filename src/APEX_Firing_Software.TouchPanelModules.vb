' Drives the touch-panel view of the firing form: it draws the connected modules as a list of
' panels, draws the pin grid of the selected module, lays that grid out for the current form size,
' and turns a tap on a pin cell into a queued fire command. All methods share the 13 by 13
' TPPinsPanelArray grid, indexed (column, row), and the TPSelectedModule index, which they skip
' when it is 128. DrawTPModuleDetails and TPFirePinCue must map grid cells to module pins the same
' way: for M144 and M156, grid column c is slat c + 1, and for M32, columns 5 to 8 hold pins 1 to
' 32. Each cell shows one of four images, chosen by whether the pin is connected and whether it is
' in a sequence. TPFirePinCue sends nothing itself; it appends to TPFireCommands and starts the
' display stopwatch and timer.
Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

#Region "Touch Panel Specific Methods"

    ''' <summary>
    ''' Fires are refused until TouchPanelArmed is set. TagString is split on commas, with field 1
    ''' read as the pin row and field 2 as the grid column (slat); field 0 is not read, so the tag
    ''' needs at least three fields or the indexing fails. After the command is built, the pin's
    ''' cell is redrawn with one of the two not-connected images.
    ''' </summary>
    Public Sub TPFirePinCue(ByVal TagString As String)

        Dim commandString As String = ""

        If TouchPanelArmed = False Then

            MsgBox("Touch Panel must be armed before firing.")
            Exit Sub

        End If

        Dim PinData() As String

        Dim ConnectedModule As Object

        ' ConnectedModule is typed Object, so ModuleType, Pins and InSequence are resolved late,
        ' at run time.
        ConnectedModule = ConnectedModules(TPSelectedModule)

        PinData = TagString.Split(",")

        Dim TPPin As Integer = CInt(PinData(1))

        Dim TPSlat As Integer = CInt(PinData(2))

        Dim ModType As String = ConnectedModule.ModuleType

        If ModType <> "M156" And ModType <> "M144" Then

            ' ********************************************
            ' ********************************************
            ' ********************************************
            ' Here we protect the firing of a solder pin cue

            Dim PinNumber As Integer

            Dim ModPin As Object

            Dim PinInSequence As Boolean

            If ModType = "M32" Then

                ' Each M32 bank occupies grid columns 5 to 8, 8 pins per column, so the pin number
                ' is (column - 5) * 8 + pin. For example, column 6, pin 3 gives (6 - 5) * 8 + 3 =
                ' 11. This must match the pin numbering in DrawTPModuleDetails.
                PinNumber = ((TPSlat - 5) * 8) + TPPin

                ' M32 pins are indexed by a single number from 1 to 32, unlike the two-index Pins
                ' of slat modules.
                ModPin = ConnectedModule.Pins(PinNumber)

                PinInSequence = ModPin.InSequence

                ' The cue fires when it is not part of a sequence or when protection is switched
                ' off; a sequenced cue with protection on is skipped and its cell is left
                ' unchanged.
                If PinInSequence = False Or CheckBoxProtectSequenceCues.CheckState = CheckState.Unchecked Then

                    ' Three characters: module index + 127, pin number + 62, then Chr(2). For
                    ' module 3, pin 11 this gives Chr(130), Chr(73), Chr(2).
                    commandString = (Chr(TPSelectedModule + 127) & (Chr(PinNumber + 62)) & Chr(2))

                    ' ClearConnectedPin gets the pin number and a fixed second argument of 1;
                    ' InSequence is read again after the call, so the image reflects the pin's
                    ' state afterwards rather than the earlier value.
                    ConnectedModules(TPSelectedModule).ClearConnectedPin(CByte(PinNumber), 1)

                    ModPin = ConnectedModule.Pins(PinNumber)

                    PinInSequence = ModPin.InSequence

                    If PinInSequence = True Then

                        ' Only the not-connected images are set here; the connected ones are set
                        ' by DrawTPModuleDetails.
                        TPPinsPanelArray(TPSlat, TPPin).BackgroundImage = SizedTPScrNCnt

                    Else

                        TPPinsPanelArray(TPSlat, TPPin).BackgroundImage = SizedContNo

                    End If

                End If

            End If

        Else

            ' ********************************************
            ' ********************************************
            ' ********************************************
            ' Here we protect the firing of a slat cue

            Dim ModPin As Object

            Dim PinInSequence As Boolean

            Dim TPModNoString As String

            ' Grid column TPSlat maps to slat TPSlat + 1, matching the ColCntr - 1 offset in
            ' DrawTPModuleDetails; for example, the cell at column 0, row 4 reads Pins(1, 4).
            ModPin = ConnectedModule.Pins(TPSlat + 1, TPPin)

            PinInSequence = ModPin.InSequence

            If PinInSequence = False Or CheckBoxProtectSequenceCues.CheckState = CheckState.Unchecked Then

                TPModNoString = Chr(TPSelectedModule + 127)

                ' Six characters in two groups, each starting with the module character: the first
                ' adds TPSlat + 75 and Chr(0), the second TPPin + 62 and Chr(2). Column 2, row 5
                ' on module 1 gives Chr(128), Chr(77), Chr(0), Chr(128), Chr(67), Chr(2).
                commandString = (TPModNoString & Chr(TPSlat + 75) & Chr(0) & TPModNoString & Chr(TPPin + 62) & Chr(2))

                ' Pin comes first and slat second here, the reverse of the Pins(slat, pin)
                ' indexing above.
                ConnectedModules(TPSelectedModule).ClearConnectedPin(CByte(TPPin), CByte(TPSlat + 1))

                ModPin = ConnectedModule.Pins(TPSlat + 1, TPPin)

                PinInSequence = ModPin.InSequence

                If PinInSequence = True Then

                    TPPinsPanelArray(TPSlat, TPPin).BackgroundImage = SizedTPScrNCnt

                Else

                    TPPinsPanelArray(TPSlat, TPPin).BackgroundImage = SizedContNo

                End If

            End If

        End If

        ' A protected sequenced cue, or a module of no known type, leaves commandString empty:
        ' nothing is queued and the clock is left alone.
        If commandString = "" Then Exit Sub

        ' Only a non-empty command reaches this point and is appended.
        TPFireCommands.Add(commandString)

        ' The stopwatch and timer start only on the first queued fire; later fires while they run
        ' leave them, and the Stop and Reset buttons, unchanged.
        If TPStopwatchDisplay.IsRunning = False Then

            TPStopwatchDisplay.Start()

            TimerTouchPanelDisplay.Start()

            ButtonTPStopwatchStop.Visible = True

            ButtonTPStopwatchReset.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Resets all 129 panels, then shows those of modules 1 to 128 whose type is M32, M144 or M156,
    ''' labelled with number and type. Slot 0 is hidden and never redrawn. Layout stays suspended
    ''' across both loops so the flow panel reflows once.
    ''' </summary>
    Public Sub TPDrawModules()

        Dim ModuleTypeName As String = ""

        TPModuleFlowLayoutPanel.SuspendLayout()

        For ModNum As Integer = 0 To 128

            ' Every panel that the loop below can draw is reset here, so a module that left stays hidden.
            TPModulePanelArray(ModNum).Visible = False

            TPModulePanelArray(ModNum).BackgroundImage = Nothing

        Next

        Dim ModType As String

        For ModNum As Integer = 1 To 128

            ModType = ConnectedModules(ModNum).ModuleType

            If ModType = "M32" Then

                TPModulePanelArray(ModNum).BackgroundImage = My.Resources.M32

                ' ModuleTypeName carries over between iterations, but the label reads it only when
                ' an image was set in the same iteration, so a stale name never shows.
                ModuleTypeName = "M32"

            ElseIf ModType = "M144" Then

                TPModulePanelArray(ModNum).BackgroundImage = My.Resources.M144

                ModuleTypeName = "M144"

            ElseIf ModType = "M156" Then

                TPModulePanelArray(ModNum).BackgroundImage = My.Resources.M156

                ModuleTypeName = "M156"

            End If

            If Not IsNothing(TPModulePanelArray(ModNum).BackgroundImage) Then

                TPModuleLabelArray(ModNum).Text = "Mod " & ModNum & ": " & ModuleTypeName

                TPModulePanelArray(ModNum).Visible = True

            End If

        Next

        ' Only the selected panel gets a border here; a previously selected panel keeps its border
        ' until TPClearPanels resets it.
        If TPSelectedModule <> 128 Then

            TPModulePanelArray(TPSelectedModule).BorderStyle = BorderStyle.Fixed3D

        End If

        TPModuleFlowLayoutPanel.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Redraws the grid for one module while the detail panel is hidden and layout is suspended.
    ''' Images: connected and in sequence SizedTPScrCnt, connected only SizedContYes, in sequence
    ''' only SizedTPScrNCnt, neither SizedContNo. A type other than M32, M144 or M156 leaves the
    ''' grid as it was and just shows the panel again.
    ''' </summary>
    Private Sub DrawTPModuleDetails(ByVal ModuleNumber As Integer)

        TPModuleDetailPanel.SuspendLayout()

        TPModuleDetailPanel.Visible = False

        ' ---------------------------------------------
        ' ---------------------------------------------
        ' Here we're taking a detailed look at a specific module with the intent of drawing the pins and slats
        ' ---------------------------------------------
        ' ---------------------------------------------

        Dim [Module] As Object = ConnectedModules(ModuleNumber)

        Dim ModType As String = [Module].ModuleType

        If ModType = "M156" Or ModType = "M144" Then

            ' ********************************************
            ' ********************************************
            ' ********************************************
            ' Here we set the slat images to blank and show the slat headings and pins

            For ColCntr As Integer = 0 To 12

                ' M144 has one slat fewer, so grid column 12, heading and pins, stays hidden; M156
                ' shows all 13 columns.
                If (ColCntr = 12) And ([Module].ModuleType = "M144") Then

                    TPPinsPanelArray(ColCntr, 0).Visible = False

                Else

                    TPPinsLabelArray(ColCntr, 0).Text = SlatHeadingValues(ColCntr)

                    TPPinsPanelArray(ColCntr, 0).Visible = True

                End If

                For PinCntr As Integer = 1 To 12

                    ' Images are cleared first so cells that the Pins loop below does not reach
                    ' stay blank.
                    TPPinsPanelArray(ColCntr, PinCntr).BackgroundImage = Nothing

                    If (ColCntr = 12) And ([Module].ModuleType = "M144") Then

                        TPPinsPanelArray(ColCntr, PinCntr).Visible = False

                    Else

                        TPPinsLabelArray(ColCntr, PinCntr).Text = PinCntr

                        TPPinsPanelArray(ColCntr, PinCntr).Visible = True

                    End If

                Next

            Next


            ' **********************************************
            ' **********************************************
            ' **********************************************
            ' Here we look to see if anything is connected and if it is we add the image

            For ColCntr As Integer = 1 To [Module].Pins.GetUpperbound(0)

                ' Slat index ColCntr is drawn in grid column ColCntr - 1 and pin index PinCntr in
                ' row PinCntr, leaving row 0 for headings; index 0 on either axis of Pins is never
                ' read.
                For PinCntr As Integer = 1 To [Module].Pins.GetUpperbound(1)

                    ' Need to see if it's connected.

                    If [Module].Pins(ColCntr, PinCntr).Connected = True Then

                        Dim ModPin As Object = [Module].Pins(ColCntr, PinCntr)

                        Dim ModPinInSequence As Boolean

                        ModPinInSequence = ModPin.InSequence

                        If ModPinInSequence Then

                            TPPinsPanelArray(ColCntr - 1, PinCntr).BackgroundImage = SizedTPScrCnt

                        Else

                            TPPinsPanelArray(ColCntr - 1, PinCntr).BackgroundImage = SizedContYes


                        End If

                    Else

                        Dim ModPin As Object = [Module].Pins(ColCntr, PinCntr)

                        Dim ModPinInSequence As Boolean

                        ModPinInSequence = ModPin.InSequence

                        If ModPinInSequence Then

                            TPPinsPanelArray(ColCntr - 1, PinCntr).BackgroundImage = SizedTPScrNCnt

                        Else

                            TPPinsPanelArray(ColCntr - 1, PinCntr).BackgroundImage = SizedContNo


                        End If

                    End If

                Next

            Next

        ElseIf ModType = "M32" Then

            ' ********************************************
            ' ********************************************
            ' ********************************************
            ' For M32 modules that have 4 banks of 8 pins

            Dim PinNumber As Integer = 1

            ' Cells are walked column by column, so PinNumber numbers column 5 pins 1 to 8 as 1 to
            ' 8, column 6 as 9 to 16, and so on up to 32.
            For BankCntr As Integer = 0 To 12 ' BankCntr will range from 0 to 12

                ' M32 shows no slat headings, so the whole header row is hidden.
                TPPinsPanelArray(BankCntr, 0).Visible = False

                For PinCntr As Integer = 1 To 12 ' PinCntr will range from 1 to 12

                    TPPinsPanelArray(BankCntr, PinCntr).BackgroundImage = Nothing ' No Image for pins

                    ' *************************************************************
                    ' This limits the display to the correct panels' image array cells.

                    If BankCntr >= 5 And BankCntr <= 8 Then

                        ' Above "And" condition ensures that only the 4 correct panels' image array cells are being referenced by the code on the left, everything else is invisible.

                        If 1 <= PinCntr And PinCntr <= 8 Then

                            ' Which pins is unimportant, just that they can be drawn on their cell by name and brought into visibility.

                            TPPinsLabelArray(BankCntr, PinCntr).Text = PinNumber

                            TPPinsPanelArray(BankCntr, PinCntr).Visible = True

                            ' PinNumber advances only on cells actually drawn, so it reaches 32 at
                            ' column 8, row 8.
                            Dim ModPin As Object = [Module].Pins(PinNumber)

                            If ModPin.Connected = True Then

                                Dim ModPinInSequence As Boolean = ModPin.InSequence

                                If ModPinInSequence = True Then

                                    TPPinsPanelArray(BankCntr, PinCntr).BackgroundImage = SizedTPScrCnt

                                Else

                                    TPPinsPanelArray(BankCntr, PinCntr).BackgroundImage = SizedContYes

                                End If

                            Else

                                Dim ModPinInSequence As Boolean = ModPin.InSequence

                                If ModPinInSequence = True Then

                                    TPPinsPanelArray(BankCntr, PinCntr).BackgroundImage = SizedTPScrNCnt

                                Else

                                    TPPinsPanelArray(BankCntr, PinCntr).BackgroundImage = SizedContNo

                                End If

                            End If

                            PinNumber += 1

                        Else

                            ' Rows 9 to 12 of the four bank columns stay hidden.
                            TPPinsPanelArray(BankCntr, PinCntr).Visible = False

                        End If


                    Else

                        TPPinsPanelArray(BankCntr, PinCntr).Visible = False

                    End If

                Next

            Next

        End If

        TPModuleDetailPanel.Visible = True

        TPModuleDetailPanel.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Recomputes the grid geometry from the detail panel's size, rebuilds the pin images for that
    ''' size, redraws the selected module, and then sizes the sequence labels from the form's size.
    ''' </summary>
    Private Sub TPModuleDetailResize()

        TPModuleDetailPanel.Visible = False

        TPModuleDetailPanel.SuspendLayout()

        ' ********************************************
        ' Moving and resizing the interface pins.

        Dim TPPinsPanelWidth As Integer
        Dim TPPinsPanelHeight As Integer
        Dim TPPanelClearance As Integer = 10
        Dim TPPanelVertClearance As Integer = 2

        ' The Double result of / is rounded to the nearest Integer, with ties going to even. For a
        ' width of 800, 800 / 13 is about 61.54; minus 10 gives 51.54, which is stored as 52. The
        ' height leaves 20 pixels aside before dividing.
        TPPinsPanelWidth = TPModuleDetailPanel.Width / 13 - TPPanelClearance ' In other words, there are 13 columns of pins.
        TPPinsPanelHeight = ((TPModuleDetailPanel.Height - 20) / 13) - TPPanelVertClearance ' There are 13 rows of pins

        For ColCntr As Integer = 0 To 12

            For RowCntr As Integer = 0 To 12

                ' Each cell sits at its index times (size + clearance); with width 52 and
                ' clearance 10, column 3 starts at x = 3 * 52 + 10 * 3 = 186.
                TPPinsPanelArray(ColCntr, RowCntr).Location = New Point(ColCntr * TPPinsPanelWidth + TPPanelClearance * ColCntr, RowCntr * TPPinsPanelHeight + TPPanelVertClearance * RowCntr)

                TPPinsPanelArray(ColCntr, RowCntr).Size = New Size(TPPinsPanelWidth, TPPinsPanelHeight)

            Next

        Next

        ' Called with the new cell size before the redraw below, which assigns the Sized images to
        ' the cells.
        SizePinImages(TPPinsPanelWidth, TPPinsPanelHeight)

        If TPSelectedModule <> 128 Then

            DrawTPModuleDetails(TPSelectedModule)

        End If

        ' ********************************************
        ' ********************************************
        ' ********************************************
        ' Sizing the sequence label panel

        PanelMiddleGroup.MaximumSize = New Size(PanelMiddleGroup.MaximumSize.Width, (Me.Height - 480))

        ' Like PanelMiddleGroup above, this is capped at the form height less 480, and the width
        ' cap is kept.
        TPModuleFlowLayoutPanel.MaximumSize = New Size(TPModuleFlowLayoutPanel.MaximumSize.Width, (Me.Height - 480))

        FLPSequenceLabels.Visible = False

        FLPSequenceLabels.SuspendLayout()

        Dim FLPTotalSize As Integer = 565
        Dim NoOfEvents As Integer = 0
        Dim EventWidth As Integer = 135
        Dim LabelHeight As Integer = 20

        ' The initial 565 is overwritten: the label area is the form width less 315.
        FLPTotalSize = Me.Width - 315

        FLPSequenceLabels.Size = New Size(FLPTotalSize, FLPSequenceLabels.Size.Height)

        ' Counts sequences that have events over indexes 1 to the upper bound minus 1; index 0 and
        ' the last index are skipped, both here and in the sizing loop below.
        For SeqCntr As Integer = 1 To SequencesArray.GetUpperBound(0) - 1

            If SequencesArray(SeqCntr).NumberofEvents > 0 Then

                NoOfEvents += 1

            End If

        Next

        ' Forcing at least 1 keeps VertEventCnt at 1 or more, so 60 \ VertEventCnt below never
        ' divides by zero.
        If NoOfEvents = 0 Then

            NoOfEvents = 1

        End If

        Dim EventsInWidth As Integer = FLPTotalSize \ EventWidth

        ' A form width of 1000 gives 685 pixels and EventsInWidth = 685 \ 135 = 5; 12 events then
        ' give Ceiling(12 / 5) = 3 rows.
        Dim VertEventCnt As Integer = Math.Ceiling(NoOfEvents / EventsInWidth)

        ' Up to three rows share 60 pixels of height; more rows keep 20-pixel labels and narrow
        ' each column by Ceiling(15 / EventsInWidth). At 685 pixels, 3 rows give height 20 and
        ' width 137, while 20 events (4 rows) give width 137 - 3 = 134.
        If VertEventCnt > 3 Then

            LabelHeight = 20

            EventWidth = ((FLPTotalSize \ EventsInWidth) - (Math.Ceiling(15 / EventsInWidth)))

        Else

            LabelHeight = 60 \ VertEventCnt

            EventWidth = FLPTotalSize \ EventsInWidth

        End If

        ' Every label in the range is resized whether or not its sequence has events, each 5
        ' pixels narrower than EventWidth.
        For SeqCntr As Integer = 1 To SequencesArray.GetUpperBound(0) - 1

            SequenceLabelArray(SeqCntr).Height = LabelHeight

            SequenceLabelArray(SeqCntr).Width = (EventWidth - 5)

        Next

        FLPSequenceLabels.ResumeLayout()

        FLPSequenceLabels.Visible = True

    End Sub
    ''' <summary>
    ''' Acts only when TPSelectedModule is not 128: it removes that panel's border and hides every
    ''' cell of the 13 by 13 grid, header row included. TPSelectedModule itself is not changed here.
    ''' </summary>
    Private Sub TPClearPanels()

        ' ********************************************
        ' ********************************************
        ' ********************************************
        ' This clears the selected module's border and hides its pins and slats

        If TPSelectedModule <> 128 Then

            TPModulePanelArray(TPSelectedModule).BorderStyle = BorderStyle.None

            For PinCntr As Integer = 0 To 12

                For HeaderCntr As Integer = 0 To 12

                    TPPinsPanelArray(PinCntr, HeaderCntr).Visible = False

                Next

            Next

        End If

    End Sub

#End Region


End Class
