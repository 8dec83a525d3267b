Public Module Showfilereader

    ''' <summary>
    ''' Maximum fire events in one cluster, checked when a cue joins an existing cluster.
    ''' </summary>
    Private Const ClusterFireEventLimit As Integer = 20


    ''' <summary>
    ''' One parsed show script. isValid starts True and is cleared by CreateError.
    ''' </summary>
    Public Class ShowFile
        Public FileName As String
        Public Remarks As New List(Of String)
        Public Music As String
        Public CommPort As Integer
        Public Areas As New List(Of String())
        Public Calibers As New List(Of String)
        Public Modules As New List(Of String())
        Public TextFile As New List(Of String)
        Public isValid As Boolean = True
        Public isWarnings As Boolean = False
        Public ErrorList As New List(Of String)
        Public FireSeries As New List(Of FireCluster)
        Public MusicDurationFrames As Integer = 0
        ''' <summary>
        ''' -1 lets a first cue at frame 0 pass the ordering check, because 0 &lt; -1 + 1 is false.
        ''' </summary>
        Private LastFireFrame As Integer = -1
        ''' <summary>
        ''' Starts at -1 and is incremented as each cluster is added, so it always indexes the last
        ''' entry of FireSeries.
        ''' </summary>
        Private LastFireClusterIndex As Integer = -1

        'Advised (internally, if 'SELF' selected), firing time minimums.  Assumes 'mixed' modules may be present, and will handle each appropriately.
        Const PrimaryModInitialDelay As Integer = 6 'frames: 0 means fire can be sent in same frame as first BD fire protocol.  1 means delay of one frame is required first BD fire protocol, etc.
        ''' <summary>
        ''' Added once per simultaneous cue beyond the first on the busiest module.
        ''' </summary>
        Const PrimaryPerCueDelay As Integer = 4 'frames-delay per additional cue in this fire line, when 'clustering' is enabled
        Const SubsequentPerCueDelay As Integer = 0 'frames-delay per charge when firing any module using alphanum serial protocol.  Theoretically each char requires 1 frame, rounded up.
        Const M32SimultaneousCueLimit As Integer = 8 'just a check for the input file fire line
        Const M144SimultaneousCueLimit As Integer = 8 'just a check for the input file fire line

        
        ''' <summary>
        ''' Builds FireCluster strings after FireSeries generated.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BuildFireStrings()

            ' Run this only once FireSeries is complete. Each cluster's string and delay depend on
            ' the final pin states held in ShowFileModules.
            For Each c As FireCluster In FireSeries
                c.ClusterFireString = c.BuildClusterFireString()


            Next

        End Sub


        ''' <summary>
        ''' Basic check if selected music file is a valid file, and a wav
        ''' </summary>
        ''' <param name="MusicFile"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function MusicFileCheck(ByRef MusicFile) As Integer
            If IO.File.Exists(MusicFile) Then 'check the music file exists
                If LCase(Strings.Right(MusicFile, 3)) = "wav" Then      'check for WAV extension

                    Me.Music = MusicFile

                    Dim objPlayer = New WMPLib.WindowsMediaPlayer()
                    Dim objMedia As WMPLib.IWMPMedia

                    objMedia = objPlayer.newMedia(Music)
                    ' Duration in seconds times 30 frames. For example, 125.5 s gives 3765.
                    Me.MusicDurationFrames = CInt(objMedia.duration * 30)

                    Return 1
                Else
                    Return 2
                End If
            Else
                Return 3
            End If

        End Function

        ''' <summary>
        ''' Handles one split line of the script. It always returns True, and results go to isValid,
        ''' isWarnings and ErrorList. Area, caliber and module lines must come before the fire lines
        ''' that use them.
        ''' </summary>
        Public Function processTextFile(ByVal currentLine() As String, ByVal lineNumber As Integer) As Boolean

            Dim currentArea(2) As String
            Dim AreaCheck As String
            Dim CaliberCheck As String
            Dim EffectCheck As String
            Dim tempModules(2) As String
            Dim tempModuleType As String
            Dim findasuccesscueentry As Boolean = False
            Dim MusicSuccess As Integer
            Dim tempFireLine As New FireEvent
            Dim tempCluster As New FireCluster
            Dim musicupdate As MsgBoxResult
            Dim tempModulePin As Integer

            Dim DoesModuleNumberExist As Boolean = False


            Select Case currentLine(0)
                Case "REM"
                    Remarks.Add(currentLine(1))

                Case "music" 'select music
                    Dim iterate As Boolean = False
                    ' Repeats until the file checks out or the user answers No. A file chosen in
                    ' the dialog replaces currentLine(1) and is checked again. Cancelling the
                    ' dialog asks again.
                    Do Until iterate = True
                        MusicSuccess = MusicFileCheck(currentLine(1)) 'check that selected file is .wav  MusicSuccess: 2=not a wav file, 1=valid and is wav, 3=does not exist
                        Select Case MusicSuccess
                            Case 1
                                iterate = True
                            Case 2, 3
                                musicupdate = MsgBox("Music File is not valid.  Would you like to manually select Music File?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Load Music File?")
                                If musicupdate = MsgBoxResult.No Then
                                    If MusicSuccess = 2 Then 'if a valid file but not a .wav file, create error
                                        CreateError("Error on line " & lineNumber & ": Music file is not a .wav file")
                                    ElseIf MusicSuccess = 3 Then
                                        CreateError("Error on line " & lineNumber & ": Music file does not exist")
                                    End If
                                    iterate = True
                                Else
                                    Dim openFileDialog1 As New OpenFileDialog()
                                    openFileDialog1.Filter = "WAV Music Files (*.wav)|*.wav"
                                    If openFileDialog1.ShowDialog() = DialogResult.OK Then
                                        currentLine(1) = openFileDialog1.FileName
                                    End If
                                End If
                            Case 0 'MusicSuccess=0 means no music selected (or no music line)
                                CreateError("Error on line " & lineNumber & ": Music File is not valid")
                        End Select
                    Loop

                Case "comm" 'select Comm Port
                    Try
                        ' A bad comm value is only a warning. Neither isValid nor isWarnings is
                        ' changed.
                        Me.CommPort = Convert.ToInt32(currentLine(1))
                    Catch ex As Exception
                        ErrorList.Add("WARNING on line " & lineNumber & ": Invalid Comm port.  Only a warning since COM ports are now replaced by USB.")
                    End Try

                Case "area" 'area - used to add letters and numbers
                    currentArea(0) = currentLine(2) 'Area Group number
                    currentArea(1) = currentLine(1) 'Area name
                    findasuccesscueentry = False

                    ' A line is rejected when either its name or its group number is already used.
                    ' The first definition is kept.
                    For Each x In Areas
                        If currentArea(0) = x(0) Or currentArea(1) = x(1) Then
                            findasuccesscueentry = True
                        End If
                    Next
                    If findasuccesscueentry = False Then
                        Areas.Add(currentArea)
                    Else
                        CreateError("Error on line " & lineNumber & ": Area Name or Group Number not unique")
                    End If

                Case "caliber" 'caliber - used to add caliber
                    findasuccesscueentry = False
                    For Each x In Calibers
                        If x = currentLine(1) Then
                            findasuccesscueentry = True
                        End If
                    Next
                    If findasuccesscueentry = False Then
                        Calibers.Add(currentLine(1))
                    Else
                        CreateError("Error on line " & lineNumber & ": Caliber is not unique")
                    End If

                Case "module" 'module - used to define  "[#] [ModuleType]" as in "3 M32"

                    Dim moduleNumberStr As String

                    Try
                        moduleNumberStr = Convert.ToInt32(currentLine(1))

                        ' A range error does not stop the type lookup and registration below.
                        If moduleNumberStr < 1 Or moduleNumberStr > 128 Then
                            CreateError("Error on line " & lineNumber & ": Module Number out of range (1-128)")
                        End If

                        findasuccesscueentry = False
                        For Each x In Modules
                            ' Uniqueness is tested on the module number as written, not on its
                            ' converted value.
                            If x(0) = currentLine(1) Then 'use this to just see if it exists in the 1st element of any 2ple in modules.  If so findasuccessentry=true
                                findasuccesscueentry = True
                            End If
                        Next

                        If findasuccesscueentry = False Then
                            ' Only the match is upper-cased. tempModules(1) keeps the original
                            ' text, so later type tests upper-case it again.
                            tempModuleType = currentLine(2).ToUpper


                            Select Case tempModuleType
                                Case "M32"
                                    ' The slot for this module number holds the module object.
                                    ' Fire lines later set pins on it, and BuildClusterFireString
                                    ' reads its type and pin states.
                                    APEX_Firing_Software.ShowFileModules(CInt(moduleNumberStr)) = New Modules.M32

                                    'Module number and type are stored in 2ple called tempModules,
                                    tempModules(0) = currentLine(1)
                                    tempModules(1) = currentLine(2)
                                    'tempModules added to Modules (a list of arrays), like [["1", "M32"],["#", "MODTYPE"]]
                                    Me.Modules.Add(tempModules)

                                Case "M144"
                                    APEX_Firing_Software.ShowFileModules(CInt(moduleNumberStr)) = New Modules.M144

                                    'Module number and type are stored in 2ple called tempModules,
                                    tempModules(0) = currentLine(1)
                                    tempModules(1) = currentLine(2)
                                    'tempModules added to Modules (a list of arrays), like [["1", "M32"],["#", "MODTYPE"]]
                                    Me.Modules.Add(tempModules)

                                Case "M156"
                                    APEX_Firing_Software.ShowFileModules(CInt(moduleNumberStr)) = New Modules.M156

                                    'Module number and type are stored in 2ple called tempModules,
                                    tempModules(0) = currentLine(1)
                                    tempModules(1) = currentLine(2)
                                    'tempModules added to Modules (a list of arrays), like [["1", "M32"],["#", "MODTYPE"]]
                                    Me.Modules.Add(tempModules)

                                Case Else
                                    CreateError("Error on line " & lineNumber & ": Module Type is invalid")
                            End Select

                        Else
                            CreateError("Error on line " & lineNumber & ": Module Number is not unique")
                        End If

                    Catch ex As Exception
                        CreateError("Error on line " & lineNumber & ": Invalid Module Number")
                    End Try

                ' Fire line fields: 0 group number, 1 caliber, 2 module number, 3 slat, 4 pin, 5
                ' time "hh:mm:ss:ff", 6 effect. Every check below runs even after an earlier one
                ' fails, so one line can report several errors. LineDataValidity alone decides
                ' whether the cue is stored.
                Case Else 'FIRE STATEMENT
                    Dim digitcheck As Integer
                    Dim DoesAreaExist As Boolean = False
                    Dim DoesCaliberExist As Boolean = False
                    Dim FireModuleNumber As String
                    Dim FireModuleType As String = ""
                    CaliberCheck = "Caliber error"
                    AreaCheck = "Area error"
                    EffectCheck = "Effect error"
                    Dim LineDataValidity As Boolean = True

                    'Fire check of line data begins here.


                    'Test the area group number
                    Try
                        digitcheck = Convert.ToInt32(currentLine(0)) 'grabs Group Number from input file
                        DoesAreaExist = True
                        'If Group number from input file matches that which is defined above, clear DoesAreaExist
                        For Each x In (Areas)
                            If digitcheck = Convert.ToDouble(x(0)) Then
                                AreaCheck = x(1)
                                DoesAreaExist = False
                            End If
                        Next
                        If DoesAreaExist = True Then
                            LineDataValidity = False
                            CreateError("Error on line " & lineNumber & ": Group Number is not valid")
                        End If
                    Catch ex As Exception
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or invalid Group Number")
                    End Try


                    'Test caliber
                    Try
                        DoesCaliberExist = True
                        For Each x As String In Calibers
                            ' Calibers match exactly, including case.
                            If String.Equals(currentLine(1), x) Then
                                CaliberCheck = currentLine(1)
                                DoesCaliberExist = False
                            End If
                        Next

                        If DoesCaliberExist = True Then
                            LineDataValidity = False
                            CreateError("Error on line " & lineNumber & ": Caliber is not valid")
                        End If
                    Catch ex As Exception
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or invalid Caliber")
                    End Try


                    'Test Module number (goes back to predefined list from the module definitions, above)
                    Try
                        ' The converted number is compared as text, so "03" in a fire line matches
                        ' a module defined as "3".
                        FireModuleNumber = Convert.ToInt32(currentLine(2))
                        FireModuleType = ""
                        DoesModuleNumberExist = True
                        For Each x In (modules)
                            If FireModuleNumber = x(0) Then
                                DoesModuleNumberExist = False
                                FireModuleType = x(1)
                            End If
                        Next
                        If DoesModuleNumberExist = True Then
                            LineDataValidity = False
                            CreateError("Error on line " & lineNumber & ": Module Number is not valid")
                        End If
                    Catch ex As Exception
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or invalid Module Number")
                    End Try


                    'Test Slats, based on used Modtype.  Code will need to be modified if more slats or modules are added.
                    Try
                        ' If the module number was not found, FireModuleType is empty. Neither
                        ' the slat nor the pin checks then match any case.
                        Select Case FireModuleType.ToUpper
                            Case "M32"
                                ' An M32 needs an empty slat field. An M144 takes one letter a–l
                                ' and an M156 one letter a–m.
                                If currentLine(3).Length <> 0 Then
                                    LineDataValidity = False
                                    CreateError("Error on line " & lineNumber & ": Invalid Slat Value for M32")
                                End If
                            Case "M144"
                                If currentLine(3).Length <> 1 Or Not System.Text.RegularExpressions.Regex.IsMatch(currentLine(3).ToLower, "[a-l]") Then
                                    LineDataValidity = False
                                    CreateError("Error on line " & lineNumber & ": Invalid Slat Value for M144")
                                End If
                            Case "M156"
                                If currentLine(3).Length <> 1 Or Not System.Text.RegularExpressions.Regex.IsMatch(currentLine(3).ToLower, "[a-m]") Then
                                    LineDataValidity = False
                                    CreateError("Error on line " & lineNumber & ": Invalid Slat Value for M156")
                                End If
                        End Select
                    Catch ex As Exception
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or invalid Slat Value")
                    End Try


                    'Test Pin Values
                    Try
                        tempModulePin = Convert.ToInt32(currentLine(4))
                        Select Case FireModuleType.ToUpper
                            Case "M32"
                                If tempModulePin < 1 Or tempModulePin > 32 Then
                                    LineDataValidity = False
                                    CreateError("Error on line " & lineNumber & ": Invalid Pin Value for M32")
                                End If
                            Case "M144", "M156"
                                ' M144 and M156 pins are numbered 1–12 within each slat.
                                If tempModulePin < 1 Or tempModulePin > 12 Then
                                    LineDataValidity = False
                                    CreateError("Error on line " & lineNumber & ": Invalid Pin Value for M144/M156")
                                End If
                        End Select
                    Catch ex As Exception
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or invalid Pin Value")
                    End Try


                    'Test Time Validity
                    Try
                        ' Correct format for a fire time is "hh:mm:ss:ff"
                        If Not System.Text.RegularExpressions.Regex.IsMatch(currentLine(5), "[0-9][0-9][:][0-5][0-9][:][0-5][0-9][:][0-2][0-9]") Then
                            LineDataValidity = False
                            CreateError("Error on line " & lineNumber & ": Malformed data or invalid Fire Time")
                        End If
                    Catch ex As Exception
                        'This catches errors from calling the function System.Text.RegularExpressions.Regex.IsMatch(). 
                        'When this is reached, something strange is happening.
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or invalid Fire Time")
                    End Try


                    'Test Effect - check defaults, then just create the line statement which is the 7th data entry
                    Try
                        If String.IsNullOrEmpty(currentLine(3)) Then 'currentLine(3) = Slat 
                            ' An empty slat becomes "a" so that Convert.ToChar below does not
                            ' throw. An M32 cue still stores Nothing as its slat, so the repeat
                            ' check below leaves the slat out for an M32.
                            currentLine(3) = "a" 'assign 'a' as slat place holder for all types of modules in the Event for showfilesmade before boolean migration
                        End If


                        'Test if module/slat/pin has already been used in the show --> then give a repeat cue warning
                        For Each clust In FireSeries
                            For Each i In clust.FireEvents

                                ' A repeat of module, slat and pin anywhere earlier in the show is
                                ' only a warning and leaves isValid alone. A slat longer than one
                                ' character makes Convert.ToChar throw, which rejects the line.
                                If Convert.ToInt32(currentLine(2)) = i.ModuleNumber And (Convert.ToChar(currentLine(3).ToLower) = i.Slat Or FireModuleType.ToUpper = "M32") And Convert.ToInt32(currentLine(4)) = i.Pin Then

                                    ErrorList.Add("WARNING on line " & lineNumber & ": This is a repeat cue.  This is allowed, but warning provided in case this was unintentional.")
                                    isWarnings = True

                                End If
                            Next
                        Next

                    Catch ex As Exception
                        LineDataValidity = False
                        CreateError("Error on line " & lineNumber & ": Malformed data or Pin not unique")
                    End Try

                    If LineDataValidity = True Then

                        tempFireLine.GroupNumber = CInt(currentLine(0))
                        tempFireLine.Caliber = currentLine(1)
                        tempFireLine.ModuleNumber = CByte(currentLine(2))
                        If FireModuleType.ToUpper = "M32" Then
                            tempFireLine.Slat = Nothing
                        Else
                            tempFireLine.Slat = currentLine(3).ToLower
                        End If
                        tempFireLine.Pin = CByte(currentLine(4))

                        ' 30 frames per second: 108000 frames per hour and 1800 per minute. For
                        ' example, "00:01:02:15" gives 1800 + 60 + 15 = 1875.
                        tempFireLine.FireFrame = CInt(Convert.ToInt32(Strings.Left(currentLine(5), 2)) * 108000 +
                         Convert.ToInt32(Strings.Mid(currentLine(5), 4, 2)) * 1800 +
                         Convert.ToInt32(Strings.Mid(currentLine(5), 7, 2)) * 30 +
                         (Convert.ToInt32(Strings.Right(currentLine(5), 2))))
                        tempFireLine.FireTime = currentLine(5)
                        tempFireLine.Effect = currentLine(6)




                        EffectCheck = tempFireLine.Effect

                        ' A cue at the same frame as the last stored cue joins the cluster at
                        ' LastFireClusterIndex. Only cues with a strictly later frame open a new
                        ' cluster.
                        If tempFireLine.FireFrame = LastFireFrame Then 'if firetime does match the last one, add to the current FireCluster
                            ' The cap counts fire events already stored in the cluster. The 21st
                            ' cue at one frame is rejected.
                            If FireSeries(LastFireClusterIndex).TotalFireEvents >= ClusterFireEventLimit Then
                                LineDataValidity = False
                                CreateError("Error on line " & lineNumber & ": Exceeded limit of " & ClusterFireEventLimit & " modules firing cues at the same Fire Time.")
                                'check if 'too many events happening in the same frame'
                            Else
                                ' Counts earlier cues of the same module in this cluster. The
                                ' count reaching 8 rejects the new cue, so at most 8 cues per
                                ' module can share a frame. An M144 also requires every such cue
                                ' to use the same slat. An M156 allows only one cue per frame.
                                Dim SimultaneousDuplicateCueCount As Integer = 0 'checks if its already happening in the cluster, and within number of simultaneous cues limit
                                For Each f In FireSeries(LastFireClusterIndex).FireEvents
                                    If f.ModuleNumber = tempFireLine.ModuleNumber Then
                                        'IF THE EXACT SAME PIN OF THE EXACT SAME MODULE GETS A SHOW CUE TWICE AT THE SAME TIME THEN
                                        'GIVE AN ERROR

                                        Select Case FireModuleType.ToUpper
                                            Case "M32"
                                                If f.Pin = tempFireLine.Pin Then 'Check if assigning two cues to the same M32 output
                                                    LineDataValidity = False
                                                    CreateError("Error on line " & lineNumber & ": Firing of the same cue twice at the same fire time not allowed.")
                                                    Exit For
                                                Else

                                                    SimultaneousDuplicateCueCount += 1

                                                    'IF SIMULTANEOUS CUES IN A MODULE EXCEED THE ALLIED SIMULTANEOUS LIMIT INSTITUTE A FAILURE 
                                                    If SimultaneousDuplicateCueCount >= M32SimultaneousCueLimit Then
                                                        LineDataValidity = False
                                                        CreateError("Error on line " & lineNumber & ": Firing of multiple cues from the same M32 module at the same time limited to " & M32SimultaneousCueLimit & " cues.  Limit exceeded.")
                                                        Exit For
                                                    End If

                                                End If
                                            Case "M144"
                                                If f.Slat = tempFireLine.Slat Then
                                                    If f.Pin = tempFireLine.Pin Then 'Check if assigning two cues to the same M144 output
                                                        LineDataValidity = False
                                                        CreateError("Error on line " & lineNumber & ": Firing of the same cue twice at the same fire time not allowed.")
                                                        Exit For
                                                    Else

                                                        SimultaneousDuplicateCueCount += 1
                                                        'IF SIMULTANEOUS CUES TO A MODULE EXCEED THE ALLIED SIMULTANEOUS LIMIT INSTITUTE A FAILURE 
                                                        If SimultaneousDuplicateCueCount >= M144SimultaneousCueLimit Then
                                                            LineDataValidity = False
                                                            CreateError("Error on line " & lineNumber & ": Firing of multiple cues from the same M144 module at the same fire time limited to " & M144SimultaneousCueLimit & " cues.  Limit exceeded.")
                                                            Exit For
                                                        End If


                                                    End If
                                                Else
                                                    LineDataValidity = False
                                                    CreateError("Error on line " & lineNumber & ": All cues fired from the same M144 module at the same time must be from the same slat.  Simultaneous firing from two different slats not allowed.")
                                                    Exit For
                                                End If

                                            Case "M156"
                                                LineDataValidity = False
                                                CreateError("Error on line " & lineNumber & ": Firing of multiple cues from the same M156 module at the same Fire Time not allowed.")
                                        End Select
                                    End If
                                Next
                            End If
                        Else
                            ' Since equal frames were handled above, this rejects any frame
                            ' earlier than the last stored one. Fire lines must therefore appear
                            ' in time order.
                            If tempFireLine.FireFrame < (LastFireFrame + 1) Then 'if firetime is earlier than the last one...
                                LineDataValidity = False
                                CreateError("Error on line " & lineNumber & ": Invalid Fire Time: either out of sequence, or too close to previous time")
                            ElseIf MusicDurationFrames = 0 Or tempFireLine.FireFrame <= MusicDurationFrames Then
                                ' A cue after the end of the music opens no cluster; it is
                                ' rejected below.

                                tempCluster.FireFrame = tempFireLine.FireFrame
                                FireSeries.Add(tempCluster)
                                LastFireClusterIndex += 1
                            End If

                            'and lastly verify that this fire line is not past the music end time (if there is music and duration determined).  Otherwise allows input of duplicate lines w/ different times, which would confuse things...
                            If MusicDurationFrames <> 0 And tempFireLine.FireFrame > MusicDurationFrames Then
                                LineDataValidity = False
                                CreateError("Error on line " & lineNumber & ": Invalid Fire Time: fire time is after end of music")
                            End If
                        End If
                    End If


                    ' Rejected lines change neither LastFireFrame nor any module pin state.
                    If LineDataValidity = True Then


                        Select Case FireModuleType.ToUpper
                            Case "M32"
                                APEX_Firing_Software.ShowFileModules(CInt(tempFireLine.ModuleNumber)).SetShowFilePin(tempFireLine.Pin, 1)
                                APEX_Firing_Software.ShowFileModules(CInt(tempFireLine.ModuleNumber)).SetShowPinAreaCaliberEffect(AreaCheck, CaliberCheck, EffectCheck, tempFireLine.Pin, 1)
                            Case "M144"
                                ' Asc of the lowercase slat minus 96 turns a letter into a slat
                                ' number: "a" gives 1 and "c" gives 3.
                                APEX_Firing_Software.ShowFileModules(CInt(tempFireLine.ModuleNumber)).SetShowFilePin(tempFireLine.Pin, Asc(tempFireLine.Slat.ToString.ToLower) - 96)
                                APEX_Firing_Software.ShowFileModules(CInt(tempFireLine.ModuleNumber)).SetShowPinAreaCaliberEffect(AreaCheck, CaliberCheck, EffectCheck, tempFireLine.Pin, Asc(tempFireLine.Slat.ToString.ToLower) - 96)
                            Case "M156"
                                APEX_Firing_Software.ShowFileModules(CInt(tempFireLine.ModuleNumber)).SetShowFilePin(tempFireLine.Pin, Asc(tempFireLine.Slat.ToString.ToLower) - 96)
                                APEX_Firing_Software.ShowFileModules(CInt(tempFireLine.ModuleNumber)).SetShowPinAreaCaliberEffect(AreaCheck, CaliberCheck, EffectCheck, tempFireLine.Pin, Asc(tempFireLine.Slat.ToString.ToLower) - 96)

                        End Select

                        ' Kept in step with FireEvents.Count, which is what the per-cluster cap
                        ' reads.
                        FireSeries(LastFireClusterIndex).TotalFireEvents += 1
                        FireSeries.Item(LastFireClusterIndex).FireEvents.Add(tempFireLine) 'put this fire line data in the fire line
                        LastFireFrame = tempFireLine.FireFrame 'do after current working value 'LastFireFrame' is checked/tested against

                    End If
            End Select

            Return True


        End Function


        ''' <summary>
        ''' Needs at least one area, caliber and module and no recorded error. It can only keep or
        ''' clear isValid, never set it back to True.
        ''' </summary>
        Public Function checkIfValid() As Boolean
            If Me.Areas.Count > 0 And Me.Calibers.Count > 0 And Me.Modules.Count > 0 Then
                If Me.isValid = True Then
                    Me.isValid = True
                    Return True
                Else
                    Me.isValid = False
                    Return False
                End If
            Else
                Me.isValid = False
                Return False
            End If

        End Function


        ''' <summary>
        ''' Every error clears isValid. Warnings are added straight to ErrorList instead so that
        ''' isValid is unaffected.
        ''' </summary>
        Public Function CreateError(ByVal message As String) As Boolean

            isValid = False
            ErrorList.Add(message)
            Return True
        End Function

        ''' <summary>
        ''' One accepted cue. Slat is Nothing for an M32.
        ''' </summary>
        Public Class FireEvent


            Public GroupNumber As Integer
            Public Caliber As String
            Public ModuleNumber As Byte
            Public Slat As Char 'maybe this is called 'side' for m-11 modules
            Public Pin As Byte
            Public FireFrame As Integer = 0
            Public FireTime As String
            Public Effect As String

        End Class
        ''' <summary>
        ''' Cues sharing one FireFrame, kept in file order. That order sets the order of commands in
        ''' ClusterFireString.
        ''' </summary>
        Public Class FireCluster ' 'Grouping' of fire events, which all start at the same frame
            Public FireEvents As New List(Of FireEvent)
            Public TotalFireEvents As Integer = 0
            Public FireFrame As Integer = 0
            Public ClusterFireString As String = ""
            Public ClusterFireDelay As Integer = 0

            ''' <summary>
            ''' Reads module types and pin-enabled state from ShowFileModules. It therefore gives
            ''' correct results only after every module and fire line of the show has been
            ''' processed. It sets ClusterFireDelay as a side effect and returns an empty string
            ''' when no cue in the cluster is enabled.
            ''' </summary>
            Public Function BuildClusterFireString() As String
                Dim FireString As String = ""

                '''Determine max number of simultaneous pin-cue firings from each module, after ruling out first pin-cue firing in each module (which doesn't require primary delays)
                'The max simultaneous firings that are assessed delay for are tracked here, broken down by module.  The maximum seen (possibly minus 1, any module's first cue firing does not need 'primary' delay) will be applied as an 'equivalent number of simultaneous primary delays' for the whole cluster.
                Dim moduleSimultaneousMaxFiringCountsList(129) As Integer 'index zero not used, Modules range from 1-128

                ' Only pins that ShowFileModules reports as enabled are counted. Disabled pins are
                ' also left out of the fire string below, so both loops must use the same enabled
                ' test.
                For Each i In Me.FireEvents 'For M32 modules, this should add a count of 1 to it

                    If APEX_Firing_Software.ShowFileModules(i.ModuleNumber).ModuleType = "M32" Then

                        If APEX_Firing_Software.ShowFileModules(i.ModuleNumber).CheckPinEnabled(i.Pin, 1) Then
                            moduleSimultaneousMaxFiringCountsList(i.ModuleNumber) += 1
                        End If

                    ElseIf APEX_Firing_Software.ShowFileModules(i.ModuleNumber).ModuleType = "M144" Or APEX_Firing_Software.ShowFileModules(i.ModuleNumber).ModuleType = "M156" Then
                        'find what the slat is in terms of what byte/number the slat is 
                        Dim slatbyte As Byte = 0
                        ' The slat letter is matched case-insensitively against
                        ' SlatHeadingValues(0..12), and slatbyte is the index + 1. If nothing
                        ' matches, slatbyte stays 0.
                        For SlatIndex As Integer = 0 To 12 Step 1
                            If String.Compare(i.Slat, APEX_Firing_Software.SlatHeadingValues(SlatIndex), True) = 0 Then
                                slatbyte = SlatIndex + 1
                                Exit For
                            End If
                        Next

                        If APEX_Firing_Software.ShowFileModules(i.ModuleNumber).CheckPinEnabled(i.Pin, slatbyte) Then
                            moduleSimultaneousMaxFiringCountsList(i.ModuleNumber) += 1
                        End If
                    Else
                        'Do nothing due to invalid module type
                    End If

                Next

                Dim maxSimultaneous As Integer = 0
                For C As Integer = 0 To moduleSimultaneousMaxFiringCountsList.Length - 1
                    maxSimultaneous = Math.Max(maxSimultaneous, moduleSimultaneousMaxFiringCountsList(C))
                Next

                'From max delay levels, determine max delay for this cluster
                Dim maxPrimaryDelay As Integer = 0
                If maxSimultaneous > 1 Then
                    ' With the current constants, maxSimultaneous 1 gives no delay, 2 gives 6 + 4
                    ' = 10 frames, and 3 gives 6 + 2*4 = 14 frames.
                    maxPrimaryDelay = PrimaryModInitialDelay + ((maxSimultaneous - 1) * PrimaryPerCueDelay)
                End If

                'Create delay for modules which simultaneously fire more than 1 through matrix cue at a time.
                Dim addOneDelay As Integer = 0
                ' With SubsequentPerCueDelay at 0, this loop and the subtraction below always
                ' leave addOneDelay at 0. ClusterFireDelay then equals maxPrimaryDelay.
                For Each k In moduleSimultaneousMaxFiringCountsList
                    If k > 0 Then
                        addOneDelay += ((k - 1) * SubsequentPerCueDelay)
                    End If
                Next

                'remove 1 cue fire lengths from delay, as first fire from all modules within one cluster can be sent simultaneously, during the 'cue count' portion of the cycle, and sans delay.
                If maxSimultaneous > 1 Then
                    addOneDelay = addOneDelay - ((maxSimultaneous - 1) * SubsequentPerCueDelay)
                End If

                'Create 'maximum delay' for a cluster in fire string (note: the first cue does not need delay)
                ClusterFireDelay = maxPrimaryDelay + addOneDelay

                'FireTimes are scheduled and met by the 'UART Fire String' alone, and don't need to contedn w/ each other for timing, as only one fire pulse can be sent a second to any module(s).

                'Add UART firing statement.
                For Each e In Me.FireEvents

                    If APEX_Firing_Software.ShowFileModules(e.ModuleNumber).ModuleType = "M32" Then
                        If APEX_Firing_Software.ShowFileModules(e.ModuleNumber).CheckPinEnabled(e.Pin, 1) Then
                            ' Each command is three characters: module number + 127, pin + 62,
                            ' then a terminator. For example, module 5, pin 10 gives Chr(132)
                            ' Chr(72) Chr(2). Module numbers 1–128 map to 128–255, so the string
                            ' relies on Chr mapping those codes through the current ANSI code
                            ' page.
                            FireString = FireString & Chr(e.ModuleNumber + 127) & Chr(e.Pin + 62) & Chr(2)
                        End If

                        'REMOVE ONE MODULE'S FIRING COUNT OF THE SAME MODULE NUMBER IF ANY...
                        moduleSimultaneousMaxFiringCountsList(e.ModuleNumber) -= 1

                    ElseIf APEX_Firing_Software.ShowFileModules(e.ModuleNumber).ModuleType = "M144" Or APEX_Firing_Software.ShowFileModules(e.ModuleNumber).ModuleType = "M156" Then

                        'find what the slat is in terms of what byte/number the slat is 
                        Dim slatbyte As Byte = 0
                        For SlatIndex As Integer = 0 To 12 Step 1
                            If String.Compare(e.Slat, APEX_Firing_Software.SlatHeadingValues(SlatIndex), True) = 0 Then
                                slatbyte = SlatIndex + 1
                                Exit For
                            End If
                        Next

                        If APEX_Firing_Software.ShowFileModules(e.ModuleNumber).CheckPinEnabled(e.Pin, slatbyte) Then
                            'make 2 bytes which state the slat and the Pin value
                            FireString = FireString & Chr(e.ModuleNumber + 127) & Chr(slatbyte + 74) & Chr(0)

                            ' The remaining count decides the terminator. While more enabled cues
                            ' for this module are still to come, the pin command ends in Chr(0).
                            ' The module's last enabled cue in the cluster ends in Chr(2). For
                            ' example, three cues on one M144 give pin commands ending 0, 0, 2 in
                            ' that order.
                            If moduleSimultaneousMaxFiringCountsList(e.ModuleNumber) = 1 Then
                                FireString = FireString & Chr(e.ModuleNumber + 127) & Chr(e.Pin + 62) & Chr(2)
                            ElseIf moduleSimultaneousMaxFiringCountsList(e.ModuleNumber) > 1 Then
                                FireString = FireString & Chr(e.ModuleNumber + 127) & Chr(e.Pin + 62) & Chr(0)
                            Else
                                'This code below should never occur without a good programming error.
                                APEX_Firing_Software.LabelErrorDisplay.Text = "EC: Cue fire duplication detected.  Continuing firing..."
                            End If

                            'REMOVE ONE MODULE'S FIRING COUNT OF THE SAME MODULE NUMBER IF ANY...
                            moduleSimultaneousMaxFiringCountsList(e.ModuleNumber) -= 1
                        End If
                    Else
                        APEX_Firing_Software.LabelErrorDisplay.Text = "EC: Fire from invalid Mod Type Detected.  Continuing firing... "
                    End If

                Next

                Return FireString
            End Function


        End Class

    End Class


End Module
