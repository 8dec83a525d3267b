' Builds the filter boxes and cue list of the tool for disabling cues, and turns checks in that
' list into pin enable and disable calls on the loaded show. Control runs in a chain: the pin box
' is built from the module, caliber, area and slat filters, and selecting a pin rebuilds the
' effect box. Selecting an effect, or pausing while typing effect text, rebuilds the cue list.
' Checking or unchecking a row then calls DisablePin or EnablePin on that cue's module. All of it
' reads ShowFileModules, indexed 1 to 128 by module number, and SlatHeadingValues, indexed from 0
' by slat number minus one. The effect box's "all" entry is " <ALL>" with a leading space, and the
' three places that set or test it must agree on that spelling.
Imports System.Runtime.InteropServices
Imports System.IO

Imports System.Threading
Imports System.Xml.Serialization

Imports System.Windows.Forms


Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

#Region "Filter events"

    ''' <summary>
    ''' Fills the pin filter with each pin number that has a cue in the selected module and matches
    ''' the caliber and area filters, plus the slat filter for slatted modules. Pins are stored as
    ''' Integer items, and the Contains check keeps one entry per number, so pin 3 used on two slats
    ''' appears once.
    ''' </summary>
    Private Sub PopulateFilterPinBox()

        Dim SelectModule As Integer
        Dim SelectPin, SelectSlat As Integer
        Dim ModuleType As String

        ' With no valid show loaded nothing is rebuilt, and the box keeps whatever it listed
        ' before.
        If ThisShowFile.checkIfValid Then

            'Initialise
            ComboBoxFilterPin.Items.Clear()
            ComboBoxFilterPin.Items.Add("<ALL>")

            'show all if generic module selected
            If ComboBoxFilterModule.SelectedIndex <> 0 Then

                ' Index 0 of the module box is the "all" choice, so any other selected item is a
                ' module number that indexes ShowFileModules directly.
                SelectModule = CInt(ComboBoxFilterModule.SelectedItem)

                ' A module of type "NA" adds no pins, which leaves "<ALL>" as the only choice.
                If Not ShowFileModules(SelectModule).ModuleType = "NA" Then
                    ModuleType = ShowFileModules(SelectModule).ModuleType
                    'find what has been set

                    Select Case ModuleType
                        Case "M32"
                            For SelectPin = 1 To 32
                                ' An M32 keeps all 32 pins on slat 1. These tests are joined with
                                ' And rather than AndAlso, so every lookup runs even after an
                                ' earlier test fails.
                                If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, 1) = True) And _
                                (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, 1) = ComboBoxFilterCaliber.SelectedItem _
                                Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                (ShowFileModules(SelectModule).GetPinArea(SelectPin, 1) = ComboBoxFilterArea.SelectedItem _
                                Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                    'If not an empty fire cue
                                    'check if the pin location is already in the string:
                                    If Not ComboBoxFilterPin.Items.Contains(SelectPin) Then
                                        ComboBoxFilterPin.Items.Add(SelectPin)
                                    End If

                                End If
                            Next

                        Case "M144"
                            ' An M144 has 12 slats of 12 pins. The slat heading for slat 1 is
                            ' SlatHeadingValues(0), which is why the index is SelectSlat - 1.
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
                                        If Not ComboBoxFilterPin.Items.Contains(SelectPin) Then
                                            ComboBoxFilterPin.Items.Add(SelectPin)
                                        End If
                                    End If
                                Next
                            Next SelectSlat

                        Case "M156"
                            ' An M156 follows the same pattern as the M144 but has 13 slats.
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
                                        If Not ComboBoxFilterPin.Items.Contains(SelectPin) Then
                                            ComboBoxFilterPin.Items.Add(SelectPin)
                                        End If
                                    End If
                                Next
                            Next SelectSlat
                    End Select

                End If

            End If
            ' After Clear the box has no selection, so moving to index 0 changes the index and
            ' raises ComboBoxFilterPin_SelectedIndexChanged, which rebuilds the effect box in
            ' turn.
            ComboBoxFilterPin.SelectedIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' Keeps the effect list in step with the chosen pin; the effect box itself does not filter on
    ''' pin.
    ''' </summary>
    Private Sub ComboBoxFilterPin_SelectedIndexChanged() Handles ComboBoxFilterPin.SelectedIndexChanged
        PopulateFilterEffectBox()
    End Sub

    ''' <summary>
    ''' Fills the effect filter with the distinct effect names of cues that pass the caliber and
    ''' area filters, taken from the selected module or from every module. Equal names from
    ''' different pins or modules give one entry, because of the Contains check.
    ''' </summary>
    Private Sub PopulateFilterEffectBox()

        Dim SelectPin As Integer
        Dim SelectSlat As Integer
        Dim SelectModule As Integer
        Dim CurrentPinEffect As String = ""
        Dim i As Integer
        Dim ModuleType As String

        ' As with the pin box, an invalid show leaves the box untouched.
        If ThisShowFile.checkIfValid Then

            'Initialise
            ComboBoxFilterEffect.Items.Clear()
            ComboBoxFilterEffect.Items.Add(" <ALL>")

            'show all if generic module selected
            If ComboBoxFilterModule.SelectedIndex <> 0 Then

                SelectModule = CInt(ComboBoxFilterModule.SelectedItem)

                If Not ShowFileModules(SelectModule).ModuleType = "NA" Then
                    ModuleType = ShowFileModules(SelectModule).ModuleType
                    'find what has been set

                    Select Case ModuleType
                        Case "M32"
                            For SelectPin = 1 To 32
                                If (ShowFileModules(SelectModule).CheckPinShowFile(SelectPin, 1) = True) And _
                                (ShowFileModules(SelectModule).GetPinCaliber(SelectPin, 1) = ComboBoxFilterCaliber.SelectedItem _
                                Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                                (ShowFileModules(SelectModule).GetPinArea(SelectPin, 1) = ComboBoxFilterArea.SelectedItem _
                                Or ComboBoxFilterArea.SelectedItem = "<ALL>") Then
                                    'If not an empty fire cue
                                    'check if the pin location is already in the string:
                                    CurrentPinEffect = ShowFileModules(SelectModule).GetPinEffect(CByte(SelectPin), 1)
                                    ' The Contains check is what keeps each effect name to one
                                    ' entry.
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
                                            ComboBoxFilterEffect.Items.Add(CurrentPinEffect)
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
                                        If Not ComboBoxFilterEffect.Items.Contains(CurrentPinEffect) Then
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
                    ' With no module selected, every module number from 1 to 128 is scanned, and
                    ' "NA" modules are skipped.
                    If Not ShowFileModules(i).ModuleType = "NA" Then
                        ModuleType = ShowFileModules(i).ModuleType
                        'find what has been set

                        Select Case ModuleType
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

                            ' Unlike the single-module branch, this branch does not test the slat
                            ' filter for M144 modules, so effects from every slat are offered.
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
                                                ComboBoxFilterEffect.Items.Add(CurrentPinEffect)
                                                CurrentPinEffect = ""
                                            End If
                                        End If
                                    Next
                                Next SelectSlat

                            ' The M156 case here also omits the slat test, matching the M144 case
                            ' above it.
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
                                                ComboBoxFilterEffect.Items.Add(CurrentPinEffect)
                                                CurrentPinEffect = ""
                                            End If
                                        End If
                                    Next
                                Next SelectSlat
                        End Select

                    End If
                Next i
            End If
            ' Selecting by value finds the first entry, index 0. That raises
            ' ComboBoxFilterEffect_SelectedIndexChanged and so rebuilds the cue list.
            ComboBoxFilterEffect.SelectedItem = " <ALL>"

        End If
    End Sub

    ''' <summary>
    ''' A new effect choice rebuilds the cue list at once, unlike typed text, which waits for the
    ''' timer.
    ''' </summary>
    Private Sub ComboBoxFilterEffect_SelectedIndexChanged() Handles ComboBoxFilterEffect.SelectedIndexChanged
        PopulateDisableCuesList()
    End Sub

    ''' <summary>
    ''' Debounces typing. Stopping and restarting the timer on each keystroke restarts its interval,
    ''' so the list rebuilds only once typing pauses. While SysClearedTextBox is True, one change is
    ''' ignored and the flag is reset, so each setting of the flag skips exactly one change.
    ''' </summary>
    Private Sub TextBoxFilterEffect_TextChanged() Handles TextBoxFilterEffect.TextChanged
        If SysClearedTextBox = False Then
            TimerEffectFilter.Enabled = True
            TimerEffectFilter.Stop()
            TimerEffectFilter.Start()
        Else
            SysClearedTextBox = False
        End If
    End Sub

    ''' <summary>
    ''' Runs once typing in the effect text box has paused for one interval.
    ''' </summary>
    Private Sub TimerEffectFilter_Tick() Handles TimerEffectFilter.Tick
        ' Stopping first makes each pause cause one rebuild, not one per interval.
        TimerEffectFilter.Stop()
        PopulateDisableCuesList()
    End Sub

    ''' <summary>
    ''' Lists every cue of the loaded show that matches all the filter boxes and whose effect
    ''' contains the effect text, one row per pin, checked where that pin is disabled. The Tag holds
    ''' "module,slat,pin" for the check handler.
    ''' </summary>
    Private Sub PopulateDisableCuesList()

        Dim SlatCount As Integer
        Dim PinCount As Integer
        Dim SlatText As String
        Dim CueRow As ListViewItem

        ' Without a valid show the list is left as it was.
        If ThisShowFile.checkIfValid Then
            ' BeginUpdate and EndUpdate bracket the rebuild so the list does not redraw on every
            ' added row.
            ListViewDisableCues.BeginUpdate()
            ListViewDisableCues.Items.Clear()

            For i As Integer = 1 To 128
                ' M32 pins are kept on slat 1, 32 of them; M144 has 12 slats and M156 13, of 12
                ' pins each.
                Select Case ShowFileModules(i).ModuleType
                    Case "M32"
                        SlatCount = 1
                        PinCount = 32
                    Case "M144"
                        SlatCount = 12
                        PinCount = 12
                    Case "M156"
                        SlatCount = 13
                        PinCount = 12
                    Case Else
                        ' A module type other than the three known ones sets SlatCount to 0, so
                        ' its slat loop runs zero times. PinCount keeps its old value but is never
                        ' used.
                        SlatCount = 0
                End Select

                For SelectSlat As Integer = 1 To SlatCount
                    ' An M32 has no slat letter, so the slat filter is not applied to it.
                    If ShowFileModules(i).ModuleType = "M32" Then
                        SlatText = ""
                    Else
                        SlatText = SlatHeadingValues(SelectSlat - 1)
                    End If
                    For SelectPin As Integer = 1 To PinCount
                        ' Every filter must pass. The module and pin filters compare Val of the
                        ' selected item, which is 0 for "<ALL>", so the separate "<ALL>" text test
                        ' is what lets every module or pin through. IndexOf returns 0 for empty
                        ' search text, so an empty text box matches every effect. Typed text "pe"
                        ' matches an effect named "Red Peony" because case is ignored.
                        If ShowFileModules(i).CheckPinShowFile(SelectPin, SelectSlat) And _
                        (ShowFileModules(i).GetPinArea(SelectPin, SelectSlat) = ComboBoxFilterArea.SelectedItem _
                        Or ComboBoxFilterArea.SelectedItem = "<ALL>") And _
                        (ShowFileModules(i).GetPinCaliber(SelectPin, SelectSlat) = ComboBoxFilterCaliber.SelectedItem _
                        Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And _
                        (i = Val(ComboBoxFilterModule.SelectedItem) _
                        Or CStr(ComboBoxFilterModule.SelectedItem) = "<ALL>") And _
                        (SlatText = ComboBoxFilterSlat.SelectedItem Or SlatText = "" _
                        Or ComboBoxFilterSlat.SelectedItem = "<ALL>") And _
                        (SelectPin = Val(ComboBoxFilterPin.SelectedItem) _
                        Or CStr(ComboBoxFilterPin.SelectedItem) = "<ALL>") And _
                        (ShowFileModules(i).GetPinEffect(SelectPin, SelectSlat) = ComboBoxFilterEffect.SelectedItem _
                        Or ComboBoxFilterEffect.SelectedItem = " <ALL>") And _
                        ShowFileModules(i).GetPinEffect(SelectPin, SelectSlat).IndexOf(TextBoxFilterEffect.Text, StringComparison.CurrentCultureIgnoreCase) >= 0 Then

                            ' The first column carries only the check box. The sub-items follow in
                            ' the column order area, caliber, module, slat letter, pin and effect.
                            CueRow = New ListViewItem("")
                            CueRow.SubItems.Add(ShowFileModules(i).GetPinArea(SelectPin, SelectSlat))
                            CueRow.SubItems.Add(ShowFileModules(i).GetPinCaliber(SelectPin, SelectSlat))
                            CueRow.SubItems.Add(CStr(i))
                            CueRow.SubItems.Add(SlatText)
                            CueRow.SubItems.Add(CStr(SelectPin))
                            CueRow.SubItems.Add(ShowFileModules(i).GetPinEffect(SelectPin, SelectSlat))
                            ' The Tag fields are ordered module, slat, pin, and
                            ' ListViewDisableCues_ItemChecked reads them by that position.
                            CueRow.Tag = i & "," & SelectSlat & "," & SelectPin
                            ' A checked row means a disabled pin, so a pin that is already
                            ' disabled shows as checked.
                            CueRow.Checked = Not ShowFileModules(i).CheckPinEnabled(SelectPin, SelectSlat)
                            ListViewDisableCues.Items.Add(CueRow)
                        End If
                    Next
                Next
            Next i

            ListViewDisableCues.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' A checked row disables its cue's pin and an unchecked row enables it again.
    ''' </summary>
    Private Sub ListViewDisableCues_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListViewDisableCues.ItemChecked
        ' For the Tag "5,3,7", CueData(0) is module 5, CueData(1) is slat 3 and CueData(2) is pin
        ' 7.
        Dim CueData() As String = e.Item.Tag.ToString.Split(",")
        If e.Item.Checked Then
            ' DisablePin and EnablePin take the pin first and the slat second, the reverse of the
            ' Tag order, hence indices 2 then 1.
            ShowFileModules(CInt(CueData(0))).DisablePin(CByte(CueData(2)), CByte(CueData(1)))
        Else
            ShowFileModules(CInt(CueData(0))).EnablePin(CByte(CueData(2)), CByte(CueData(1)))
        End If
    End Sub

    ''' <summary>
    ''' Unchecking each row raises ItemChecked for each row whose state changes, so the enabling
    ''' happens through ListViewDisableCues_ItemChecked. Only cues now listed under the current
    ''' filters are affected.
    ''' </summary>
    Private Sub ButtonEnableAll_Click(sender As Object, e As EventArgs) Handles ButtonEnableAll.Click
        For Each CueRow As ListViewItem In ListViewDisableCues.Items
            CueRow.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Disables the listed cues the same way, by checking each row and letting ItemChecked call
    ''' DisablePin.
    ''' </summary>
    Private Sub ButtonDisableAll_Click(sender As Object, e As EventArgs) Handles ButtonDisableAll.Click
        For Each CueRow As ListViewItem In ListViewDisableCues.Items
            CueRow.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Fits the cue panel to the Tools tab, between the tool panels above it and the About label
    ''' below it, and the cue list to the panel below the filter boxes. Mono misplaces the anchored
    ''' About label, so it is put back in the bottom right corner of the tab first.
    ''' </summary>
    Private Sub DisablePanelResize()
        ' This keeps a 9 pixel right margin and a 2 pixel bottom margin. A tab 800 wide with a
        ' label 100 wide puts the label at X = 800 - 100 - 9 = 691.
        LabelAbout.Location = New Point(TabPageTools.ClientSize.Width - LabelAbout.Width - 9, TabPageTools.ClientSize.Height - LabelAbout.Height - 2)
        ' The label must be placed first, because the panel's height is measured up to
        ' LabelAbout.Top, leaving a 2 pixel gap above it.
        PanelDisable.Size = New Size(TabPageTools.ClientSize.Width - PanelDisable.Left - 9, LabelAbout.Top - PanelDisable.Top - 2)
        ' The list's Left offset is reused as its right and bottom margin. With Left = 6 and a
        ' panel 500 wide inside, the list becomes 500 - 12 = 488 wide.
        ListViewDisableCues.Size = New Size(PanelDisable.ClientSize.Width - 2 * ListViewDisableCues.Left, _
                                            PanelDisable.ClientSize.Height - ListViewDisableCues.Top - ListViewDisableCues.Left)
    End Sub

#End Region

End Class
