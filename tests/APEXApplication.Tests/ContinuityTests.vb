Imports System.Linq
Imports APEXApplication

''' <summary>
''' Drives the main form's continuity tab against a CIM bus written as text, then checks what the
''' form recorded. Each test writes the bus with WriteBus before starting a fresh form, lets
''' MessageBoxAnswerer answer the form's prompts, and reads results from ConnectedModules, the
''' module panels or the discrepancy summary. A bus line "module N type pins" puts a module of that
''' type at address N with those pins connected. For M144 and M156 a pin is a slat letter and a
''' number, read back as Pins(letter position, number).
''' </summary>
Public Class ContinuityTests

    ''' <summary>
    ''' Unlisted pins read as unconnected, so M32 pins 2 and 32 test the negative; the last two
    ''' lines set the pickle switch and the arm key.
    ''' </summary>
    Private Const Bus As String =
        "module 5 M32 1 10" & vbLf &
        "module 7 M144 a1 c4" & vbLf &
        "module 9 M156 m12" & vbLf &
        "module 11 M32" & vbLf &
        "pickle closed" & vbLf &
        "arm off"

    <Fact>
    Public Sub CimStatusFollowsThePlug()
        WriteBus(Bus)
        Dim Main = StartMainForm()

        ' The label follows the bus file: present reads as connected, deleted by UnplugBus as
        ' disconnected; PumpUntil lets the polling timer run for up to five seconds.
        Assert.True(PumpUntil(Function() Main.LabelCIMStatus.Text = "USB CIM: Connected"))
        UnplugBus()
        Assert.True(PumpUntil(Function() Main.LabelCIMStatus.Text = "USB CIM: Disconnected"))

        ' A module scan refused while unplugged leaves the status polling on.
        Main.TabControl1.SelectedTab = Main.TabPageContinuity
        ' With the bus gone the scan is refused through a box, answered OK here so that the click
        ' returns.
        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.ButtonModOnly.PerformClick()
        End Using
        ' The label can only turn back to connected if the refused scan left polling running.
        WriteBus(Bus)
        Assert.True(PumpUntil(Function() Main.LabelCIMStatus.Text = "USB CIM: Connected"))
    End Sub

    <Fact>
    Public Sub SystemWideContinuityFindsModulesAndTheirConnectedPins()
        WriteBus(Bus)
        Dim Main = StartMainForm()
        Main.TabControl1.SelectedTab = Main.TabPageContinuity

        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
            Main.ButtonSysWideCont.PerformClick()
            ' The list must hold exactly one text, so the confirmation is the only box this test
            ' opens.
            Assert.Equal({"Are you sure you want to perform a system wide continuity test?"}, Boxes.Messages)
        End Using

        ' Address 6 has no bus line, so its slot holds a module typed NA; the two M32 lines each
        ' fill their own address.
        Assert.Equal({"M32", "M144", "M156", "M32", "NA"}, {5, 7, 9, 11, 6}.Select(Function(i) Main.ConnectedModules(i).ModuleType))
        Dim M32 = DirectCast(Main.ConnectedModules(5), Modules.M32)
        Assert.True(M32.ContPerformed)
        Assert.Equal({True, False, True, False}, {1, 2, 10, 32}.Select(Function(p) M32.Pins(p).Connected))
        Dim M144 = DirectCast(Main.ConnectedModules(7), Modules.M144)
        ' Slat letters count from a: a1 is Pins(1,1) and c4 is Pins(3,4), while the swapped
        ' Pins(4,3) and the unlisted c5 stay unconnected.
        Assert.Equal({True, True, False, False}, {M144.Pins(1, 1), M144.Pins(3, 4), M144.Pins(4, 3), M144.Pins(3, 5)}.Select(Function(p) p.Connected))
        Dim M156 = DirectCast(Main.ConnectedModules(9), Modules.M156)
        ' m is the thirteenth letter, so m12 lands in Pins(13,12) and Pins(12,12) stays clear.
        Assert.Equal({True, False}, {M156.Pins(13, 12), M156.Pins(12, 12)}.Select(Function(p) p.Connected))
    End Sub

    <Fact>
    Public Sub ConnectedModuleTestFindsTheModulesWithoutTestingPins()
        WriteBus(Bus & vbLf & "module 128 M144")
        Dim Main = StartMainForm()
        Main.TabControl1.SelectedTab = Main.TabPageContinuity

        ' No answerer is running here, so this scan must open no modal box or the click would
        ' never return.
        Main.ButtonModOnly.PerformClick()

        Assert.Equal({"M32", "M144", "M156", "M32", "NA", "M144"}, {5, 7, 9, 11, 6, 128}.Select(Function(i) Main.ConnectedModules(i).ModuleType))
        ' A module-only scan fills ConnectedModules but leaves ContPerformed false.
        Assert.False(Main.ConnectedModules(5).ContPerformed)
        ' The control at index 128 of the flow panel is taken as module 128's panel.
        Dim Panel128 As Control = Main.ModuleFlowLayoutPanel.Controls(128)
        Assert.True(Panel128.Visible)

        ' Module 128 leaves the bus: its panel goes with it.
        WriteBus(Bus)
        Main.ButtonModOnly.PerformClick()
        ' Rescanning without module 128 hides that same panel object.
        Assert.False(Panel128.Visible)
    End Sub

    <Fact>
    Public Sub SingleModuleContinuityThenPinClickNamesTheM32Pin()
        WriteBus(Bus)
        ' The show cues only module 5 pin 10, so pin 17 has no cue.
        Dim Main = OpenShow(BaseScript & "1,3in,5,,10,00:00:01:00,Red Peony")
        Main.TabControl1.SelectedTab = Main.TabPageContinuity
        Main.RadioBScriptCompResults.Checked = True

        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
            ' Yes answers both the offer to test the untested module and the confirmation, so
            ' module 5's continuity runs inside this call.
            Main.ProcessClickedModule("5", Main, EventArgs.Empty)
            ' Column 7, row 1 of the M32's grid is pin 17, which holds no cue.
            Main.DisplayPinCueInfo("G,1,7")
            Assert.Equal({"Continuity has not yet been performed for the selected Module." & vbCrLf & vbCrLf & "Perform Continuity Test on this module?",
                          "Are you sure you want to perform a continuity test on module 5?",
                          "The loaded .SHO file does not contain a cue for" & vbCrLf & "  Module: 5, Pin: 17"}, Boxes.Messages)
        End Using
        Dim M32 = DirectCast(Main.ConnectedModules(5), Modules.M32)
        Assert.True(M32.ContPerformed)
        Assert.Equal({True, False, True}, {1, 2, 10}.Select(Function(p) M32.Pins(p).Connected))
        ' Only the clicked module is tested; module 7 on the same bus keeps ContPerformed false.
        Assert.False(Main.ConnectedModules(7).ContPerformed)
    End Sub

    <Fact>
    Public Sub DiscrepancySummaryListsWhatScriptAndModulesDisagreeOn()
        WriteBus(Bus)
        ' Clearing the default instance makes the summary read below a fresh form.
        APEXApplication.My.MyProject.Forms.frmContDiscrepancy = Nothing
        ' Script: module 5 pins 10 and 2, module 7 c4 and a1, module 9 declared with no cue,
        ' module 11 absent. Bus: module 5 pins 1 and 10, module 7 a1 and c4, module 9 m12, module
        ' 11 an M32.
        Dim Main = OpenShow(BaseScript &
            "1,3in,5,,10,00:00:01:00,Red Peony" & vbLf &
            "1,3in,5,,2,00:00:02:00,Red Peony" & vbLf &
            "2,Cake,7,c,4,00:00:03:00,Blue Comet" & vbLf &
            "2,Cake,7,a,1,00:00:04:00,Blue Comet")
        Main.TabControl1.SelectedTab = Main.TabPageContinuity
        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
            Main.ButtonSysWideCont.PerformClick()
        End Using

        Main.ButtonDiscrepancySummary.PerformClick()

        Dim Summary = APEXApplication.My.MyProject.Forms.frmContDiscrepancy
        Assert.True(Summary.Visible)
        ' Pin 10 matches on both sides, so only pins 1 and 2 appear for module 5; module 9's pin
        ' joins slat and number as M-12; address 6 holds no module and gets no block; each block
        ' ends with a NewLine item.
        Assert.Equal({"Module #5",
                      "     1: NOT SCRIPTED, but is connected",
                      "     2: scripted, but NOT CONNECTED",
                      Environment.NewLine,
                      "Module #7",
                      "No discrepancies found - all good!",
                      Environment.NewLine,
                      "Module #9",
                      "     M-12: NOT SCRIPTED, but is connected",
                      Environment.NewLine,
                      "Module #11",
                      "     MODULE NOT IN SCRIPT, Connected Mod Type: M32",
                      Environment.NewLine}, Summary.ContinuityDiscrepancyList.Items.Cast(Of String))
    End Sub

End Class
