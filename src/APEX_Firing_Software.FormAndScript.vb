' Handles the main form's startup, tab switching, window resizing, polling of the USB CIM
' connection, and loading, editing, saving and clearing of .sho show files. Load fills the shared
' arrays, media players and firing counters, then starts the connection timer; OpenShow_Click and
' ClearShow_Click rebuild much of that same state, so a new field added to one reset usually
' belongs in the others too. Opening a file reads it twice: a comma-delimited pass that feeds each
' line to ThisShowFile.processTextFile for checking, then a raw pass that stores every line in
' ThisShowFile.TextFile for display, editing and saving. Whether ThisShowFile.checkIfValid comes
' back true decides which script views are shown. Tab changes are blocked while FiringInProgress
' is set, and the form is kept on the Fire tab.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO

Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

#Region "Initialization Sub"
    Public Sub APEX_Firing_Software_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeModuleControls() 'This sub is in the Module Panel Detail Code section at the bottom of the code
        ThisHardware = New Hardware

        ' Runs 0 through 128 inclusive, 129 slots, so every index later read from ShowFileModules
        ' or ConnectedModules holds an object rather than Nothing; the Tools tab listing reads
        ' slots 1 to 128.
        For i = 0 To 128
            ShowFileModules(i) = New Modules.ApexModule
            ConnectedModules(i) = New Modules.ApexModule()
        Next

        'Music Setup
        Player = New WMPLib.WindowsMediaPlayer
        Player.enabled = True
        Player.controls.stop()

        TestMusicPlayer = New WMPLib.WindowsMediaPlayer
        TestMusicPlayer.enabled = True
        TestMusicPlayer.controls.stop()

        ' The music timer ticks every 10 ms but starts off; ClearShow_Click also switches it off.
        tmrMusicTimer.Interval = 10
        tmrMusicTimer.Enabled = False

        ' The same firing counters are reset in ClearShow_Click, and the cue and frame counters in
        ' OpenShow_Click, so the three lists must stay in step.
        FiringInProgress = False
        FiringComplete = False
        CurrentFrame = 0                'defines the current firing frame
        CurrentCue = 0                  'defines the current cue
        FireInfoClearedCue = 0
        FireInfoCurrentCue = 0          'defines the last cue for which information has been displayed
        JustFired = False
        PriorFireClusterDelay = 0

        'Open a new, blank, scriptfile
        ThisShowFile = New Showfilereader.ShowFile

        'Initialize the continuity radio buttons
        RadioBContOnlyResults.Checked = True

        'Initialize the sequence array
        For i As Integer = 1 To SequencesArray.GetUpperBound(0) - 1
            ' Fills indexes 1 through upper bound minus 1, leaving index 0 and the last index
            ' empty; with an upper bound of 33, slots 1 to 32 get Sequence objects. The Touch
            ' Panel tab loop uses the same bounds, so it only touches slots set up here.
            SequencesArray(i) = New Sequence
            SequencesArray(i).SequenceName = "Sequence " & i
            SequencesArray(i).NumberofEvents = 0
            SequencesArray(i).SequenceIndex = i
        Next
        InitializeTouchPanel()
        ' While unarmed, selecting the Touch Panel tab does not start TimerTouchPanelFire.
        TouchPanelArmed = False
        TimerTouchPanelFire.Interval = 10

        ' Starts the polling in TimerCIMConnection_Tick, which updates the CIM status panel.
        TimerCIMConnection.Start()
        Me.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Branches on the tab's Name string, so renaming a tab page drops it into the unknown-tab
    ''' message. While firing, choosing any other tab sets SelectedTab back to TabPageFire, which
    ''' raises this event again for the Fire tab before the outer call finishes its own branch.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'This sub executes anytime you click a different tab.
        'The software knows which tab is selected, and then populates the proper panels

        'grab information about the current tab
        Dim CurrentTabIndex As Integer = TabControl1.SelectedIndex
        Dim CurrentTab As TabPage = TabControl1.SelectedTab

        'stop the touchpanel timer
        TimerTouchPanelFire.Stop()

        'decide what to populate based on the name of the tab
        If TabControl1.SelectedTab.Name = "TabPageScript" Then
            If FiringInProgress = True Then
                TabControl1.SelectedTab = TabPageFire
            End If
            TPClearPanels()
        ElseIf TabControl1.SelectedTab.Name = "TabPageContinuity" Then
            If FiringInProgress = True Then
                TabControl1.SelectedTab = TabPageFire
            Else
                ModuleDetailResize()
            End If
            TPClearPanels()
        ElseIf TabControl1.SelectedTab.Name = "TabPageFire" Then
            ' Fire tab setup is skipped while a show is firing.
            If FiringInProgress = False Then
                TabPageFire_Selected()
            End If
            TPClearPanels()
        ElseIf TabControl1.SelectedTab.Name = "TabPageTouchPanel" Then
            If FiringInProgress = True Then
                TabControl1.SelectedTab = TabPageFire
            Else
                SetModuleSequenceContinuity()
                TPDrawModules()
                TPModuleDetailResize()

                ' The protect checkbox and each sequence label start hidden and are shown only
                ' when a sequence has at least one event.
                CheckBoxProtectSequenceCues.Visible = False
                FLPSequenceLabels.Visible = False
                FLPSequenceLabels.SuspendLayout()
                For i As Integer = 1 To SequencesArray.GetUpperBound(0) - 1
                    SequenceLabelArray(i).Text = SequencesArray(i).SequenceName
                    SequenceLabelArray(i).Visible = False
                    If SequencesArray(i).NumberofEvents > 0 Then
                        SequenceLabelArray(i).Visible = True
                        SequenceLabelArray(i).BackColor = Color.LawnGreen
                        CheckBoxProtectSequenceCues.Visible = True
                    End If
                Next
                FLPSequenceLabels.ResumeLayout()
                FLPSequenceLabels.Visible = True
                If TouchPanelArmed = True Then
                    TimerTouchPanelFire.Start()
                End If
                TabPageTouchPanel.ResumeLayout()
            End If

        ElseIf TabControl1.SelectedTab.Name = "TabPageTools" Then
            If FiringInProgress = True Then
                TabControl1.SelectedTab = TabPageFire
            Else
                ' Setting URL on a Windows Media Player object starts playback by default, so the
                ' player is stopped right after.
                TestMusicPlayer.URL = ThisShowFile.Music
                TestMusicPlayer.controls.stop()

                ComboBoxModA.Visible = False
                ComboBoxModA.SuspendLayout()
                ComboBoxModA.Items.Clear()
                ' Lists only modules whose ModuleType is not "NA", keeping their slot number in
                ' the text, for example "# 5 Type: " followed by the type.
                For i As Integer = 1 To 128
                    If ShowFileModules(i).ModuleType <> "NA" Then
                        ComboBoxModA.Items.Add("# " & i & " Type: " & ShowFileModules(i).ModuleType.ToString())
                    End If
                Next
                ComboBoxModA.ResumeLayout()
                ComboBoxModA.Visible = True

                ' The panel is hidden and its layout suspended while it is resized, so it redraws
                ' once rather than for each change.
                PanelDisable.Visible = False
                PanelDisable.SuspendLayout()
                DisablePanelResize()
                PanelDisable.ResumeLayout()
                PanelDisable.Visible = True
            End If
            TPClearPanels()
        Else
            MsgBox("Unkown Tab Selected")
        End If

        ' Every tab change leaves the test player stopped and SetTestMusicTime set back to its
        ' fixed starting value.
        TestMusicPlayer.controls.stop()
        SetTestMusicTime.Value = #1/29/2006#

    End Sub

    ''' <summary>
    ''' Set while the user drags the border, so SizeChanged skips relayout on each step of the drag.
    ''' </summary>
    Private Sub APEX_Firing_Software_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        TrackManualResize = True

    End Sub

    ''' <summary>
    ''' The relayout skipped during the drag is done once here; the splitter is first held to the
    ''' flow panel's maximum height so the detail area is not sized from a position past it.
    ''' </summary>
    Private Sub APEX_Firing_Software_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        TrackManualResize = False
        'Format the screen for the current tab
        If TabControl1.SelectedTab Is TabPageContinuity Then
            If Splitter1.SplitPosition > ModuleFlowLayoutPanel.MaximumSize.Height Then
                Splitter1.SplitPosition = ModuleFlowLayoutPanel.MaximumSize.Height
            End If
            ModuleDetailResize()
        ElseIf TabControl1.SelectedTab Is TabPageTools Then
            DisablePanelResize()
        ElseIf TabControl1.SelectedTab Is TabPageTouchPanel Then
            If TPSplitter1.SplitPosition > TPModuleFlowLayoutPanel.MaximumSize.Height Then
                TPSplitter1.SplitPosition = TPModuleFlowLayoutPanel.MaximumSize.Height
            End If
            TPModuleDetailResize()
        End If
    End Sub

    ''' <summary>
    ''' Maximize and restore raise SizeChanged without ResizeBegin, so TrackManualResize is False
    ''' and the relayout runs here.
    ''' </summary>
    Private Sub APEX_Firing_Software_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        'Format the screen for the current tab
        If TrackManualResize = False Then
            If TabControl1.SelectedTab Is TabPageContinuity Then
                If Splitter1.SplitPosition > ModuleFlowLayoutPanel.MaximumSize.Height Then
                    Splitter1.SplitPosition = ModuleFlowLayoutPanel.MaximumSize.Height
                End If
                ModuleDetailResize()
            ElseIf TabControl1.SelectedTab Is TabPageTools Then
                DisablePanelResize()
            ElseIf TabControl1.SelectedTab Is TabPageTouchPanel Then
                If TPSplitter1.SplitPosition > TPModuleFlowLayoutPanel.MaximumSize.Height Then
                    TPSplitter1.SplitPosition = TPModuleFlowLayoutPanel.MaximumSize.Height
                End If
                TPModuleDetailResize()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scales eight resource images to one common size. A zero or negative size is skipped because
    ''' the Bitmap constructor throws on a dimension below 1.
    ''' </summary>
    Private Sub SizePinImages(ByVal Width As Integer, ByVal Height As Integer)
        If Height < 1 Or Width < 1 Then
            'do nothing
        Else
            Me.SizedContYes = New Bitmap(My.Resources.ContYes, New Size(Width, Height))
            Me.SizedContNo = New Bitmap(My.Resources.ContNo, New Size(Width, Height))

            Me.SizedNScrCnt = New Bitmap(My.Resources.NScrCnt, New Size(Width, Height))
            Me.SizedNScrNCnt = New Bitmap(My.Resources.NScrNCnt, New Size(Width, Height))
            Me.SizedScrCnt = New Bitmap(My.Resources.ScrCnt, New Size(Width, Height))
            Me.SizedScrNCnt = New Bitmap(My.Resources.ScrNCnt, New Size(Width, Height))
            Me.SizedTPScrCnt = New Bitmap(My.Resources.TPScrCnt, New Size(Width, Height))
            Me.SizedTPScrNCnt = New Bitmap(My.Resources.TPScrNCnt, New Size(Width, Height))
        End If
    End Sub

    Private Sub APEX_Firing_Software_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub TimerCIMConnection_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCIMConnection.Tick
        ' Once CIMDriverFailed is set, the timer stops for good and no further connection attempts
        ' are made.
        If CIMDriverFailed Then
            TimerCIMConnection.Stop()
        Else

            ' When comms fail, a reconnect is tried. The status label and colour change only when
            ' CIMConnected flips, so repeated ticks in the same state leave the UI alone, and a
            ' successful reconnect shows on the next tick.
            If ThisHardware.CheckComms = False Then
                'This will attempt to connect to the open port
                ThisHardware.OpenConnection()

                If CIMConnected = True Then
                    CIMConnected = False
                    LabelCIMStatus.Text = "USB CIM: Disconnected"
                    PanelCIMStatus.BackColor = Color.Red
                End If
            Else
                If CIMConnected = False Then
                    CIMConnected = True
                    LabelCIMStatus.Text = "USB CIM: Connected"
                    PanelCIMStatus.BackColor = Color.LawnGreen
                End If
            End If

        End If
    End Sub

    Private Sub OpenShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenShow.Click

        Dim ofd As New OpenFileDialog

        If ThisShowFile.checkIfValid Then
            'File currently open; ask the user if they want to open another file or not
            If MsgBox("Currently loaded .sho file will be closed.", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' All state is reset before the dialog opens, so cancelling the dialog still leaves a
        ' blank show file and empty lists.
        CurrentFrame = 0                'defines the current firing frame
        CurrentCue = 0                  'defines the current cue
        FireInfoClearedCue = 0          'defines the last cue to be cleared
        FireInfoCurrentCue = 0          'defines the last cue for which information has been displayed

        'reinitialize the module array
        For i As Integer = 0 To 128
            ShowFileModules(i) = New Modules.ApexModule
        Next

        'reinitialize the showfilereader
        ThisShowFile = Nothing
        ThisShowFile = New Showfilereader.ShowFile

        'Clean the Show Listbox
        ShowScript.Items.Clear()
        ShowErrors.Items.Clear()
        lblFileName.Text = ""

        'Restrict the OFD to only .sho files
        ofd.Filter = "Show Files (*.sho)|*.sho"

        'OFD startup
        If ofd.ShowDialog = DialogResult.OK Then
            Dim FileArray() As String
            Dim AddLine As String
            Dim lineNumber As Integer
            Dim FileName As String

            ScriptMessageBox.Items.Clear()
            ScriptMessageBox.Items.Add("Verifying script...")
            Me.Refresh()

            FileName = ofd.FileName
            ThisShowFile.FileName = FileName
            'Process each line of the Showfile and verify it
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")
                Do While Not MyReader.EndOfData
                    Try
                        lineNumber = MyReader.LineNumber                        'track the CURRENT line number
                        FileArray = MyReader.ReadFields()                       'read the line into the filearray
                        ThisShowFile.processTextFile(FileArray, lineNumber)     'Verify the line
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ShowErrors.Items.Add("Line " & ex.LineNumber & " is invalid")
                    End Try
                Loop
            End Using

            'Add the full file to the ShowFile TextFile & to the ShowScript ListBox
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
                lineNumber = 0
                Do While Not MyReader.EndOfData
                    lineNumber = lineNumber + 1                             'track the CURRENT line number
                    Try
                        AddLine = MyReader.ReadLine                         'read the line into the linestring
                        ThisShowFile.TextFile.Add(AddLine)                  ' add the line to the .sho's textfile
                        ShowScript.Items.Add(lineNumber & ":" & ControlChars.Tab & AddLine)     ' add the line to the show script listbox
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ShowErrors.Items.Add("Line " & ex.LineNumber & " is invalid")
                    End Try
                Loop
            End Using
        Else
            Exit Sub
        End If

        'Output Errors to the Listbox
        For Each ErrText As String In ThisShowFile.ErrorList
            ShowErrors.Items.Add(ErrText)
        Next

        ' A valid file hides the raw script behind the success message and logo and fills the
        ' filter area box; an invalid one shows the script and its errors so the lines can be
        ' found.
        If ThisShowFile.checkIfValid = True Then
            ScriptMessageBox.Items.Clear()
            ScriptMessageBox.Items.Add("This show file is valid and loaded successfully!")
            If ThisShowFile.isWarnings Then
                ScriptMessageBox.Items.Add(" ")
                ScriptMessageBox.Items.Add("There were one or more script warnings for repeat cues.")
                ScriptMessageBox.Items.Add("If this was unintentional, click ""Edit Script"" to see and correct these warnings.")
            End If
            ScriptMessageBox.Visible = True
            PictureBoxLogo.Visible = True
            ShowScript.Visible = False
            ShowErrors.Visible = False
            RadioBScriptCompResults.Checked = True

            PanelDisable.Visible = False
            PanelDisable.SuspendLayout()
            PopulateFilterAreaBox()
            PanelDisable.ResumeLayout()
            PanelDisable.Visible = True

        Else
            ShowErrors.Items.Add("This show file is invalid.")
            ScriptMessageBox.Visible = False
            PictureBoxLogo.Visible = False
            ShowScript.Visible = True
            ShowErrors.Visible = True
        End If

        lblFileName.Text = ThisShowFile.FileName
        ' Module display is redrawn whether or not the file was valid.
        DrawModules()

        ' Edit and save buttons appear after any completed load, valid or not, so an invalid
        ' script can still be opened in the editor.
        EditScript.Visible = True
        SaveAsShowFile.Visible = True
        SaveShowFile.Visible = True
        ClearScript.Visible = True
    End Sub

    Private Sub EditScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditScript.Click
        ' An editor that is still open is refilled, not added to.
        frmScriptEditor.txtEditScript.Clear()
        frmScriptEditor.showErrors.Items.Clear()
        'copy the information from the show file to the show script Edit form
        For Each l As String In ThisShowFile.TextFile
            ' Each stored line is given a CRLF ending so the text box shows one script line per
            ' line.
            frmScriptEditor.txtEditScript.AppendText(l & vbCrLf)
        Next

        'copy the errors back over to the edit form
        For Each l As String In ThisShowFile.ErrorList
            frmScriptEditor.showErrors.Items.Add(l)
        Next

        frmScriptEditor.Show()
    End Sub

    ''' <summary>
    ''' Writes TextFile one entry per line to the current file name, replacing that file's contents.
    ''' </summary>
    Private Sub SaveShowFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveShowFile.Click

        'ask the user if they want to save the file
        If MsgBox("Currently loaded .sho file will be overwritten.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            'save file if yes
            Dim theFile As New IO.StreamWriter(ThisShowFile.FileName)

            For Each listItem As String In ThisShowFile.TextFile
                theFile.WriteLine(listItem)
            Next

            theFile.Close()
            MsgBox("File successfully saved.")
        End If
    End Sub

    ''' <summary>
    ''' After writing, FileName and the label point at the new path, so a later Save writes there.
    ''' </summary>
    Private Sub SaveAsShowFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsShowFile.Click
        Dim savefile As New System.Windows.Forms.SaveFileDialog
        savefile.Filter = "Show Files (*.sho)|*.sho"

        If savefile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim theFile As New IO.StreamWriter(savefile.FileName)

            For Each listItem As String In ThisShowFile.TextFile
                theFile.WriteLine(listItem)
            Next

            theFile.Close()
            ThisShowFile.FileName = savefile.FileName
            lblFileName.Text = savefile.FileName
            MsgBox("File successfully saved.")
        End If
    End Sub

    Private Sub ClearShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearScript.Click
        'Reinitialize the Showfile & Showfile module string array
        ThisShowFile = Nothing
        ' Unlike Load, old players are replaced with new stopped ones, and the continuity result
        ' type is set back to ContinuityOnly along with its radio button.
        ThisShowFile = New Showfilereader.ShowFile
        For i As Integer = 0 To 128
            ShowFileModules(i) = New Modules.ApexModule
        Next
        Player = New WMPLib.WindowsMediaPlayer
        Player.enabled = True
        Player.controls.stop()

        TestMusicPlayer = New WMPLib.WindowsMediaPlayer
        TestMusicPlayer.enabled = True
        TestMusicPlayer.controls.stop()

        tmrMusicTimer.Enabled = False
        FiringInProgress = False
        FiringComplete = False
        CurrentFrame = 0
        CurrentCue = 0
        FireInfoClearedCue = 0
        FireInfoCurrentCue = 0
        JustFired = False

        'Clean the Show Listbox
        ShowScript.Items.Clear()
        ShowErrors.Items.Clear()
        lblFileName.Text = ""

        SelectedContResultType = ContinuityOnly
        RadioBContOnlyResults.Checked = True

        DrawModules()

        ' Edit and save buttons are hidden until another file is opened; ClearScript hides itself
        ' last.
        EditScript.Visible = False
        SaveAsShowFile.Visible = False
        SaveShowFile.Visible = False
        ScriptMessageBox.Items.Clear()

        ScriptMessageBox.Items.Add("Click the ""Open Show File"" button if you would like to open a .SHO file.")
        ScriptMessageBox.Items.Add(" ")
        ScriptMessageBox.Items.Add("Click the ""Continuity"" tab to test continuity, with or without a .SHO file comparison.")
        ScriptMessageBox.Items.Add(" ")
        ScriptMessageBox.Items.Add("Once a valid .SHO file is opened, click the ""Fire Show"" tab to shoot the show.")
        ScriptMessageBox.Items.Add(" ")
        ScriptMessageBox.Items.Add("For manual firing, click the ""Touch Panel"" tab.")
        ScriptMessageBox.Visible = True
        ShowScript.Visible = False
        ShowErrors.Visible = False

        ClearScript.Visible = False
    End Sub
#End Region

#Region "PictureBox Click Events"
    Private Sub PictureBoxLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxLogo.Click
        ' SetProgressWindowLocation is called before the about box is shown.
        SetProgressWindowLocation()
        APEXAboutBox.Show()

    End Sub
#End Region

End Class
