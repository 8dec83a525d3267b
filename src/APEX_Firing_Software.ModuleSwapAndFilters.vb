Imports System.IO
Imports System.Drawing.Printing

Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    'The purpose of this function is to perform the specified module swap
    'ModANum is the ModNumber Value from the show file (not the respective array index)
    'ModBNum is the absolute array index value i.e. Module #4 will be located at index #4 as the array is expanded with each call
    Private Function ExecuteModSwap(ModANum As String, ModBNum As Integer, ModBType As String) As Integer


        ' Return codes: 3 = same number and same type (nothing changes), 2 = same number retyped
        ' in place, 1 = module moved into a blank ("NA") slot, 0 = target slot already occupied.
        ' The String ModANum is converted to a number for this test and for each array index, so
        ' it must hold numeric text ("4" matches 4).
        If ModANum = ModBNum Then
            'The Use has selected the Same Module, so check the type 
            If ShowFileModules(ModANum).ModuleType = ModBType Then
                'The Same Module Type and Number were selected, so return code 3
                Return 3
            Else
                ' Only M144 and M156 are resampled here. Both share a 12 x 12 pin block, so that
                ' block is all that is copied.
                If ModBType = "M144" Then
                    'The Same Module Number was selected, but the Types were different, so Resample values from show file
                    Dim NewFile As New Modules.M144
                    Dim OldFile As Modules.M156         'Used to clone values from selected module
                    ' OldFile is typed M156, so this assignment works only if the module at
                    ' ModANum is an M156 at run time.
                    OldFile = ShowFileModules(ModANum)      'Cast to new cloning variable (bypasses compilation issues)
                    For i As Integer = 1 To 12
                        For j As Integer = 1 To 12
                            ' The M156's 13th slat has no M144 counterpart and is not carried
                            ' over.
                            NewFile.Pins(i, j) = OldFile.Pins(i, j) ' Copy ShowFile data across
                        Next
                    Next

                    ' On this path ModBNum equals ModANum, so the new module replaces the old one
                    ' in the same slot.
                    ShowFileModules(ModBNum) = NewFile      'Update the ShowFileModules Array with new resampled module
                Else
                    If ModBType = "M156" Then
                        Dim NewFile As New Modules.M156
                        ' This is the reverse direction. The module at ModANum must be an M144 at
                        ' run time.
                        Dim OldFile As Modules.M144         'Used to clone values from selected module
                        OldFile = ShowFileModules(ModANum)      'Cast to new cloning variable (bypasses compilation issues)
                        For i As Integer = 1 To 12
                            For j As Integer = 1 To 12
                                ' Only slats 1 to 12 are filled from the old module. Slat 13 of
                                ' the new M156 keeps whatever a new M156 starts with.
                                NewFile.Pins(i, j) = OldFile.Pins(i, j) ' Copy ShowFile data across
                            Next
                        Next
                        ShowFileModules(ModBNum) = NewFile      'Update the ShowFileModules Array with new resampled module
                    End If
                End If

                ' Show file module rows hold the number in (0) and the type in (1). Matching is on
                ' text, so ModANum must be written exactly as the stored number.
                For Each thisFile In ThisShowFile.Modules
                    If thisFile(0) = ModANum Then
                        thisFile(1) = ModBType ' Set New show file values
                    End If
                Next

                ' Fire events are not renumbered on this path because the module number stays the
                ' same. The filter boxes are also not rebuilt.
                DrawModules()                       'Redraw all modules on the form (since one of the modules has changed type)
                Return 2                            'Similar type detected, so update ShowFileModules array (Req. resampling from show file)

            End If
        Else
            'The Blank Module Number was selected (no need to check Type as it MUST be NA by Deduction)
            If ShowFileModules(ModBNum).ModuleType = "NA" Then

                ' The target slot is blank here. If the types agree, the module object moves
                ' unchanged. Otherwise it is resampled into the requested type.
                If ShowFileModules(ModANum).ModuleType = ModBType Then
                    'The Module Numbers were different, but the Module Types were the Same, so transfer data across and update ShowFileModules array
                    ShowFileModules(ModBNum) = ShowFileModules(ModANum)
                    ' The source slot is reset only after its module has been placed at ModBNum.
                    ' Reversing these two lines would lose the module.
                    ShowFileModules(ModANum) = New Modules.ApexModule

                    'Update the ModuleNumber entry for the show file (NOTE that ModuleType does not matter)
                    For Each thisFile In ThisShowFile.Modules
                        If thisFile(0) = ModANum Then
                            ' Only the number changes because the type is unchanged.
                            thisFile(0) = ModBNum.ToString ' Set New show file values
                        End If
                    Next
                Else
                    'The Module Numbers were Different, and so were the types, so create a Place-Holder ModuleType
                    If ModBType = "M144" Then
                        ' A different number and a different type: the M156 at ModANum becomes an
                        ' M144 at ModBNum.
                        Dim NewFile As New Modules.M144
                        Dim OldFile As Modules.M156         'Used to clone values from selected module
                        OldFile = ShowFileModules(ModANum)      'Cast to new cloning variable (bypasses compilation issues)
                        For i As Integer = 1 To 12
                            For j As Integer = 1 To 12
                                NewFile.Pins(i, j) = OldFile.Pins(i, j) ' Copy ShowFile Data across
                            Next
                        Next

                        'Update the ShowFileModules entry, and transfer any data from Modules which were not contained in the show file
                        ShowFileModules(ModBNum) = NewFile
                        'Update the ModuleType in the ShowFileModules array (Note, the base data was transferred on load in FormLoad)
                        ShowFileModules(ModANum) = New Modules.ApexModule

                        'Update the ModuleNumber entry for the show file and ModuleType entry (as the type has been changed to M144)
                        For Each thisFile In ThisShowFile.Modules
                            ' Both the number and the type of the matching row are rewritten. If
                            ' the number were changed first in a separate pass, this lookup by the
                            ' old number would find nothing.
                            If thisFile(0) = ModANum Then ' Locate the show file module to be changed
                                thisFile(0) = ModBNum.ToString ' Set New show file values
                                thisFile(1) = ModBType ' Set New show file values
                            End If
                        Next

                    Else
                        'The Module Numbers were Different, and so were the types, so create a Place-Holder ModuleType
                        If ModBType = "M156" Then
                            ' A different number and a different type: the M144 at ModANum becomes
                            ' an M156 at ModBNum, with slat 13 unfilled.
                            Dim NewFile As New Modules.M156
                            Dim OldFile As Modules.M144         'Used to clone values from selected module
                            OldFile = ShowFileModules(ModANum)      'Cast to new cloning variable (bypasses compilation issues)
                            For i As Integer = 1 To 12
                                For j As Integer = 1 To 12
                                    NewFile.Pins(i, j) = OldFile.Pins(i, j) ' Copy ShowFile Data across
                                Next
                            Next

                            'Update the ShowFileModules entry, and transfer any data from Modules which were not contained in the show file
                            ShowFileModules(ModBNum) = NewFile
                            'Update the ModuleType in the ShowFileModules array (Note, the base data was transferred on load in FormLoad)
                            ShowFileModules(ModANum) = New Modules.ApexModule

                            'Update the ModuleNumber entry for the show file and ModuleType entry (as the type has been changed to M156)
                            For Each thisFile In ThisShowFile.Modules
                                If thisFile(0) = ModANum Then ' Locate the show file module to be changed
                                    thisFile(0) = ModBNum.ToString ' Set New show file values
                                    thisFile(1) = ModBType ' Set New show file values
                                End If
                            Next

                        End If

                    End If

                End If

                'Adjust the show file's fire series to reflect the new Module configuration 
                For Each thisCluster In ThisShowFile.FireSeries
                    ' Every cue that fired from the old module number now points at the new
                    ' number. This keeps the cue list consistent with the moved module.
                    For Each thisEvent In thisCluster.FireEvents
                        If thisEvent.ModuleNumber = ModANum Then
                            thisEvent.ModuleNumber = ModBNum
                        End If
                    Next
                Next

                DrawModules() ' Redraw all modules in the window
                ' Rebuilding the Area box resets it to "<ALL>", which cascades a reset through the
                ' Caliber, Module, Slat and pin filters.
                PopulateFilterAreaBox()                       'Redraw ComboBoxFilters
                Return 1                    'New Enter Module Number Detected, so update ShowFileModules array and file
            Else
                ' The target slot already holds a module, so nothing has been changed and nothing
                ' is redrawn.
                Return 0                    'Invalid Selection, so return code 0. No need to Redraw ComboBoxFilters since Nothing was Updated
            End If
        End If

    End Function

    Private Sub LabelAbout_Click(sender As System.Object, e As System.EventArgs) Handles LabelAbout.Click
        'Open the About Form (Nothing Special)
        SetProgressWindowLocation()
        ' This is the form's default instance, so repeated clicks reuse the same About window
        ' while it exists.
        APEXAboutBox.Show()
    End Sub

    Private Sub ButtonSeqBuilder_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSeqBuilder.Click
        ' Open the New Seq Builder form
        frmSequenceBuilder.Show()

    End Sub

    Public Sub PopulateFilterAreaBox()
        'This Sub re populates the Area filter in the GroupBox Filtering control
        If ThisShowFile.checkIfValid = True Then
            ' The box stays hidden while it is cleared and refilled. It is shown only after index
            ' 0 is set and the cascade below has finished.
            ComboBoxFilterArea.Visible = False
            ComboBoxFilterArea.SuspendLayout()                      'ViewSuppression
            ComboBoxFilterArea.Items.Clear()                        'Clear all Items in the Box
            ComboBoxFilterArea.Items.Add("<ALL>")                   'Add a Blank Cell for DeSelecting Areas
            For Each thisArea In ThisShowFile.Areas
                ComboBoxFilterArea.Items.add(thisArea(1))
            Next
            ' Clearing leaves no selection, so setting index 0 raises SelectedIndexChanged. That
            ' runs the Caliber rebuild and everything after it.
            ComboBoxFilterArea.SelectedIndex = 0                    'Set the Selected Index to 0 (Same as Blank Cell at Top of List)
            ComboBoxFilterArea.ResumeLayout()                       'ViewUNsuppress
            ComboBoxFilterArea.Visible = True
        End If

    End Sub


    Private Sub ComboBoxFilterArea_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFilterArea.SelectedIndexChanged
        ' The Caliber rebuild cascades synchronously through the Module, Slat and pin boxes. The
        ' cue list is therefore refreshed only after all filters have been reset.
        PopulateFilterCaliberBox()
        PopulateDisableCuesList()

    End Sub

    Private Sub PopulateFilterCaliberBox()
        'This Sub re populates the Caliber filter in the GroupBox Filtering control

        If ThisShowFile.checkIfValid() = True Then
            ComboBoxFilterCaliber.Visible = False
            ComboBoxFilterCaliber.SuspendLayout()                       'ViewSuppression
            ComboBoxFilterCaliber.Items.Clear()                         'Clear all Items in the Box
            ComboBoxFilterCaliber.Items.Add("<ALL>")                    'Add a Blank Cell for DeSelecting Calibers

            'If the Area Filter is Blank, perform all Caliber Identification in the Display Area, v. Quicker
            If ComboBoxFilterArea.SelectedIndex = 0 Then
                ' The show-wide caliber list is used as is, with no duplicate check.
                For Each thisCaliber In ThisShowFile.Calibers
                    ComboBoxFilterCaliber.Items.Add(thisCaliber)
                Next

            Else    'A Specific area has been selected, so only populate caliber IDs in those specific areas
                ' Pin grids per type: M32 has 32 pins on row 1, M144 has 12 x 12 = 144, and M156
                ' has 12 x 13 = 156.
                For i As Integer = 1 To 128
                    Dim ModuleType As String
                    If ShowFileModules(i).ModuleType <> "NA" Then
                        ModuleType = ShowFileModules(i).ModuleType

                        Select Case ModuleType
                            Case "M32"
                                For j As Integer = 1 To 32
                                    ' Contains is checked before Add, so each caliber appears once
                                    ' even when many pins share it.
                                    If ShowFileModules(i).GetPinArea(j, 1) = ComboBoxFilterArea.SelectedItem.ToString() Then
                                        'If the Item is NOT currently in the List, then add it
                                        If ComboBoxFilterCaliber.Items.Contains(ShowFileModules(i).GetPinCaliber(j, 1)) = False Then
                                            ComboBoxFilterCaliber.Items.Add(ShowFileModules(i).GetPinCaliber(j, 1))
                                        End If
                                    End If
                                Next

                            Case "M144"
                                For k As Integer = 1 To 12
                                    For j As Integer = 1 To 12
                                        If ShowFileModules(i).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem.ToString() Then
                                            'If the Item is NOT currently in the List, then add it
                                            If ComboBoxFilterCaliber.Items.Contains(ShowFileModules(i).GetPinCaliber(j, k)) = False Then
                                                ComboBoxFilterCaliber.Items.Add(ShowFileModules(i).GetPinCaliber(j, k))
                                            End If
                                        End If
                                    Next
                                Next

                            Case "M156"
                                ' M156 has a 13th slat, so k runs to 13 here but only to 12 for
                                ' M144.
                                For k As Integer = 1 To 13
                                    For j As Integer = 1 To 12
                                        If ShowFileModules(i).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem.ToString() Then
                                            'If the Item is NOT currently in the List, then add it
                                            If ComboBoxFilterCaliber.Items.Contains(ShowFileModules(i).GetPinCaliber(j, k)) = False Then
                                                ComboBoxFilterCaliber.Items.Add(ShowFileModules(i).GetPinCaliber(j, k))
                                            End If
                                        End If
                                    Next
                                Next
                        End Select
                    End If
                Next

            End If

            ComboBoxFilterCaliber.SelectedIndex = 0                     'Set the Selected Index to 0 (Same as Blank Cell at Top of List)
            ComboBoxFilterCaliber.ResumeLayout()                        'ViewUNsuppress
            ComboBoxFilterCaliber.Visible = True

        End If

    End Sub

    Private Sub ComboBoxFilterCaliber_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFilterCaliber.SelectedIndexChanged
        PopulateFilterModuleBox()
    End Sub

    Private Sub PopulateFilterModuleBox()
        'This Sub re populates the Module filter in the GroupBox Filtering control
        If ThisShowFile.checkIfValid() = True Then
            ComboBoxFilterModule.Items.Clear()                      'Clear all Items in the Box
            ComboBoxFilterModule.Items.Add("<ALL>")                 'Add a Blank Cell for DeSelecting Modules

            ' The four branches cover which of Area and Caliber are set to "<ALL>" (index 0). Both
            ' conditions are always evaluated.
            If ComboBoxFilterArea.SelectedIndex = 0 And ComboBoxFilterCaliber.SelectedIndex = 0 Then
                For Each thisModule In ThisShowFile.Modules
                    ' With no filters, the module numbers come straight from the show file rows.
                    ' The other branches add the Integer array index instead.
                    ComboBoxFilterModule.Items.Add(thisModule(0))
                Next

            ElseIf ComboBoxFilterArea.SelectedIndex = 0 And ComboBoxFilterCaliber.SelectedIndex <> 0 Then  'The Area is Null, but the Caliber is Not
                For i As Integer = 1 To 128
                    Dim ModuleType As String

                    If ShowFileModules(i).ModuleType <> "NA" Then
                        ModuleType = ShowFileModules(i).ModuleType

                        Select Case ModuleType
                            Case "M32"
                                For j As Integer = 1 To 32
                                    'Only Search for Caliber (else wouldnt be in this loop)
                                    If ShowFileModules(i).GetPinCaliber(j, 1) = ComboBoxFilterCaliber.SelectedItem.ToString() Then
                                        'If the Item is NOT currently in the List, then add it
                                        'Performing ModIter in Code below as that is the numeric module number
                                        If ComboBoxFilterModule.Items.Contains(i) = False Then
                                            ' The item added is the array index, which equals the
                                            ' module number. Contains(i) therefore compares
                                            ' Integers.
                                            ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                        End If
                                    End If
                                Next

                            Case "M144"
                                For k As Integer = 1 To 12
                                    For j As Integer = 1 To 12
                                        'Only Search for Caliber (else wouldnt be in this loop)
                                        If ShowFileModules(i).GetPinCaliber(j, k) = ComboBoxFilterCaliber.SelectedItem.ToString() Then
                                            'If the Item is NOT currently in the List, then add it
                                            'Performing ModIter in Code below as that is the numeric module number
                                            If ComboBoxFilterModule.Items.Contains(i) = False Then
                                                ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                            End If
                                        End If
                                    Next
                                Next

                            Case "M156"
                                For k As Integer = 1 To 13
                                    For j As Integer = 1 To 12
                                        'Only Search for Caliber (else wouldnt be in this loop)
                                        If ShowFileModules(i).GetPinCaliber(j, k) = ComboBoxFilterCaliber.SelectedItem.ToString() Then
                                            'If the Item is NOT currently in the List, then add it
                                            'Performing ModIter in Code below as that is the numeric module number
                                            If ComboBoxFilterModule.Items.Contains(i) = False Then
                                                ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                            End If
                                        End If
                                    Next
                                Next

                        End Select
                    End If
                Next

            ElseIf ComboBoxFilterArea.SelectedIndex <> 0 And ComboBoxFilterCaliber.SelectedIndex = 0 Then  'The Caliber is Null, but the Area is Not
                For i As Integer = 1 To 128
                    Dim ModuleType As String
                    If ShowFileModules(i).ModuleType <> "NA" Then
                        ModuleType = ShowFileModules(i).ModuleType

                        Select Case ModuleType
                            Case "M32"
                                For j As Integer = 1 To 32
                                    'Only Search for Area (else wouldnt be in this loop)
                                    If ShowFileModules(i).GetPinArea(j, 1) = ComboBoxFilterArea.SelectedItem.ToString() Then
                                        'If the Item is NOT currently in the List, then add it
                                        'Performing ModIter in Code below as that is the numeric module number
                                        If ComboBoxFilterModule.Items.Contains(i) = False Then
                                            ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                        End If
                                    End If
                                Next

                            Case "M144"
                                For k As Integer = 1 To 12
                                    For j As Integer = 1 To 12
                                        'Only Search for Area (else wouldnt be in this loop)
                                        If ShowFileModules(i).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem.ToString() Then
                                            'If the Item is NOT currently in the List, then add it
                                            'Performing ModIter in Code below as that is the numeric module number
                                            If ComboBoxFilterModule.Items.Contains(i) = False Then
                                                ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                            End If
                                        End If
                                    Next
                                Next

                            Case "M156"
                                For k As Integer = 1 To 13
                                    For j As Integer = 1 To 12
                                        'Only Search for Area (else wouldnt be in this loop)
                                        If ShowFileModules(i).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem.ToString() Then
                                            'If the Item is NOT currently in the List, then add it
                                            'Performing ModIter in Code below as that is the numeric module number
                                            If ComboBoxFilterModule.Items.Contains(i) = False Then
                                                ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                            End If
                                        End If
                                    Next
                                Next

                        End Select
                    End If
                Next
                'Since Neither is Null, then Select Both Cases
            Else
                For i As Integer = 1 To 128
                    Dim ModuleType As String
                    If ShowFileModules(i).ModuleType <> "NA" Then
                        ModuleType = ShowFileModules(i).ModuleType

                        Select Case ModuleType
                            Case "M32"
                                For j As Integer = 1 To 32
                                    ' The pin must match the selected area and the selected
                                    ' caliber at the same time.
                                    If (ShowFileModules(i).GetPinArea(j, 1) = ComboBoxFilterArea.SelectedItem.ToString() = True) And (ShowFileModules(i).GetPinCaliber(j, 1) = ComboBoxFilterCaliber.SelectedItem.ToString()) Then
                                        'If the Item is NOT currently in the List, then add it
                                        'Performing ModIter in Code below as that is the numeric module number
                                        If ComboBoxFilterModule.Items.Contains(i) = False Then
                                            ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                        End If
                                    End If
                                Next

                            Case "M144"
                                For k As Integer = 1 To 12
                                    For j As Integer = 1 To 12
                                        If (ShowFileModules(i).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem.ToString() = True) And (ShowFileModules(i).GetPinCaliber(j, k) = ComboBoxFilterCaliber.SelectedItem.ToString()) Then
                                            'If the Item is NOT currently in the List, then add it
                                            'Performing ModIter in Code below as that is the numeric module number
                                            If ComboBoxFilterModule.Items.Contains(i) = False Then
                                                ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                            End If
                                        End If
                                    Next
                                Next

                            Case "M156"
                                For k As Integer = 1 To 13
                                    For j As Integer = 1 To 12
                                        If (ShowFileModules(i).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem.ToString() = True) And (ShowFileModules(i).GetPinCaliber(j, k) = ComboBoxFilterCaliber.SelectedItem.ToString()) Then
                                            'If the Item is NOT currently in the List, then add it
                                            'Performing ModIter in Code below as that is the numeric module number
                                            If ComboBoxFilterModule.Items.Contains(i) = False Then
                                                ComboBoxFilterModule.Items.Add(i) ' So the Code below is Calling 'i', i.e., ModNum
                                            End If
                                        End If
                                    Next
                                Next

                        End Select
                    End If
                Next

            End If

            ' Setting index 0 raises SelectedIndexChanged and rebuilds the Slat box.
            ComboBoxFilterModule.SelectedIndex = 0                  'Set the Selected Index to 0 (Same as Blank Cell at Top of List)

        End If

    End Sub

    Private Sub ComboBoxFilterModule_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFilterModule.SelectedIndexChanged
        PopulateFilterSlatBox()
    End Sub

    Private Sub PopulateFilterSlatBox()
        'This Sub re populates the Slat filter in the GroupBox Filtering control
        If ThisShowFile.checkIfValid() = True Then
            ComboBoxFilterSlat.Items.Clear()                    'Clear all Items in the Box
            ' When the module filter is "<ALL>", this stays the only item.
            ComboBoxFilterSlat.Items.Add("<ALL>")               'Add a Blank Cell for De-Selecting Slates
            'Note: Since Slate is Nested in Module, need to run check for Module against ShowFileModules Type
            'Once verified, simply progress across slat numbers. If Present, add to list.  If NOT Present, don't ;-)
            'So will need to Check what Calibers etc are to be checked if Slat Selected

            'Check that the fist entry was made ie no Blank is Selected for ComboBoxFilterModule
            If ComboBoxFilterModule.SelectedIndex <> 0 Then

                ' CInt accepts both kinds of Module items: the show file's stored numbers and the
                ' Integer indices.
                Dim ModNumb As Integer = CInt(ComboBoxFilterModule.SelectedItem)
                Dim ModuleType As String
                If ShowFileModules(ModNumb).ModuleType <> "NA" Then
                    ModuleType = ShowFileModules(ModNumb).ModuleType

                    Select Case ModuleType

                        Case "M32"
                            ' M32 has no slats. The list is cleared again so that "-NA-" is the
                            ' only item and becomes index 0.
                            ComboBoxFilterSlat.Items.Clear()                    'Clear all Items in the Box
                            ComboBoxFilterSlat.Items.Add("-NA-")                'Add a Blank Cell for M32
                        Case "M144"
                            For k As Integer = 1 To 12      'Loop across Slats, etc
                                For j As Integer = 1 To 12
                                    ' A slat is listed if any of its pins is used in the show file
                                    ' and matches the Caliber and Area filters. Either filter may
                                    ' be "<ALL>". For example, a match at slat k = 3 lists
                                    ' SlatHeadingValues(2).
                                    If (ShowFileModules(ModNumb).CheckPinShowFile(j, k) And (ShowFileModules(ModNumb).GetPinCaliber(j, k) = ComboBoxFilterCaliber.SelectedItem Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And (ShowFileModules(ModNumb).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem Or ComboBoxFilterArea.SelectedItem = "<ALL>")) Then
                                        If ComboBoxFilterSlat.Items.Contains(SlatHeadingValues(k - 1)) = False Then
                                            ComboBoxFilterSlat.Items.Add((SlatHeadingValues(k - 1)))
                                        End If
                                    End If
                                Next
                            Next

                        Case "M156"
                            ' The list can include slat 13, which is read from
                            ' SlatHeadingValues(12).
                            For k As Integer = 1 To 13      'Loop across Slats, etc, including Polarity in 13 (M156)
                                For j As Integer = 1 To 12
                                    If (ShowFileModules(ModNumb).CheckPinShowFile(j, k) And (ShowFileModules(ModNumb).GetPinCaliber(j, k) = ComboBoxFilterCaliber.SelectedItem Or ComboBoxFilterCaliber.SelectedItem = "<ALL>") And (ShowFileModules(ModNumb).GetPinArea(j, k) = ComboBoxFilterArea.SelectedItem Or ComboBoxFilterArea.SelectedItem = "<ALL>")) Then
                                        If ComboBoxFilterSlat.Items.Contains(SlatHeadingValues(k - 1)) = False Then
                                            ComboBoxFilterSlat.Items.Add((SlatHeadingValues(k - 1)))
                                        End If
                                    End If
                                Next
                            Next

                    End Select
                End If

            End If

            ' Setting index 0 raises SelectedIndexChanged, which rebuilds the pin filter.
            ComboBoxFilterSlat.SelectedIndex = 0                 'Set the Selected Index to 0 (Same as Blank Cell at Top of List)
        End If

    End Sub

    Private Sub ComboBoxFilterSlat_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFilterSlat.SelectedIndexChanged
        PopulateFilterPinBox()
    End Sub

End Class
