Imports System.Linq
Imports APEXApplication

''' <summary>
''' Fires shows through the main form against a CIM bus file and checks, in order, the command lines
''' the CIM logs. Each test writes the bus, opens a four-cue show set to two seconds of silent
''' music, and drives the arm, fire, skip and disarm buttons while MessageBoxAnswerer answers the
''' prompts. PumpUntil lets the show's timers run until an expected line appears. WriteBus also
''' empties the log, so after a rewrite mid-test the assertions see only the lines logged since.
''' </summary>
Public Class FiringTests

    ''' <summary>
    ''' Every cued pin is connected and the arm key is on, so arming and firing succeed unless a
    ''' test edits this text.
    ''' </summary>
    Private Const Bus As String =
        "module 5 M32 10" & vbLf &
        "module 7 M144 c4 c6" & vbLf &
        "module 9 M156 m12" & vbLf &
        "pickle closed" & vbLf &
        "arm on"

    ''' <summary>
    ''' Times are hours:minutes:seconds:frames at 30 frames a second, so cues fall at 15, 30, 30 and
    ''' 45 frames, all inside 60 frames of music; the two 01:00 cues on module 7 form one cluster.
    ''' </summary>
    Private Const Cues As String =
        "1,3in,5,,10,00:00:00:15,Red Peony" & vbLf &
        "2,Cake,7,c,4,00:00:01:00,Blue Comet" & vbLf &
        "2,Cake,7,c,6,00:00:01:00,Blue Comet" & vbLf &
        "1,3in,9,m,12,00:00:01:15,Gold Willow"

    ''' <summary>A show of four cues to two seconds of music, on the Fire Show tab.</summary>
    Private Function OpenShowToFire() As APEX_Firing_Software
        ' WriteSilentWav writes 16000 data bytes at 8000 bytes a second, giving two seconds.
        Dim Music As String = Path.Combine(Path.GetTempPath(), "apex-test-2s.wav")
        WriteSilentWav(Music, 2)
        ' The music line takes the REM line's place, so the script keeps its line count.
        Dim Main = OpenShow(BaseScript.Replace("REM,test show", "music," & Music) & Cues)
        Main.TabControl1.SelectedTab = Main.TabPageFire
        Return Main
    End Function

    <Fact>
    Public Sub ArmAndDisarmTheShowModules()
        WriteBus(Bus)
        Dim Main = OpenShowToFire()

        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.ButtonArmModules.PerformClick()
            Assert.Equal("SYSTEM ARMED", Main.LabelArmStatus.Text)
            Assert.True(Main.ButtonFireShow.Enabled)

            Main.ButtonDisarmModules.PerformClick()
            Assert.Equal("System Disarmed", Main.LabelArmStatus.Text)
            Assert.False(Main.ButtonFireShow.Enabled)
        End Using
        ' Commands go to modules 5, 7 and 9 in ascending address, arming first and disarming last.
        Assert.Equal({"arm 5", "arm 7", "arm 9", "disarm 5", "disarm 7", "disarm 9"}, CimLogLines())
    End Sub

    <Fact>
    Public Sub ArmingWithTheArmKeyOffCanBeCancelled()
        WriteBus(Bus.Replace("arm on", "arm off"))
        Dim Main = OpenShowToFire()

        Using Boxes As New MessageBoxAnswerer(DialogResult.No)
            Main.ButtonArmModules.PerformClick()
            ' The second box lists, tab-separated and in address order, each module that failed to
            ' arm.
            Assert.StartsWith("System was unable to arm the following modules:" & vbCrLf & "Mod-#5" & vbTab & "Mod-#7" & vbTab & "Mod-#9", Boxes.Messages(1))
        End Using
        Assert.NotEqual("SYSTEM ARMED", Main.LabelArmStatus.Text)
        Assert.False(Main.ButtonFireShow.Enabled)
        Assert.Empty(CimLogLines())
    End Sub

    ''' <summary>
    ''' M32 cues log a dash where M144 and M156 cues log their slat letter; fires follow cue time,
    ''' and the two module 7 cues keep script order.
    ''' </summary>
    Private ReadOnly WholeShow As String() = {"arm 5", "arm 7", "arm 9",
                                              "fire 5 - 10", "fire 7 c 4", "fire 7 c 6", "fire 9 m 12",
                                              "disarm 5", "disarm 7", "disarm 9"}

    <Fact>
    Public Sub FireShowFiresEachClusterToTheMusicThenDisarmsShowAfterShow()
        WriteBus(Bus)
        Dim Main = OpenShowToFire()

        ' The second run checks that the form returns to its ready state: the button text and fire
        ' clock reset, and the same ten commands come again.
        For Show As Integer = 1 To 2
            ' Rewriting the bus empties the log, so each run's log is compared on its own.
            WriteBus(Bus)
            Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
                Main.ButtonArmModules.PerformClick()
                Main.ButtonFireShow.PerformClick()
                ' disarm 9 is the last command of a whole show, so its arrival means the run is
                ' over.
                Assert.True(PumpUntil(Function() CimLogLines().Contains("disarm 9")))
                Assert.Contains("Show firing complete.", Boxes.Messages)
            End Using
            Assert.Equal(WholeShow, CimLogLines())
            Assert.Equal("Fire With Music", Main.ButtonFireShow.Text)
            Assert.Equal("00:00:00", Main.LabelFireTime.Text)
        Next
    End Sub

    <Fact>
    Public Sub DisarmThatFailsAtTheEndOfTheShowIsRetried()
        WriteBus(Bus)
        Dim Main = OpenShowToFire()

        ' Module 9 is back on the bus when the operator chooses to retry.
        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes, Sub(Text) If Text.StartsWith("CAUTION") Then WriteBus(Bus))
            Main.ButtonArmModules.PerformClick()
            Main.ButtonFireShow.PerformClick()
            ' Module 9 leaves the bus mid-show, so its closing disarm fails and opens the CAUTION
            ' box that the callback reacts to.
            WriteBus(Bus.Replace("module 9 M156 m12", ""))
            Assert.True(PumpUntil(Function() Main.LabelArmStatus.Text = "System Disarmed"))
        End Using
        ' The callback's WriteBus emptied the log, so this disarm 9 can only come from the retry.
        Assert.Contains("disarm 9", CimLogLines())
    End Sub

    <Fact>
    Public Sub RefusedSkipAheadLeavesTheLaterCuesToFire()
        WriteBus(Bus)
        Dim Main = OpenShowToFire()

        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
            Main.ButtonArmModules.PerformClick()
            Main.ButtonFireShow.PerformClick()
            ' The skip is asked for only after the first cue, at 15 frames, has fired.
            Assert.True(PumpUntil(Function() CimLogLines().Contains("fire 5 - 10")))
            Main.ButtonSkipAhead15.PerformClick()
            Assert.True(PumpUntil(Function() CimLogLines().Contains("disarm 9")))
            Assert.Contains("Skip ahead exceeds the last cue's fire time.", Boxes.Messages)
        End Using
        ' The refused skip changes nothing: the log matches a show run without it.
        Assert.Equal(WholeShow, CimLogLines())
    End Sub

    <Fact>
    Public Sub TouchPanelFiresPinsAndSequences()
        WriteBus(Bus.Replace("arm on", "arm off"))
        Dim Main = StartMainForm()
        Main.TabControl1.SelectedTab = Main.TabPageContinuity
        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
            Main.ButtonSysWideCont.PerformClick()
        End Using
        ' Rewriting with the arm key on after continuity also empties the log, so only touch-panel
        ' commands are logged from here.
        WriteBus(Bus)
        ' The M156 event names slat M and pin 12, matching the bus's m12.
        Main.SequencesArray(1).NewSequenceEvent("Fire Event", 9, "M156", "M", 12, 12, 0)
        ' An M32 event keeps the pin's grid column and row: column 6, row 2 is pin 10.
        Main.SequencesArray(1).NewSequenceEvent("Fire Event", 5, "M32", "", 6, 2, 0)
        Main.TabControl1.SelectedTab = Main.TabPageTouchPanel
        ' The label is found by its Tag, which holds the sequence number.
        Dim SequenceLabel As Label = Main.FLPSequenceLabels.Controls.Cast(Of Label).First(Function(l) CInt(l.Tag) = 1)
        Assert.True(SequenceLabel.Visible)

        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.ButtonTPArm.PerformClick()
            Assert.True(Main.TouchPanelArmed)
            ' Protected, the sequenced pin neither fires nor starts the clock.
            Main.TPProcessClickedModule("9")
            Main.TPFirePinCue("M,12,12")
            Assert.False(Main.ButtonTPStopwatchStop.Visible)
            Main.TPProcessClickedModule("7")
            ' C,4 on module 7 fires slat c pin 4, logged as the first fire.
            Main.TPFirePinCue("C,4,2")
            Main.SequenceClickHandler(SequenceLabel, EventArgs.Empty)
            ' Six lines are three arms, the single pin fire and the sequence's two fires.
            Assert.True(PumpUntil(Function() CimLogLines().Length = 6))

            ' Cleared in the builder while its label still shows, the sequence ends at once.
            Main.SequencesArray(1) = New Sequence
            Main.SequenceClickHandler(SequenceLabel, EventArgs.Empty)
            Assert.True(PumpUntil(Function() Not Main.SequencesArray(1).FiringInProgress))

            Main.ButtonTPDisarm.PerformClick()
        End Using
        Assert.False(Main.TouchPanelArmed)
        ' The sequence fires in event order, module 9 before module 5, and disarming covers all
        ' three armed modules.
        Assert.Equal({"arm 5", "arm 7", "arm 9", "fire 7 c 4", "fire 9 m 12", "fire 5 - 10", "disarm 5", "disarm 7", "disarm 9"}, CimLogLines())
        ' Continuity found pin 10 connected on the bus; once fired, the pin reads as unconnected.
        Assert.False(DirectCast(Main.ConnectedModules(5), Modules.M32).Pins(10).Connected)
    End Sub

    <Fact>
    Public Sub PickleCheckReadsTheSwitchEachTime()
        WriteBus(Bus)
        Dim Main = StartMainForm()
        Main.TabControl1.SelectedTab = Main.TabPageTools

        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.ButtonPickleCheck.PerformClick()
            WriteBus(Bus.Replace("pickle closed", "pickle open"))
            ' Each click reads the bus afresh, so the second check sees the switch opened in
            ' between.
            Main.ButtonPickleCheck.PerformClick()
            Assert.Equal({"Pickle Switch is connected", "Pickle Switch is NOT CONNECTED"}, Boxes.Messages)
        End Using
    End Sub

End Class
