Imports System.Linq
Imports APEXApplication

Public Class ToolsTests

    Private Const Cues As String =
        "1,3in,5,,10,00:00:01:00,Red Peony" & vbLf &
        "2,Cake,7,c,4,00:00:02:00,Blue Comet" & vbLf &
        "2,Cake,7,c,6,00:00:02:00,Blue Comet" & vbLf &
        "1,3in,9,m,12,00:00:03:00,Gold Willow"

    ''' <summary>
    ''' Appends the four cue lines to BaseScript and opens the Tools tab, so that every test that
    ''' uses this helper starts from the same listed rows.
    ''' </summary>
    Private Shared Function OpenShowOnToolsTab() As APEX_Firing_Software
        Dim Main = OpenShow(BaseScript & Cues)
        Main.TabControl1.SelectedTab = Main.TabPageTools
        Return Main
    End Function

    ''' <summary>The listed cues as "module slat pin", in order.</summary>
    Private Shared Function ListedCues(ByVal Main As APEX_Firing_Software) As String()
        ' Columns 3 to 5 are joined with single spaces, so a cue with an empty slat reads "5  10"
        ' with two spaces. The rows are sorted so that assertions do not depend on the order in
        ' which the list was filled.
        Return Main.ListViewDisableCues.Items.Cast(Of ListViewItem).
            Select(Function(Row) Row.SubItems(3).Text & " " & Row.SubItems(4).Text & " " & Row.SubItems(5).Text).
            OrderBy(Function(Cue) Cue).ToArray()
    End Function

    <Fact>
    Public Sub ToolsTabListsEveryCueOfTheShow()
        Dim Main = OpenShowOnToolsTab()

        ' Each cue line gives one row, including the two lines for cue 2 that differ only by pin.
        ' The script's lower-case slats "c" and "m" are expected to be listed upper-case.
        Assert.Equal({"5  10", "7 C 4", "7 C 6", "9 M 12"}, ListedCues(Main))
        ' Single also asserts that module 9 has exactly one row.
        Dim Row = Main.ListViewDisableCues.Items.Cast(Of ListViewItem).Single(Function(r) r.SubItems(3).Text = "9")
        Assert.Equal({"Front", "3in", "Gold Willow"}, {Row.SubItems(1).Text, Row.SubItems(2).Text, Row.SubItems(6).Text})
        ' Rows start unchecked.
        Assert.False(Row.Checked)
    End Sub

    <Fact>
    Public Sub DisabledCuesAreLeftOutOfFiringUntilEnabledAgain()
        Dim Main = OpenShowOnToolsTab()
        Dim Show = Main.ThisShowFile
        ' The expected cluster string for the one cue in series 2, compared as is.
        Dim ModuleNineCue As String = Chr(136) & Chr(87) & Chr(0) & Chr(136) & Chr(74) & Chr(2)

        ' Disable All acts only on the rows that pass the filter, so only module 5's cue is
        ' disabled here. Module 7's two cues are disabled next.
        Main.ComboBoxFilterModule.SelectedItem = "5"
        Main.ButtonDisableAll.PerformClick()
        Main.ComboBoxFilterModule.SelectedItem = "7"
        Assert.Equal({"7 C 4", "7 C 6"}, ListedCues(Main))
        Main.ButtonDisableAll.PerformClick()

        ' Module 7's pin 4 cue now reports as disabled.
        Assert.False(Main.ShowFileModules(7).CheckPinEnabled(4, 3))
        ' A series with every cue disabled builds an empty string. Series 0 and 1 hold the module
        ' 5 and module 7 cues, and series 2 keeps its single module 9 cue.
        Assert.Equal("", Show.FireSeries(1).BuildClusterFireString())
        Assert.Equal("", Show.FireSeries(0).BuildClusterFireString())
        Assert.Equal(ModuleNineCue, Show.FireSeries(2).BuildClusterFireString())
        Main.TabControl1.SelectedTab = Main.TabPageFire
        ' The Fire tab shows "DISABLED" in place of the time for each disabled row. The enabled
        ' module 9 row keeps 00:00:03:00.
        Assert.Equal({"DISABLED", "DISABLED", "DISABLED", "00:00:03:00"}, Main.ListViewFireCueInfo.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
        ' A disabled row still names its module and pin.
        Assert.Equal("Mod #5 - 10", Main.ListViewFireCueInfo.Items(0).SubItems(1).Text)

        Main.TabControl1.SelectedTab = Main.TabPageTools
        Main.ButtonEnableAll.PerformClick()
        ' Once enabled again, series 1 builds twelve characters, two six-character runs, one for
        ' each of its module 7 cues.
        Assert.Equal(Chr(134) & Chr(77) & Chr(0) & Chr(134) & Chr(66) & Chr(0) &
                     Chr(134) & Chr(77) & Chr(0) & Chr(134) & Chr(68) & Chr(2), Show.FireSeries(1).BuildClusterFireString())
    End Sub

    <Fact>
    Public Sub ModuleAndPinFiltersListTheirCuesWhateverTheItemType()
        Dim Main = OpenShowOnToolsTab()

        ' With an area chosen, the module box holds Integers.
        Main.ComboBoxFilterArea.SelectedItem = "Front"
        ' Choosing an area refills the module box with Integers, so 9 is selected as an Integer,
        ' not "9".
        Main.ComboBoxFilterModule.SelectedItem = 9
        Assert.Equal({"9 M 12"}, ListedCues(Main))

        ' The pin box always holds Integers.
        Main.ComboBoxFilterArea.SelectedItem = "<ALL>"
        ' With "<ALL>" the module box holds strings again.
        Main.ComboBoxFilterModule.SelectedItem = "7"
        Main.ComboBoxFilterPin.SelectedItem = 6
        Assert.Equal({"7 C 6"}, ListedCues(Main))
    End Sub

    <Fact>
    Public Sub EffectTextNarrowsTheListOnceTypingPauses()
        Dim Main = OpenShowOnToolsTab()

        Main.TextBoxFilterEffect.Text = "comet"

        ' The filter does not run as the text changes, so all four rows are still listed right
        ' after typing.
        Assert.Equal(4, Main.ListViewDisableCues.Items.Count)
        ' The list must shrink to the two "Blue Comet" cues while PumpUntil waits. The lower-case
        ' "comet" matches it.
        Assert.True(PumpUntil(Function() Main.ListViewDisableCues.Items.Count = 2))
        Assert.Equal({"7 C 4", "7 C 6"}, ListedCues(Main))
    End Sub

    <Fact>
    Public Sub SequenceBuilderAddsClickedPinsAndDelaysToTheSequence()
        Dim Main = StartMainForm()
        ' Setting the My.Forms default instance to Nothing disposes any earlier builder, so the
        ' button opens a fresh one.
        APEXApplication.My.MyProject.Forms.frmSequenceBuilder = Nothing
        Main.TabControl1.SelectedTab = Main.TabPageTools
        Main.ButtonSeqBuilder.PerformClick()
        Dim Builder = APEXApplication.My.MyProject.Forms.frmSequenceBuilder
        For Each NewModule In {"7 M144", "9 M156"}
            Builder.TextBoxAddModNum.Text = NewModule.Split(" ")(0)
            Builder.ComboBoxAddModType.SelectedItem = NewModule.Split(" ")(1)
            Builder.ButtonAddModule.PerformClick()
        Next

        ' Clicking the label tagged 1 selects sequence 1, whose events are read back below.
        Builder.SequenceClickHandler(Builder.FLPSequenceLabels.Controls.Cast(Of Label).First(Function(l) CInt(l.Tag) = 1), EventArgs.Empty)
        Builder.ProcessModuleClick("7")
        ' The tag "C,4,2" becomes slat C, slat number 2, pin 4, as the "C 2 4" fields below show.
        Builder.ProcessPinClick("C,4,2")
        Builder.TextBoxAddDelay.Text = "1.5"
        Builder.ButtonAddDelay.PerformClick()
        Builder.ProcessModuleClick("9")
        Builder.ProcessPinClick("C,4,2")

        Dim Events = Main.SequencesArray(1).SequenceEvents
        ' A delay event is stored with module 0, type "NA" and slat "A".
        Assert.Equal({"Fire Event 7 M144 C 2 4 0", "Delay 0 NA A 0 0 1.5", "Fire Event 9 M156 C 2 4 0"},
                     Events.Select(Function(e) String.Join(" ", e.EventType, e.ModNum, e.ModType, e.Slat, e.SlatNumber, e.Pin, e.DelayTime)))
        Dim Buttons = Builder.FLPLoadedSequence.Controls
        Assert.Equal({"Fire: M144 7-C-4", "Delay: 1.5 seconds", "Fire: M156 9-C-4"}, Buttons.Cast(Of Control).Select(Function(b) b.Text))

        ' Every message box raised in this block is answered Yes, and its text is kept in
        ' Messages.
        Using Boxes As New MessageBoxAnswerer(DialogResult.Yes)
            ' A lone decimal point passes the key filter but is no delay.
            Builder.TextBoxAddDelay.Text = "."
            Builder.ButtonAddDelay.PerformClick()
            ' Assert.Single also checks that exactly one box was shown.
            Assert.StartsWith("Enter delay time in seconds", Assert.Single(Boxes.Messages))

            ' Deleting module 7's cue leaves module 9's grid, on screen, as it was.
            Dim Pin9C4 As Control = Builder.ModuleDetailPanel.Controls.Cast(Of Control).First(Function(c) CStr(c.Tag) = "C,4,2")
            Dim Drawn = Pin9C4.BackgroundImage
            DirectCast(Buttons(0), Button).PerformClick()
            Builder.ButtonDeleteSeqItem.PerformClick()
            ' Assert.Same compares references, so module 9's pin image must not even be replaced.
            Assert.Same(Drawn, Pin9C4.BackgroundImage)

            ' The delay editor keeps the delay when given no number.
            DirectCast(Buttons(0), Button).PerformClick()
            Builder.DelayUpdateBox.Text = "."
            ' OnKeyPress is protected. Invoking it with Chr(13) acts as if Enter were pressed in
            ' the delay editor.
            GetType(TextBox).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(Builder.DelayUpdateBox, {New KeyPressEventArgs(Chr(13))})
            ' Events(0) is now the delay, and "." leaves its 1.5 unchanged.
            Assert.Equal(1.5F, Events(0).DelayTime)
            Assert.Equal("Delay: 1.5 seconds", Buttons(0).Text)

            ' Clearing the sequence drops the selection with the buttons.
            DirectCast(Buttons(1), Button).PerformClick()
            Builder.ButtonClearSeq.PerformClick()
            Builder.ProcessPinClick("C,4,2")
            DirectCast(Buttons(0), Button).PerformClick()
            ' The pin click after clearing adds one event, so clicking button 0 must select index
            ' 0 rather than the earlier selection.
            Assert.Equal(0, Builder.SelectedSequenceEvent)

            ' A key on an event button before any event is selected.
            Builder.SequenceClickHandler(Builder.FLPSequenceLabels.Controls.Cast(Of Label).First(Function(l) CInt(l.Tag) = 1), EventArgs.Empty)
            Buttons(0).Focus()
            ' Focus must sit inside the loaded-sequence panel before the PageDown key is sent. The
            ' test passes as long as the handler does not throw.
            Assert.True(Builder.FLPLoadedSequence.ContainsFocus)
            Builder.frmSequenceBuilder_KeyDown(Builder, New KeyEventArgs(Keys.Next))
        End Using
    End Sub

    <Fact>
    Public Sub ModuleSwapMovesTheCuesToAnUnusedModuleOnly()
        Dim Main = OpenShowOnToolsTab()
        ' Module A is chosen by its "# n Type: T" text. Module B is given by number and type.
        Main.ComboBoxModA.SelectedItem = "# 5 Type: M32"
        Main.TextBoxModNumB.Text = "12"
        Main.ComboBoxModBType.SelectedItem = "M32"

        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.ButtonModSwap.PerformClick()
            Main.ComboBoxModA.SelectedItem = "# 12 Type: M32"
            Main.TextBoxModNumB.Text = "7"
            ' Module 7 is already used by the show, so this second swap must be refused.
            Main.ButtonModSwap.PerformClick()
            Assert.Equal({"Module Swap Complete!" & vbCrLf & vbCrLf & "Change will be reflected in Continuity and Show Firing",
                          "Entered Module B is already a used module in the loaded Show File." & vbCrLf & vbCrLf & "Module swap was NOT executed."}, Boxes.Messages)
        End Using
        ' Module 5 is left empty ("NA"), 12 takes its type, and 7 keeps its own type.
        Assert.Equal({"NA", "M32", "M144"}, {5, 12, 7}.Select(Function(i) Main.ShowFileModules(i).ModuleType))
        ' Module 5's pin 10 cue now belongs to module 12.
        Assert.True(Main.ShowFileModules(12).CheckPinShowFile(10, 1))
        Assert.Equal(12, Main.ThisShowFile.FireSeries(0).FireEvents(0).ModuleNumber)
        ' The swap also rewrites the show file's first module entry.
        Assert.Equal({"12", "M32"}, Main.ThisShowFile.Modules(0).Take(2))
    End Sub

    <Fact>
    Public Sub AboutLabelOpensTheAboutBoxWithNameAndVersion()
        Dim Main = StartMainForm()
        APEXApplication.My.MyProject.Forms.APEXAboutBox = Nothing
        Main.TabControl1.SelectedTab = Main.TabPageTools

        ' A label has no PerformClick; OnClick raises its Click event as a mouse click does.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.LabelAbout, {EventArgs.Empty})

        Dim About = APEXApplication.My.MyProject.Forms.APEXAboutBox
        Assert.True(About.Visible)
        Assert.Equal("APEX Firing Software", About.LabelProductName.Text)
        ' The version shown is read from the application assembly.
        Assert.Equal("Version " & GetType(APEX_Firing_Software).Assembly.GetName().Version.ToString(), About.LabelVersion.Text)
    End Sub

    <Fact>
    Public Sub TestMusicPlaysFromTheStartTimePausesAndReportsTheEnd()
        Dim Music As String = Path.Combine(Path.GetTempPath(), "apex-test-3s.wav")
        ' The file lasts three seconds, so play started at second 2 reaches the end quickly.
        WriteSilentWav(Music, 3)
        ' The REM line of BaseScript is swapped for a music line that points at the file.
        Dim Main = OpenShow(BaseScript.Replace("REM,test show", "music," & Music) & Cues)
        Main.TabControl1.SelectedTab = Main.TabPageTools
        ' Only the time of day counts as the start time, 00:00:02. The date part plays no role.
        Main.SetTestMusicTime.Value = New DateTime(2006, 1, 29, 0, 0, 2)

        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.ButtonTMPlay.PerformClick()
            Assert.True(PumpUntil(Function() Main.LabelTestMusicPlayTime.Text = "00:00:02"))
            Main.ButtonTMPause.PerformClick()
            ' After pausing, the start time still reads 2 seconds.
            Assert.Equal(New TimeSpan(0, 0, 2), Main.SetTestMusicTime.Value.TimeOfDay)

            Main.ButtonTMPlay.PerformClick()
            ' Playing on from there runs to the end of the file, which is reported in a message
            ' box.
            Assert.True(PumpUntil(Function() Boxes.Messages.Contains("End of Music has been reached")))
        End Using
        ' The start-time picker is expected to be visible once play has stopped at the end.
        Assert.True(Main.SetTestMusicTime.Visible)
    End Sub

End Class
