Option Explicit On 

Imports System.IO
Imports System.IO.Ports


Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

#Region "Code to Draw the Module Detail Panel"
    ''' <summary>
    ''' Redraws the pin grid for one entry of ConnectedModules. With a show file result selected,
    ''' each pin shows both whether it is in the show file and whether it is connected. Otherwise
    ''' each pin shows only whether it is connected.
    ''' </summary>
    Private Sub DrawModuleDetails(ByVal ModuleNumber As Integer)
        'Code to draw the Module Detail Panel based solely on the selected module.
        'ModuleNumber is the selected entry in the ConnectedModules array that
        'was clicked on in the ConnectedModules panel.
        ModuleDetailPanel.Visible = False
        ' The panel stays hidden and its layout suspended while up to 13 x 13 cells are changed,
        ' so it is drawn once at the end rather than cell by cell.
        ModuleDetailPanel.SuspendLayout()
        ' Declared As Object so Pins can be read as a two-index array for M156 and M144 and as a
        ' one-index array for M32. These member calls are resolved at run time.
        Dim SelectedModule As Object = ConnectedModules(ModuleNumber)
        Dim ShowFileModule As Object

        ' The comparison with the show file applies only to WithScriptCompare. Any other result
        ' type takes the connection-only branch below.
        If SelectedContResultType = WithScriptCompare Then
            'First make sure we've got the module type correct, otherwise exit sub.
            ' The panel stays hidden, but its layout is resumed so that later draws lay it out.
            If ShowFileModules(ModuleNumber).ModuleType <> ConnectedModules(ModuleNumber).ModuleType Then
                ModuleDetailPanel.ResumeLayout()
                Exit Sub
            End If

            Select Case ShowFileModules(ModuleNumber).ModuleType
                Case Is = "NA"
                    ' A show file entry of type NA has no pins to compare, so nothing is drawn.
                    ModuleDetailPanel.ResumeLayout()
                    Exit Sub
            End Select
            ShowFileModule = ShowFileModules(ModuleNumber)

            'Use a select case statement to depict different types of modules with different
            'numbers of pin slats. 
            Select Case ShowFileModule.ModuleType
                Case Is = "M156", "M144"
                    ' Rows 0 to 12 give 13 slats of 12 pins each. M156 uses all of them (13 x 12 =
                    ' 156). M144 hides row 12 (12 x 12 = 144).
                    For ModuleSlat = 0 To 12
                        'If we are re-drawing a module designated as 'M144' then do not make 
                        'slat 12 visible.
                        If ModuleSlat = 12 And ShowFileModule.ModuleType = "M144" Then
                            ' Column 0 holds the slat heading and columns 1 to 12 hold the pins.
                            PinsPanelArray(ModuleSlat, 0).Visible = False
                        Else
                            'Make label value visible.
                            PinsLabelArray(ModuleSlat, 0).Text = SlatHeadingValues(ModuleSlat)
                            PinsPanelArray(ModuleSlat, 0).Visible = True
                        End If
                        For SlatPin = 1 To 12
                            'When the detail panel is re-drawn, we must remove any pin connect or attach
                            'status icons that may be present.
                            PinsPanelArray(ModuleSlat, SlatPin).BackgroundImage = Nothing

                            If ModuleSlat = 12 And ShowFileModule.ModuleType = "M144" Then
                                PinsPanelArray(ModuleSlat, SlatPin).Visible = False
                            Else
                                'Make all the pins on the current slat visible
                                PinsLabelArray(ModuleSlat, SlatPin).Text = CStr(SlatPin)
                                PinsPanelArray(ModuleSlat, SlatPin).Visible = True
                            End If
                        Next
                    Next
                    Dim SlatsToCompare As Integer

                    ' Twelve boards are compared when either side is M144. Thirteen are compared
                    ' only when both are M156.
                    If SelectedModule.ModuleType = "M144" Or ShowFileModule.ModuleType = "M144" Then
                        SlatsToCompare = 12
                    ElseIf SelectedModule.ModuleType = "M156" And ShowFileModule.ModuleType = "M156" Then
                        SlatsToCompare = 13
                    End If
                    ' Pins are indexed from board 1, while panel rows start at 0. That is why each
                    ' cell below is written at BoardCounter - 1.
                    For BoardCounter = 1 To SlatsToCompare
                        ' The pin count comes from the show file module's second dimension. That
                        ' dimension must not exceed 12, the last panel column.
                        For PinCounter = 1 To ShowFileModule.Pins.GetUpperBound(1)
                            'Determine whether pins are attached as required, attached but not required,
                            'removed as required, or removed, but not required.
                            If SelectedModule.ModuleType <> "NA" Then
                                'If a module is actually connected...
                                If ShowFileModule.Pins(BoardCounter, PinCounter).InShowFile = True And SelectedModule.Pins(BoardCounter, PinCounter).Connected = True Then
                                    ' Each pin takes one of four images, one for every combination
                                    ' of InShowFile and Connected. All four are tested explicitly,
                                    ' so a pin matching none of them keeps the cleared background.
                                    PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedScrCnt
                                ElseIf ShowFileModule.Pins(BoardCounter, PinCounter).InShowFile = True And SelectedModule.Pins(BoardCounter, PinCounter).Connected = False Then
                                    'If the pin is missing but was defined in the Show File.
                                    PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedScrNCnt
                                ElseIf ShowFileModule.Pins(BoardCounter, PinCounter).InShowFile = False And SelectedModule.Pins(BoardCounter, PinCounter).Connected = True Then
                                    'If the pin is attached but was not defined in the Show File.
                                    PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedNScrCnt
                                ElseIf ShowFileModule.Pins(BoardCounter, PinCounter).InShowFile = False And SelectedModule.Pins(BoardCounter, PinCounter).Connected = False Then
                                    'If the pin is missing but also was not defined in the Show File.
                                    PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedNScrNCnt
                                End If
                            Else
                                'If the show file loaded but no module is loaded on the tray, depict each pin
                                'by whether it is in the show file.
                                If ShowFileModule.Pins(BoardCounter, PinCounter).InShowFile = True Then
                                    ' With no module on the tray, pins are drawn with the
                                    ' not-connected images. Only InShowFile decides which one.
                                    PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedScrNCnt
                                Else
                                    PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedNScrNCnt
                                End If
                            End If
                        Next
                    Next
                Case Is = "M32"
                    ' Declared outside the loops so numbering runs on across slats. Pins 1 to 32
                    ' fill rows 5 to 8, columns 1 to 8, row by row (4 x 8 = 32). For example, row
                    ' 6, column 1 is pin 9.
                    Dim PinCounter As Integer = 1

                    For Slat As Integer = 0 To 12

                        ' M32 has no slat headings, so every heading cell is hidden.
                        PinsPanelArray(Slat, 0).Visible = False
                        For SlatPin = 1 To 12

                            'When the detail panel is re-drawn, we must remove any pin connect or attach
                            'status icons that may be present.
                            PinsPanelArray(Slat, SlatPin).BackgroundImage = Nothing
                            'M32 modules are drawn on SlatNumbers 5-8.
                            'The common intersection area contains pins 1-8 from
                            'these slats. Below is logic that dislays the pin socket
                            'background image only within the common area insersection.
                            If Slat >= 5 And Slat <= 8 Then
                                ' Only columns 1 to 8 of rows 5 to 8 map to real pins. All other
                                ' cells are hidden.
                                If SlatPin >= 1 And SlatPin <= 8 Then
                                    'Make all the pins on the current slat visible
                                    PinsLabelArray(Slat, SlatPin).Text = CStr(PinCounter)
                                    PinsPanelArray(Slat, SlatPin).Visible = True
                                    ' M32 pins use one index, PinCounter, for both the show file
                                    ' module and the connected module.
                                    If SelectedModule.ModuleType <> "NA" Then
                                        'To display the module as it is attached, use this code
                                        'to display only occupied slats and pins
                                        If ShowFileModule.Pins(PinCounter).InShowFile = True And SelectedModule.Pins(PinCounter).Connected = True Then
                                            PinsPanelArray(Slat, SlatPin).BackgroundImage = SizedScrCnt
                                        ElseIf ShowFileModule.Pins(PinCounter).InShowFile = True And SelectedModule.Pins(PinCounter).Connected = False Then
                                            PinsPanelArray(Slat, SlatPin).BackgroundImage = SizedScrNCnt
                                        ElseIf ShowFileModule.Pins(PinCounter).InShowFile = False And SelectedModule.Pins(PinCounter).Connected = True Then
                                            PinsPanelArray(Slat, SlatPin).BackgroundImage = SizedNScrCnt
                                        ElseIf ShowFileModule.Pins(PinCounter).InShowFile = False And SelectedModule.Pins(PinCounter).Connected = False Then
                                            PinsPanelArray(Slat, SlatPin).BackgroundImage = SizedNScrNCnt
                                        End If
                                    Else
                                        'To display the module as it is defined in the ShowFileModules variable,
                                        'use the code below.
                                        If ShowFileModule.Pins(PinCounter).InShowFile = True Then
                                            PinsPanelArray(Slat, SlatPin).BackgroundImage = SizedScrNCnt
                                        Else
                                            PinsPanelArray(Slat, SlatPin).BackgroundImage = SizedNScrNCnt
                                        End If
                                    End If
                                    ' Advanced only for drawn cells. Hidden cells take no pin
                                    ' number, so numbering stays contiguous.
                                    PinCounter += 1
                                Else
                                    'Remove the non-existent pins from the module
                                    PinsPanelArray(Slat, SlatPin).Visible = False
                                End If
                            Else
                                'Remove the non-existent slats from the module
                                PinsPanelArray(Slat, SlatPin).Visible = False
                            End If

                        Next
                    Next
            End Select
        Else
            ' Without a show file comparison, only each pin's Connected state is shown, using the
            ' yes and no images.
            Select Case SelectedModule.ModuleType
                Case Is = "M156", "M144"
                    For SlatCounter = 0 To 12
                        If SlatCounter = 12 And SelectedModule.ModuleType = "M144" Then
                            PinsPanelArray(SlatCounter, 0).Visible = False
                        Else
                            'Make label value visible.
                            PinsLabelArray(SlatCounter, 0).Text = SlatHeadingValues(SlatCounter)
                            PinsPanelArray(SlatCounter, 0).Visible = True
                        End If
                        For SlatPin = 1 To 12
                            'When the detail panel is re-drawn, we must remove any pin connect or attach
                            'status icons that may be present.
                            PinsPanelArray(SlatCounter, SlatPin).BackgroundImage = Nothing

                            If SlatCounter = 12 And SelectedModule.ModuleType = "M144" Then
                                PinsPanelArray(SlatCounter, SlatPin).Visible = False
                            Else
                                'Make all the pins on the current slat visible
                                PinsLabelArray(SlatCounter, SlatPin).Text = CStr(SlatPin)
                                PinsPanelArray(SlatCounter, SlatPin).Visible = True
                            End If
                        Next
                    Next
                    ' Rows and pins follow the connected module's own array bounds. Panel rows
                    ' used here run 0 to 12 and pin columns 1 to 12, so the bounds must be at most
                    ' 13 and 12.
                    For BoardCounter = 1 To SelectedModule.Pins.GetUpperBound(0)
                        For PinCounter = 1 To SelectedModule.Pins.GetUpperBound(1)
                            If SelectedModule.Pins(BoardCounter, PinCounter).Connected = True Then
                                ' Board 1 is drawn on panel row 0.
                                PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedContYes
                            Else
                                PinsPanelArray(BoardCounter - 1, PinCounter).BackgroundImage = SizedContNo
                            End If
                        Next
                    Next
                Case Is = "M32"
                    ' Same numbering as the M32 file branch: rows 5 to 8, columns 1 to 8, pins 1
                    ' to 32 row by row.
                    Dim PinCounter As Integer = 1
                    For SlatCounter = 0 To 12
                        PinsPanelArray(SlatCounter, 0).Visible = False
                        For SlatPin = 1 To 12
                            'When the detail panel is re-drawn, we must remove any pin connect or attach
                            'status icons that may be present.
                            PinsPanelArray(SlatCounter, SlatPin).BackgroundImage = Nothing
                            'M32 modules are drawn on SlatNumbers 5-8.
                            'The common intersection area contains pins 1-8 from
                            'these slats. Below is logic that dislays the pin socket
                            'background image only within the common area insersection.
                            If SlatCounter >= 5 And SlatCounter <= 8 Then
                                If SlatPin >= 1 And SlatPin <= 8 Then
                                    'Make all the pins on the current slat visible
                                    PinsLabelArray(SlatCounter, SlatPin).Text = CStr(PinCounter)
                                    PinsPanelArray(SlatCounter, SlatPin).Visible = True
                                    If SelectedModule.Pins(PinCounter).Connected = True Then
                                        PinsPanelArray(SlatCounter, SlatPin).BackgroundImage = SizedContYes
                                    Else
                                        PinsPanelArray(SlatCounter, SlatPin).BackgroundImage = SizedContNo
                                    End If
                                    ' Incremented only for cells mapped to real pins.
                                    PinCounter += 1
                                Else
                                    'Remove the non-existent pins from the module
                                    PinsPanelArray(SlatCounter, SlatPin).Visible = False
                                End If
                            Else
                                'Remove the non-existent slats from the module
                                PinsPanelArray(SlatCounter, SlatPin).Visible = False
                            End If

                        Next
                    Next
            End Select

        End If
        ' Layout resumes only after every cell has been updated. The panel is shown last, so it
        ' never appears half drawn.
        ModuleDetailPanel.ResumeLayout()

        ModuleDetailPanel.Visible = True
    End Sub
#End Region


End Class
