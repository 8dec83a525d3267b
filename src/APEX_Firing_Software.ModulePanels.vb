' Builds and drives the firing form's module overview and per-module pin grid.
' InitializeModuleControls creates a fixed pool of 129 module panels and a 13 by 13 grid of pin
' panels once and wires their clicks; later code only changes their images, text and visibility.
' DrawModules hides everything and re-shows module panels from ConnectedModules alone, or from a
' comparison with ShowFileModules when SelectedContResultType is WithScriptCompare. A module click
' stores its index in the shared SelectedModule, where 128 marks no previous selection, and then
' offers a continuity test or draws the module's pins. A pin click then looks up cues in
' ThisShowFile using SelectedModule and the pin's tag, so InitializeModuleControls must run before
' any other routine here indexes the arrays.
Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form


    Private Sub InitializeModuleControls()
        Dim intModuleIndex As Integer

        ' Starts in connected-only mode, so DrawModules shows just the connected modules and pin
        ' clicks show no cue info until this is set to WithScriptCompare.
        SelectedContResultType = ContinuityOnly

        ' Layout is suspended so that adding 169 pin panels does not relayout the detail panel
        ' each time; it resumes only after ModuleDetailResize has run.
        ModuleDetailPanel.SuspendLayout()
        ' 0 to 128 creates 129 panels, but DrawModules only fills indexes 1 to 128, so panel 0 is
        ' created yet never shown.
        For intModuleIndex = 0 To 128
            ModulePanelArray(intModuleIndex) = New DoubleBufferPanel
            ModuleLabelArray(intModuleIndex) = New Label

            ModulePanelArray(intModuleIndex).Visible = False

            ' The index is stored as text so that ProcessClickedModule can turn it back into
            ' SelectedModule with Convert.ToInt32.
            ModulePanelArray(intModuleIndex).Tag = CStr(intModuleIndex)
            ModuleLabelArray(intModuleIndex).Tag = CStr(intModuleIndex)

            ModulePanelArray(intModuleIndex).Size = New Size(95, 90)
            ModulePanelArray(intModuleIndex).BackgroundImageLayout = ImageLayout.Zoom
            ModulePanelArray(intModuleIndex).BackColor = Color.Transparent

            ' Panels are added in index order, so the flow layout lists modules by ascending
            ' number. The label sits on top of its panel and would swallow clicks, which is why it
            ' gets its own handler.
            ModuleFlowLayoutPanel.Controls.Add(ModulePanelArray(intModuleIndex))
            ModulePanelArray(intModuleIndex).Controls.Add(ModuleLabelArray(intModuleIndex))
            AddHandler ModulePanelArray(intModuleIndex).Click, AddressOf ModuleClickHandler
            AddHandler ModuleLabelArray(intModuleIndex).Click, AddressOf ModuleLabelClickHandler
        Next

        ' x picks the slat column and y the row within it; row 0 of each column is restyled below
        ' as the column heading.
        For x As Integer = 0 To 12
            For y As Integer = 0 To 12
                PinsPanelArray(x, y) = New DoubleBufferPanel
                PinsLabelArray(x, y) = New Label
                PinsPanelArray(x, y).BorderStyle = BorderStyle.FixedSingle
                PinsPanelArray(x, y).Dock = DockStyle.None
                PinsPanelArray(x, y).BackgroundImageLayout = ImageLayout.Zoom
                PinsPanelArray(x, y).BackColor = Color.Transparent
                PinsPanelArray(x, y).Visible = False

                'add two tags such that i know which slat/pin i am operating on AND I can use the offset to get data from the 
                'empty spaces in which cues screw up the counting
                PinsPanelArray(x, y).Tag = SlatHeadingValues(x) & "," & CStr(y) & "," & CStr(x)
                ' With a heading H at column 6, pin (6,3) gets the tag "H,3,6". DisplayPinCueInfo
                ' splits on commas, so a heading that contained a comma would shift the pin and
                ' column fields.
                PinsLabelArray(x, y).Tag = SlatHeadingValues(x) & "," & CStr(y) & "," & CStr(x)
                ModuleDetailPanel.Controls.Add(PinsPanelArray(x, y))

                PinsLabelArray(x, y).Dock = DockStyle.Top
                PinsLabelArray(x, y).TextAlign = ContentAlignment.TopLeft

                PinsPanelArray(x, y).Controls.Add(PinsLabelArray(x, y))

                ' Row 0 gets no click handlers, so clicking a heading does nothing and
                ' DisplayPinCueInfo never receives y = 0.
                If y <> 0 Then
                    AddHandler PinsPanelArray(x, y).Click, AddressOf PinsClickHandler
                    AddHandler PinsLabelArray(x, y).Click, AddressOf PinsLabelClickHandler
                End If
            Next
            ' Once the inner loop has built the column, row 0 becomes a heading: no border and a
            ' bold label docked at the bottom.
            PinsPanelArray(x, 0).BorderStyle = BorderStyle.None
            PinsLabelArray(x, 0).TextAlign = ContentAlignment.BottomCenter
            PinsLabelArray(x, 0).Dock = DockStyle.Bottom
            PinsLabelArray(x, 0).Font = New Font(PinsLabelArray(x, 0).Font, FontStyle.Bold)
        Next
        ' Resize runs once every pin exists. It runs again on splitter moves and on the first
        ' module selection.
        Call ModuleDetailResize()
        ModuleDetailPanel.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Moving the splitter changes the space the detail panel has, so the pins are laid out again.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        Call ModuleDetailResize()
    End Sub

    Public Sub DrawModules()
        Dim strModuleName As String = ""
        Dim intY As Integer
        Dim intX As Integer
        Dim intModuleIndex As Integer

        ' The old highlight is cleared before SelectedModule is reset. Otherwise that panel would
        ' keep its Fixed3D border when shown again, and the next click would be treated as a first
        ' selection.
        If SelectedModule <> 128 Then
            ModulePanelArray(SelectedModule).BorderStyle = BorderStyle.None
        End If
        SelectedModule = 128
        ' After a redraw no module is selected, so every pin is hidden until a module is clicked
        ' again.
        For intX = 0 To 12
            For intY = 0 To 12
                PinsPanelArray(intX, intY).Visible = False
            Next
        Next
        ' Clearing BackgroundImage makes the test at the end of the loop work: a panel is shown
        ' only if a branch below assigned it an image.
        For intModuleIndex = 0 To 128
            ModulePanelArray(intModuleIndex).Visible = False
            ModulePanelArray(intModuleIndex).BackgroundImage = Nothing
        Next

        ModuleFlowLayoutPanel.SuspendLayout()

        For intModuleIndex = 1 To 128
            ' With WithScriptCompare the show-file plan is compared with the connected hardware. If both report
            ' a type but the types differ, the module gets NoMod and "???". If they match, it gets
            ' the normal icon. If it is connected only, it gets NotInShow; if planned only, it
            ' gets NotConnected.
            If SelectedContResultType = WithScriptCompare Then
                ' "NA" marks an index with no module. Example: plan M144 and connected M32 gives
                ' NoMod and "???". When both are "NA", no branch matches and the panel stays
                ' hidden.
                If ShowFileModules(intModuleIndex).ModuleType <> ConnectedModules(intModuleIndex).ModuleType _
                   And ShowFileModules(intModuleIndex).ModuleType <> "NA" _
                   And ConnectedModules(intModuleIndex).ModuleType <> "NA" Then
                    ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.NoMod
                    strModuleName = "???"
                ElseIf ShowFileModules(intModuleIndex).ModuleType = ConnectedModules(intModuleIndex).ModuleType _
                   And ShowFileModules(intModuleIndex).ModuleType <> "NA" Then
                    ' Only M32, M144 and M156 have images here; any other matching type leaves the
                    ' panel hidden.
                    Select Case ShowFileModules(intModuleIndex).ModuleType
                        Case "M32"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M32
                            strModuleName = "M32"
                        Case "M144"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M144
                            strModuleName = "M144"
                        Case "M156"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M156
                            strModuleName = "M156"
                    End Select
                ElseIf ShowFileModules(intModuleIndex).ModuleType <> ConnectedModules(intModuleIndex).ModuleType _
     And ShowFileModules(intModuleIndex).ModuleType = "NA" Then
                    Select Case ConnectedModules(intModuleIndex).ModuleType
                        Case "M32"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M32NotInShow
                            strModuleName = "M32"
                        Case "M144"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M144NotInShow
                            strModuleName = "M144"
                        Case "M156"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M156NotInShow
                            strModuleName = "M156"
                    End Select
                ElseIf ShowFileModules(intModuleIndex).ModuleType <> ConnectedModules(intModuleIndex).ModuleType _
     And ConnectedModules(intModuleIndex).ModuleType = "NA" Then
                    Select Case ShowFileModules(intModuleIndex).ModuleType
                        Case "M32"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M32NotConnected
                            strModuleName = "M32"
                        Case "M144"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M144NotConnected
                            strModuleName = "M144"
                        Case "M156"
                            ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M156NotConnected
                            strModuleName = "M156"
                    End Select
                End If
            Else
                ' In connected-only mode the plan is ignored, and an "NA" or unlisted connected
                ' type leaves the panel hidden.
                Select Case ConnectedModules(intModuleIndex).ModuleType
                    Case "M32"
                        ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M32
                        strModuleName = "M32"
                    Case "M144"
                        ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M144
                        strModuleName = "M144"
                    Case "M156"
                        ModulePanelArray(intModuleIndex).BackgroundImage = My.Resources.M156
                        strModuleName = "M156"
                End Select
            End If
            ' Every branch that assigns an image also sets strModuleName, so the label text
            ' describes the image just drawn.
            If IsNothing(ModulePanelArray(intModuleIndex).BackgroundImage) = False Then
                ' For example, module 7 with an M144 reads "Mod 7: M144".
                ModuleLabelArray(intModuleIndex).Text = "Mod " & CStr(intModuleIndex) & ": " & strModuleName
                ModulePanelArray(intModuleIndex).Visible = True
            End If
        Next

        ModuleFlowLayoutPanel.ResumeLayout()

    End Sub

    Public Sub ModuleClickHandler(sender As Object, e As System.EventArgs)
        ' The tag is the index string set in InitializeModuleControls. The sender is passed along
        ' so that the continuity routine can be called as if its button had been clicked.
        Call ProcessClickedModule(CType(sender, Panel).Tag, sender, e)
    End Sub

    Public Sub ModuleLabelClickHandler(sender As Object, e As System.EventArgs)
        Call ProcessClickedModule(CType(sender, Label).Tag, sender, e)
    End Sub

    Public Sub ProcessClickedModule(TagString As String, sender As Object, e As System.EventArgs)
        Dim Answer As MsgBoxResult

        'unselect any previsouly selected module
        If SelectedModule <> 128 Then
            ModulePanelArray(SelectedModule).BorderStyle = BorderStyle.None
        Else
            'if no previous selection then show this panel
            ModuleDetailPanel.Visible = True
            ' Update paints the newly visible detail panel at once, before its pins are resized.
            ModuleDetailPanel.Update()

            ModuleDetailResize()
        End If

        ' Tags are the strings "0" to "128", so the conversion always yields an index inside both
        ' arrays.
        SelectedModule = Convert.ToInt32(TagString)

        'highlight the current selected module panel
        ModulePanelArray(SelectedModule).BorderStyle = BorderStyle.Fixed3D

        'check to see if continuity has been done yet for this module
        If ConnectedModules(SelectedModule).ContPerformed = False Then
            ' Answering No leaves the module highlighted, but its pin detail is not drawn.
            Answer = MsgBox("Continuity has not yet been performed for the selected Module." & vbCrLf & vbCrLf _
            & "Perform Continuity Test on this module?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)

            If Answer = vbYes Then
                'this is needed to simulate the "click" of the button in code by passing it the current sender
                'of the this routine then calling the cont routine directly.
                ButtonIndModCont_Click(sender, e)
            End If
        Else
            ' Pin detail is drawn only for modules whose continuity result already exists.
            Call DrawModuleDetails(SelectedModule)
        End If
    End Sub

    Public Sub PinsClickHandler(sender As Object, e As System.EventArgs)
        ' The tag holds the slat heading, the row and the column that DisplayPinCueInfo splits
        ' apart.
        Call DisplayPinCueInfo(CType(sender, Panel).Tag)
    End Sub

    Public Sub PinsLabelClickHandler(sender As Object, e As System.EventArgs)
        Call DisplayPinCueInfo(CType(sender, Label).Tag)
    End Sub

    Public Sub DisplayPinCueInfo(TagString As String)
        Dim strInfo As String
        ' strValues(0) is the slat heading, strValues(1) the row used as the pin, and strValues(2)
        ' the column index.
        Dim strValues() As String = TagString.Split(New Char() {","c})
        Dim intPinNum As Integer
        Dim FireHours As Integer
        Dim FireMinutes As Integer
        Dim FireSeconds As Integer
        Dim FireFrames As Integer

        ' Cue info exists only when a show file is being compared. Otherwise a pin click does
        ' nothing.
        If SelectedContResultType = WithScriptCompare Then
            strInfo = ""
            ' M32 numbering treats column 5 as the first and counts 8 pins per column. Example:
            ' column 6, row 3 gives (6 - 5) * 8 + 3 = 11, and column 5, row 1 gives 1. The result
            ' is used only for M32 matching and its not-found message.
            intPinNum = ((Convert.ToInt32(strValues(2)) - 5) * 8) + Convert.ToInt32(strValues(1))

            ' Every event of every series is scanned, and each match is appended, so a pin with
            ' several cues lists all of them.
            For Each fireseries In ThisShowFile.FireSeries
                For Each fireevent In fireseries.FireEvents
                    If SelectedModule = fireevent.ModuleNumber Then
                        ' The planned module type from the show file decides how pins are matched,
                        ' not the connected type.
                        Select Case ShowFileModules(SelectedModule).ModuleType
                            Case "M156", "M144"
                                ' The slat is compared with the heading ignoring case, and the pin
                                ' is compared with the row text.
                                If String.Compare(fireevent.Slat, strValues(0), True) = 0 _
                                   And fireevent.Pin = strValues(1) Then

                                    ' FireFrame counts 30 frames per second: 108000 per hour and
                                    ' 1800 per minute. Example: 113437 gives 1 hour, leaving 5437;
                                    ' 3 minutes, leaving 37; 1 second and 7 frames, shown as
                                    ' "1:3:1:7". The parts are not zero-padded.
                                    FireHours = fireevent.FireFrame \ (30 * 60 * 60)
                                    FireMinutes = (fireevent.FireFrame Mod (30 * 60 * 60)) \ (30 * 60)
                                    FireSeconds = ((fireevent.FireFrame Mod (30 * 60 * 60)) Mod (30 * 60)) \ 30
                                    FireFrames = ((fireevent.FireFrame Mod (30 * 60 * 60)) Mod (30 * 60)) Mod 30

                                    strInfo = strInfo _
                                              & "The loaded .SHO file contains the following for" & vbCrLf _
                                              & "  Module: " & fireevent.ModuleNumber & _
                                              ", Slat: " & fireevent.Slat _
                                              & ", Pin: " & fireevent.Pin _
                                              & Environment.NewLine _
                                              & "     Group: " & fireevent.GroupNumber & vbNewLine _
                                              & "     Caliber: " & fireevent.Caliber & vbNewLine _
                                              & "     Fire Time: " & FireHours & ":" & FireMinutes & ":" & FireSeconds & ":" & FireFrames & "," & Environment.NewLine _
                                              & "     Effect: " & fireevent.Effect _
                                              & vbNewLine _
                                              & vbNewLine
                                End If
                            Case "M32"
                                ' M32 events are matched on pin number alone against intPinNum,
                                ' with the slat ignored.
                                If Convert.ToInt32(fireevent.Pin) = intPinNum Then
                                    FireHours = fireevent.FireFrame \ (30 * 60 * 60)
                                    FireMinutes = (fireevent.FireFrame Mod (30 * 60 * 60)) \ (30 * 60)
                                    FireSeconds = ((fireevent.FireFrame Mod (30 * 60 * 60)) Mod (30 * 60)) \ 30
                                    FireFrames = ((fireevent.FireFrame Mod (30 * 60 * 60)) Mod (30 * 60)) Mod 30

                                    strInfo = strInfo _
                                              & "The loaded .SHO file contains the following for" & vbCrLf _
                                              & "  Module: " & fireevent.ModuleNumber & _
                                              ", Pin: " & fireevent.Pin _
                                              & Environment.NewLine _
                                              & "     Group: " & fireevent.GroupNumber & vbNewLine _
                                              & "     Caliber: " & fireevent.Caliber & vbNewLine _
                                              & "     Fire Time: " & FireHours & ":" & FireMinutes & ":" & FireSeconds & ":" & FireFrames & "," & Environment.NewLine _
                                              & "     Effect: " & fireevent.Effect _
                                              & vbNewLine _
                                              & vbNewLine
                                End If
                        End Select
                    End If
                Next
            Next

            ' When nothing matched, the message names the pin the way the planned type addresses
            ' it. A planned type other than the three known ones gets the fallback text.
            If strInfo = "" Then
                If ShowFileModules(SelectedModule).ModuleType = "M156" Or ShowFileModules(SelectedModule).ModuleType = "M144" Then
                    strInfo = "The loaded .SHO file does not contain a cue for" & vbCrLf _
                             & "  Module: " & SelectedModule & _
                              ", Slat: " & strValues(0) & _
                              ", Pin: " & strValues(1)
                ElseIf ShowFileModules(SelectedModule).ModuleType = "M32" Then
                    strInfo = "The loaded .SHO file does not contain a cue for" & vbCrLf _
                    & "  Module: " & SelectedModule & _
                              ", Pin: " & intPinNum
                Else
                    strInfo = "Unexpected Error: Flash powder has corrupted my circuits."
                End If
            End If

            ' All matches, or the single not-found text, are shown in one message box.
            MsgBox(strInfo, MsgBoxStyle.Information, "Selected Cue Information")
        End If
    End Sub

End Class
