Imports System.Linq
Imports APEXApplication

''' <summary>
''' Starts the program's main form as the program does, on a CIM bus that each test writes, and
''' loads show scripts into it as OpenShow_Click does once its file dialog has a file.
''' </summary>
Friend Module Program

    Friend ReadOnly CimLog As String = Path.Combine(Path.GetTempPath(), "apex-tests-cim.log")
    Private ReadOnly CimBus As String = Path.Combine(Path.GetTempPath(), "apex-tests-cim.txt")

    Friend Const BaseScript As String =
        "REM,test show" & vbLf &
        "area,Front,1" & vbLf &
        "area,Back,2" & vbLf &
        "caliber,3in" & vbLf &
        "caliber,Cake" & vbLf &
        "module,5,M32" & vbLf &
        "module,7,M144" & vbLf &
        "module,9,M156" & vbLf

    ''' <summary>Writes the stand-in CIM's bus file and empties its log.</summary>
    Friend Sub WriteBus(ByVal Bus As String)
        File.WriteAllText(CimBus, Bus)
        File.WriteAllText(CimLog, "")
        Environment.SetEnvironmentVariable("CIM_STUB_FILE", CimBus)
        Environment.SetEnvironmentVariable("CIM_STUB_LOG", CimLog)
    End Sub

    Friend Sub UnplugBus()
        File.Delete(CimBus)
    End Sub

    Friend Function CimLogLines() As String()
        Return File.ReadAllLines(CimLog)
    End Function

    ''' <summary>A fresh main form, shown, so that its Load handler has run.</summary>
    Friend Function StartMainForm() As APEX_Firing_Software
        APEXApplication.My.MyProject.Forms.APEX_Firing_Software = Nothing
        Dim Main As APEX_Firing_Software = APEXApplication.My.MyProject.Forms.APEX_Firing_Software
        Main.Show()
        Return Main
    End Function

    ''' <summary>
    ''' Opens a show script in a fresh main form: the two passes of OpenShow_Click over the file,
    ''' then what it does for a valid show.
    ''' </summary>
    Friend Function OpenShow(ByVal Script As String) As APEX_Firing_Software
        Dim Main As APEX_Firing_Software = StartMainForm()
        Dim ScriptFile As String = Path.Combine(Path.GetTempPath(), "apex-test.sho")
        File.WriteAllText(ScriptFile, Script)

        Main.ThisShowFile.FileName = ScriptFile
        Using MyReader As New FileIO.TextFieldParser(ScriptFile)
            MyReader.SetDelimiters(",")
            Do While Not MyReader.EndOfData
                Dim LineNumber As Integer = MyReader.LineNumber
                Main.ThisShowFile.processTextFile(MyReader.ReadFields(), LineNumber)
            Loop
        End Using
        Main.ThisShowFile.TextFile.AddRange(File.ReadAllLines(ScriptFile))

        If Main.ThisShowFile.checkIfValid Then Main.PopulateFilterAreaBox()
        Main.DrawModules()
        Main.EditScript.Visible = True
        Main.SaveShowFile.Visible = True
        Main.ClearScript.Visible = True
        Return Main
    End Function

    ''' <summary>A mono 8-bit .wav of the given length at 8000 samples a second.</summary>
    Friend Sub WriteSilentWav(ByVal FileName As String, ByVal Seconds As Integer)
        Using Writer As New BinaryWriter(File.Create(FileName))
            Dim DataSize As Integer = 8000 * Seconds
            Writer.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
            Writer.Write(36 + DataSize)
            Writer.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            Writer.Write(16)
            Writer.Write(CShort(1))     'PCM
            Writer.Write(CShort(1))     'mono
            Writer.Write(8000)          'sample rate
            Writer.Write(8000)          'byte rate
            Writer.Write(CShort(1))     'block align
            Writer.Write(CShort(8))     'bits per sample
            Writer.Write(Text.Encoding.ASCII.GetBytes("data"))
            Writer.Write(DataSize)
            Writer.Write(New Byte(DataSize - 1) {})
        End Using
    End Sub

    ''' <summary>Lets the form's timers tick until the condition holds or the time is up.</summary>
    Friend Function PumpUntil(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 5000) As Boolean
        Dim Clock As Stopwatch = Stopwatch.StartNew()
        Do Until Condition()
            If Clock.ElapsedMilliseconds > Milliseconds Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

End Module

''' <summary>
''' Answers each message box that the program opens, as the user at the screen would, and keeps its
''' text (read from the msgbox_text field of Mono's message box form) in Messages. Seen, if given,
''' is told each text before the box is answered.
''' </summary>
Friend Class MessageBoxAnswerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answer As DialogResult
    Private ReadOnly Seen As Action(Of String)
    Private WithEvents Answering As New Timer With {.Interval = 20}

    Public Sub New(ByVal Answer As DialogResult, Optional ByVal Seen As Action(Of String) = Nothing)
        Me.Answer = Answer
        Me.Seen = Seen
        Answering.Start()
    End Sub

    Private Sub Answering_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answering.Tick
        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Box.Modal And Box.DialogResult = DialogResult.None Then
                Messages.Add(CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box)))
                If Seen IsNot Nothing Then Seen(Messages.Last())
                Box.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answering.Dispose()
    End Sub
End Class
