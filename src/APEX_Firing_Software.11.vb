Imports System.Runtime.InteropServices
Imports System.IO

Imports System.Threading
Imports System.Xml.Serialization

Imports System.Windows.Forms

Imports CP210xManaged


Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

#Region "Globally used variables for file handling"
#End Region

#Region "Filter events"

    ''' <summary>
    ''' Rebuilds the pin filter list from the selected module, keeping pins that have a cue matching
    ''' the caliber, area and slat filters.
    ''' </summary>
    Private Sub PopulateFilterPinBox()

        Dim SelectModule As Integer
        Dim SelectPin, SelectSlat As Integer
        Dim ModuleType As String

        ' When the show file is not valid, both lists keep their previous contents.
        If ThisShowFile.checkIfValid Then

            'Initialise
            ComboBoxFilterPin.Items.Clear()
            ComboBoxFilterPin.Items.Add("<ALL>")

            'show all if generic module selected
            If ComboBoxFilterModule.SelectedIndex <> 0 Then

                ' The module box's text is converted to a number and used directly as the index
                ' into ShowFileModules.
                SelectModule = CInt(ComboBoxFilterModule.SelectedItem)

                ' Modules typed "NA" hold no cues, so only "<ALL>" is offered.
                If Not ShowFileModules(SelectModule).ModuleType = "NA" Then
                    ModuleType = ShowFileModules(SelectModule).ModuleType
                    'find what has been set

                    Select Case ModuleType
                        ' M32 has a single slat, so slat 1 is always passed and the slat filter is
                        ' not applied.
                        Case "M32"
                            For SelectPin = 1 To 32
                                ' And does not short-circuit, so the caliber and area lookups run
                                ' for every pin, including pins with no cue.
                                If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, 1) = True) And _
                                (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, 1) = ComboBoxFilterCaliber.SelectedItem _
                                Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                (ShowFileModules(SelectModule).GetPinArea(SelectPin, 1) = ComboBoxFilterArea.SelectedItem _
                                Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                    'If not an empty fire cue
                                    'check if the pin location is already in the string:
                                    If Not ComboBoxFilterPin.Items.Contains(SelectPin) Then
                                        ' Only the pin number is stored. Pin 3 on slat 1 and pin 3
                                        ' on slat 5 therefore appear as one entry.
                                        ComboBoxFilterPin.Items.Add(SelectPin)
                                    End If

                                End If
                            Next

                        Case "M144"
                            ' 12 slats of 12 pins gives the 144 cues of an M144.
                            For SelectSlat = 1 To 12
                                For SelectPin = 1 To 12
                                    ' Because And evaluates every operand, SlatHeadingValues is
                                    ' read for slats 1 to 12 even when no cue is set there.
                                    If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, SelectSlat) = True) And _
                                    (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                                    Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                    (ShowFileModules(SelectModule).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                                    Or ComboBoxFilterArea.SelectedItem = "<ALL>") And _
                                    (SlatHeadingValues(SelectSlat - 1) = ComboBoxFilterSlat.SelectedItem _
                                    Or ComboBoxFilterSlat.SelectedItem = "<ALL>") Then
                                        'If not an empty fire cue
                                        'check if the pin location is already in the string:
                                        If Not ComboBoxFilterPin.Items.Contains(SelectPin) Then
                                            ComboBoxFilterPin.Items.Add(SelectPin)
                                        End If
                                    End If
                                Next
                            Next SelectSlat

                        Case "M156"
                            ' 13 slats of 12 pins gives the 156 cues of an M156.
                            For SelectSlat = 1 To 13
                                For SelectPin = 1 To 12
                                    ' For M156, SlatHeadingValues needs at least 13 entries, since
                                    ' slat 13 reads index 12.
                                    If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, SelectSlat) = True) And _
                                    (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                                    Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                    (ShowFileModules(SelectModule).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                                    Or ComboBoxFilterArea.SelectedItem = "<ALL>") And _
                                    (SlatHeadingValues(SelectSlat - 1) = ComboBoxFilterSlat.SelectedItem _
                                    Or ComboBoxFilterSlat.SelectedItem = "<ALL>") Then
                                        'If not an empty fire cue
                                        'check if the pin location is already in the string:
                                        If Not ComboBoxFilterPin.Items.Contains(SelectPin) Then
                                            ComboBoxFilterPin.Items.Add(SelectPin)
                                        End If
                                    End If
                                Next
                            Next SelectSlat
                    End Select

                End If

            End If
            ' Setting the index after the rebuild raises SelectedIndexChanged, which rebuilds the
            ' effect list, which in turn refreshes the disable cues list. Each filter change
            ' therefore cascades down this chain.
            ComboBoxFilterPin.SelectedIndex = 0
        End If
    End Sub


    Private Sub ComboBoxFilterPin_SelectedIndexChanged() Handles ComboBoxFilterPin.SelectedIndexChanged
        PopulateFilterEffectBox()
    End Sub

    ''' <summary>
    ''' Rebuilds the effect filter list from the same filters, either for the selected module or
    ''' across every module when "all" is chosen.
    ''' </summary>
    Private Sub PopulateFilterEffectBox()

        Dim SelectPin As Integer
        Dim SelectSlat As Integer
        Dim SelectModule As Integer
        Dim CurrentPinEffect As String = ""
        Dim i As Integer
        Dim ModuleType As String
        Dim SlatModuleType As String

        If ThisShowFile.checkIfValid Then

            'Initialise
            ComboBoxFilterEffect.Items.Clear()
            ' The effect list's "all" entry carries a leading space, unlike the "<ALL>" used by
            ' the other filter boxes.
            ComboBoxFilterEffect.Items.Add(" <ALL>")

            'show all if generic module selected
            If ComboBoxFilterModule.SelectedIndex <> 0 Then

                ' The module number comes from the box's text, the same way as in
                ' PopulateFilterPinBox.
                SelectModule = CInt(ComboBoxFilterModule.SelectedItem)

                If Not ShowFileModules(SelectModule).ModuleType = "NA" Then
                    ModuleType = ShowFileModules(SelectModule).ModuleType
                    'find what has been set

                    Select Case ModuleType
                        Case "M32"
                            ' CByte is safe here because pin numbers never exceed 32.
                            For SelectPin = 1 To 32
                                If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, 1) = True) And _
                                (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, 1) = ComboBoxFilterCaliber.SelectedItem _
                                Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                (ShowFileModules(SelectModule).GetPinArea(SelectPin, 1) = ComboBoxFilterArea.SelectedItem _
                                Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                    'If not an empty fire cue
                                    'check if the pin location is already in the string:
                                    CurrentPinEffect = ShowFileModules(SelectModule).GetPinEffect(CByte(SelectPin), 1)
                                    ' String comparison is case-sensitive, so effects differing
                                    ' only in case are listed separately.
                                    If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect) Then
                                        ComboBoxFilterEffect.Items.Add(CurrentPinEffect)
                                        CurrentPinEffect = ""
                                    End If
                                End If
                            Next

                        Case "M144"
                            For SelectSlat = 1 To 12
                                For SelectPin = 1 To 12
                                    If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, SelectSlat) = True) And _
                                    (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                                    Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                    (ShowFileModules(SelectModule).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                                    Or ComboBoxFilterArea.SelectedItem = "<ALL>") And _
                                    (SlatHeadingValues(SelectSlat - 1) = ComboBoxFilterSlat.SelectedItem _
                                    Or ComboBoxFilterSlat.SelectedItem = "<ALL>") Then
                                        'If not an empty fire cue
                                        'check if the pin location is already in the string:
                                        CurrentPinEffect = ShowFileModules(SelectModule).GetPinEffect(CByte(SelectPin), CByte(SelectSlat))
                                        If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect) Then
                                            ComboBoxFilterEffect.Items.Add(CurrentPinEffect.ToString)
                                            CurrentPinEffect = ""
                                        End If
                                    End If
                                Next
                            Next SelectSlat

                        Case "M156"
                            For SelectSlat = 1 To 13
                                For SelectPin = 1 To 12
                                    If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, SelectSlat) = True) And _
                                    (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                                    Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                    (ShowFileModules(SelectModule).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                                    Or ComboBoxFilterArea.SelectedItem = "<ALL>") And _
                                    (SlatHeadingValues(SelectSlat - 1) = ComboBoxFilterSlat.SelectedItem _
                                    Or ComboBoxFilterSlat.SelectedItem = "<ALL>") Then
                                        'If not an empty fire cue
                                        'check if the pin location is already in the string:
                                        CurrentPinEffect = ShowFileModules(SelectModule).GetPinEffect(CByte(SelectPin), CByte(SelectSlat))
                                        ' Items holds Strings, so the ToString here compares the
                                        ' same value as in the other branches.
                                        If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect.ToString) Then
                                            ComboBoxFilterEffect.Items.Add(CurrentPinEffect)
                                            CurrentPinEffect = ""
                                        End If
                                    End If
                                Next
                            Next SelectSlat
                    End Select

                End If

            Else
                'show all modules if no specific module selected
                For i = 1 To 128
                    ' Empty module slots are skipped, so only populated modules contribute
                    ' effects.
                    If Not ShowFileModules(i).ModuleType = "NA" Then
                        SlatModuleType = ShowFileModules(i).ModuleType
                        'find what has been set

                        Select Case SlatModuleType
                            Case "M32"
                                For SelectPin = 1 To 32
                                    If (ShowFileModules(i).CheckPinShowFile(SelectPin, 1) = True) And _
                                    (ShowFileModules(i).GetPinCaliber(SelectPin, 1) = ComboBoxFilterCaliber.SelectedItem _
                                    Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                    (ShowFileModules(i).GetPinArea(SelectPin, 1) = ComboBoxFilterArea.SelectedItem _
                                    Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                        'If not an empty fire cue
                                        'check if the pin location is already in the string:
                                        CurrentPinEffect = ShowFileModules(i).GetPinEffect(CByte(SelectPin), 1)
                                        If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect) Then
                                            ComboBoxFilterEffect.Items.Add(CurrentPinEffect)
                                            CurrentPinEffect = ""
                                        End If
                                    End If
                                Next

                            Case "M144"
                                For SelectSlat = 1 To 12
                                    For SelectPin = 1 To 12
                                        If (ShowFileModules(i).CheckPinShowFile(SelectPin, SelectSlat) = True) And _
                                        (ShowFileModules(i).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                                        Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                        (ShowFileModules(i).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                                        Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                            'If not an empty fire cue
                                            'check if the pin location is already in the string:
                                            CurrentPinEffect = ShowFileModules(i).GetPinEffect(CByte(SelectPin), CByte(SelectSlat))
                                            If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect) Then
                                                ComboBoxFilterEffect.Items.Add(CurrentPinEffect.ToString)
                                                CurrentPinEffect = ""
                                            End If
                                        End If
                                    Next
                                Next SelectSlat

                            Case "M156"
                                For SelectSlat = 1 To 13
                                    For SelectPin = 1 To 12
                                        If (ShowFileModules(i).CheckPinShowFile(SelectPin, SelectSlat) = True) And _
                                        (ShowFileModules(i).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                                        Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                        (ShowFileModules(i).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                                        Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                            'If not an empty fire cue
                                            'check if the pin location is already in the string:
                                            CurrentPinEffect = ShowFileModules(i).GetPinEffect(CByte(SelectPin), CByte(SelectSlat))
                                            If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect) Then
                                                ComboBoxFilterEffect.Items.Add(CurrentPinEffect.ToString)
                                                CurrentPinEffect = ""
                                            End If
                                        End If
                                    Next
                                Next SelectSlat
                        End Select

                    End If
                Next i
            End If
            ComboBoxFilterEffect.SelectedItem = " <ALL>"

        End If
    End Sub

    Private Sub ComboBoxFilterEffect_SelectedIndexChanged() Handles ComboBoxFilterEffect.SelectedIndexChanged
        PopulateDisableCuesList()
    End Sub

    ''' <summary>
    ''' Typing restarts the delay timer rather than filtering on every keystroke.
    ''' </summary>
    Private Sub TextBoxFilterEffect_TextChanged() Handles TextBoxFilterEffect.TextChanged
        If SysClearedTextBox = False Then
            ' Stop then Start restarts the interval, so each keystroke postpones the tick until
            ' typing pauses for one full interval.
            TimerEffectFilter.Enabled = True
            TimerEffectFilter.Stop()
            TimerEffectFilter.Start()
        Else
            ' The flag swallows exactly one TextChanged event, so code that clears the box must
            ' set it just before each clear.
            SysClearedTextBox = False
        End If
    End Sub

#End Region

End Class
