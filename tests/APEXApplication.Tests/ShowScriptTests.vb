Imports System.Linq
Imports APEXApplication

Public Class ShowScriptTests

    <Fact>
    Public Sub OpenShowReadsCuesPinsAndClusterFireStrings()
        Dim Main = OpenShow(BaseScript &
            "1,3in,5,,10,00:00:01:00,Red Peony" & vbLf &
            "2,Cake,7,c,4,00:00:02:15,Blue Comet" & vbLf &
            "2,Cake,7,c,6,00:00:02:15,Blue Comet" & vbLf &
            "1,3in,9,m,12,00:00:03:00,Gold Willow")
        Dim Show = Main.ThisShowFile

        Assert.True(Show.checkIfValid)
        Assert.Empty(Show.ErrorList)
        ' Times are hours:minutes:seconds:frames at 30 frames a second: 00:00:02:15 is 2×30+15 =
        ' 75; the two 02:15 cues share a cluster, so three clusters hold four cues.
        Assert.Equal({30, 75, 90}, Show.FireSeries.ConvertAll(Function(c) c.FireFrame).ToArray())
        Assert.Equal(2, Show.FireSeries(1).FireEvents.Count)

        Dim M32 = DirectCast(Main.ShowFileModules(5), Modules.M32)
        Assert.True(M32.Pins(10).InShowFile)
        Assert.False(M32.Pins(9).InShowFile)
        ' Group 1 matches the area line ending in 1, so this pin's area is Front.
        Assert.Equal({"Front", "3in", "Red Peony"}, {M32.Pins(10).Area, M32.Pins(10).Caliber, M32.Pins(10).Effect})
        Dim M144 = DirectCast(Main.ShowFileModules(7), Modules.M144)
        ' Slat c is 3, so c4 and c6 are Pins(3,4) and Pins(3,6); their group 2 gives them Back.
        Assert.True(M144.Pins(3, 4).InShowFile And M144.Pins(3, 6).InShowFile)
        Assert.Equal("Back", M144.Pins(3, 6).Area)
        Assert.True(DirectCast(Main.ShowFileModules(9), Modules.M156).Pins(13, 12).InShowFile)

        ' Fire strings are built only by this call, after loading.
        Show.BuildFireStrings()
        Assert.Equal(Chr(132) & Chr(72) & Chr(2), Show.FireSeries(0).ClusterFireString)
        ' Both M144 cues select slat c; the first pin waits (0), the last fires the two (2).
        Assert.Equal(Chr(134) & Chr(77) & Chr(0) & Chr(134) & Chr(66) & Chr(0) &
                     Chr(134) & Chr(77) & Chr(0) & Chr(134) & Chr(68) & Chr(2), Show.FireSeries(1).ClusterFireString)
        Assert.Equal(10, Show.FireSeries(1).ClusterFireDelay)
        Assert.Equal(Chr(136) & Chr(87) & Chr(0) & Chr(136) & Chr(74) & Chr(2), Show.FireSeries(2).ClusterFireString)
    End Sub

    ''' <summary>
    ''' Group 3 has no area, 6in and module 6 are undeclared, an M32 takes no slat, n is refused on
    ''' an M144, pin 33 is past an M32 and 13 past an M156, and 01:29 is 59 frames, one frame
    ''' earlier than the 60 before it.
    ''' </summary>
    <Theory>
    <InlineData("3,3in,5,,10,00:00:01:00,X", "Error on line 9: Group Number is not valid")>
    <InlineData("1,6in,5,,10,00:00:01:00,X", "Error on line 9: Caliber is not valid")>
    <InlineData("1,3in,6,,10,00:00:01:00,X", "Error on line 9: Module Number is not valid")>
    <InlineData("1,3in,5,a,10,00:00:01:00,X", "Error on line 9: Invalid Slat Value for M32")>
    <InlineData("1,3in,7,n,4,00:00:01:00,X", "Error on line 9: Invalid Slat Value for M144")>
    <InlineData("1,3in,5,,33,00:00:01:00,X", "Error on line 9: Invalid Pin Value for M32")>
    <InlineData("1,3in,9,m,13,00:00:01:00,X", "Error on line 9: Invalid Pin Value for M144/M156")>
    <InlineData("1,3in,5,,1,00:00:02:00,X|1,3in,5,,2,00:00:01:29,X", "Error on line 10: Invalid Fire Time: either out of sequence, or too close to previous time")>
    Public Sub ScriptRuleBreaksMakeTheShowInvalid(ByVal FireLines As String, ByVal Expected As String)
        ' A | in the data splits two cue lines.
        Dim Show = OpenShow(BaseScript & FireLines.Replace("|", vbLf)).ThisShowFile

        Assert.False(Show.checkIfValid)
        Assert.Contains(Expected, Show.ErrorList)
    End Sub

    <Theory>
    <InlineData("7,c,4")>
    <InlineData("5,,10")>
    Public Sub RepeatCueIsOnlyAWarning(ByVal Cue As String)
        ' The same module and pin are cued twice, at different times.
        Dim Show = OpenShow(BaseScript &
            "1,3in," & Cue & ",00:00:01:00,Red Peony" & vbLf &
            "1,3in," & Cue & ",00:00:02:00,Red Peony").ThisShowFile

        Assert.True(Show.checkIfValid)
        Assert.True(Show.isWarnings)
        ' Only the second cue's line is flagged, and the show stays valid.
        Assert.Equal("WARNING on line 10: This is a repeat cue.  This is allowed, but warning provided in case this was unintentional.", Assert.Single(Show.ErrorList))
    End Sub

    <Fact>
    Public Sub SaveWritesTheLoadedScriptBackToItsFile()
        Dim Main = OpenShow(BaseScript & "1,3in,5,,10,00:00:01:00,Red Peony")
        ' Lines added to TextFile are what Save writes back.
        Main.ThisShowFile.TextFile.Add("REM,saved")

        Using Boxes As New MessageBoxAnswerer(DialogResult.OK)
            Main.SaveShowFile.PerformClick()
            ' Save warns before overwriting, then confirms.
            Assert.Equal({"Currently loaded .sho file will be overwritten.", "File successfully saved."}, Boxes.Messages)
        End Using
        ' The file holds the loaded lines unchanged plus the added one.
        Assert.Equal((BaseScript & "1,3in,5,,10,00:00:01:00,Red Peony" & vbLf & "REM,saved").Split(vbLf), File.ReadAllLines(Main.ThisShowFile.FileName))
    End Sub

    <Fact>
    Public Sub ClearScriptReturnsTheFormToItsStartState()
        Dim Main = OpenShow(BaseScript & "1,3in,5,,10,00:00:01:00,Red Peony")

        Main.ClearScript.PerformClick()

        Assert.False(Main.ThisShowFile.checkIfValid)
        Assert.Empty(Main.ThisShowFile.FireSeries)
        ' Clearing resets the module slots the script had filled back to NA.
        Assert.Equal("NA", Main.ShowFileModules(5).ModuleType)
        Assert.False(Main.EditScript.Visible Or Main.SaveShowFile.Visible Or Main.ClearScript.Visible)
        Assert.True(Main.ScriptMessageBox.Visible)
        Assert.Equal("Click the ""Open Show File"" button if you would like to open a .SHO file.", Main.ScriptMessageBox.Items(0))
    End Sub

    <Fact>
    Public Sub EditScriptShowsTheScriptAndItsErrors()
        ' A fresh editor instance, so the text read below comes from this script.
        APEXApplication.My.MyProject.Forms.frmScriptEditor = Nothing
        Dim Main = OpenShow(BaseScript & "1,6in,5,,10,00:00:01:00,X")

        Main.EditScript.PerformClick()
        ' After a second click the editor must still be shown.
        Main.EditScript.PerformClick()

        Dim Editor = APEXApplication.My.MyProject.Forms.frmScriptEditor
        Assert.True(Editor.Visible)
        ' The editor's text ends in an empty line after the script's last line.
        Assert.Equal((BaseScript & "1,6in,5,,10,00:00:01:00,X" & vbLf).Split(vbLf), Editor.txtEditScript.Lines)
        Assert.Equal({"Error on line 9: Caliber is not valid"}, Editor.showErrors.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub MusicLineEndsTheShow()
        ' The upper-case .WAV extension must be accepted as music.
        Dim Music As String = Path.Combine(Path.GetTempPath(), "apex-test-2s.WAV")
        WriteSilentWav(Music, 2)

        Dim Show As ShowFile
        ' If the .WAV were refused, answering No to choosing another file keeps the test from waiting.
        Using Boxes As New MessageBoxAnswerer(DialogResult.No)
            Show = OpenShow(BaseScript.Replace("REM,test show", "music," & Music) &
                "1,3in,5,,1,00:00:01:00,Inside" & vbLf &
                "1,3in,5,,2,00:00:03:00,Past the end").ThisShowFile
        End Using

        ' Two seconds at 30 frames a second is 60 frames.
        Assert.Equal(60, Show.MusicDurationFrames)
        Assert.Equal("Error on line 10: Invalid Fire Time: fire time is after end of music", Assert.Single(Show.ErrorList))
        ' Only the cue inside the music enters FireSeries.
        Assert.Single(Show.FireSeries(0).FireEvents)
    End Sub

End Class
