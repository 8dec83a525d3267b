''' <summary>
''' Keeps an ordered list of sequence events, each naming a module, slat, pin and delay, and lets
''' callers add, remove and reorder them. NumberofEvents counts alongside SequenceEvents, so changes
''' must go through these methods to keep the two equal.
''' </summary>
Public Class SequenceEvent
    Public EventType As String
    Public ModNum As Integer
    Public ModType As String
    Public Slat As String
    Public SlatNumber As Integer
    Public Pin As Integer
    Public DelayTime As Single
End Class

Public Class Sequence
    Public SequenceName As String = "NA"
    Public SequenceIndex As Integer
    Public NumberofEvents As Integer = 0
    Public SequenceEvents As New List(Of SequenceEvent)
    Public FiringInProgress As Boolean = False
    Public FireColorProgression As Integer = 0
    Public FireEventIndex As Integer = 0
    Public TimeSinceLastFire As New Stopwatch

    Public Sub NewSequenceEvent(ByVal Type As String, ByVal ModNumber As Integer, ByVal ModType As String, ByVal Slat As String, _
                                ByVal SlatNumber As Integer, ByVal Pin As Integer, ByVal DelayTime As Single)
        Dim NewEvent As New SequenceEvent
        NewEvent.EventType = Type
        NewEvent.ModNum = ModNumber
        NewEvent.ModType = ModType
        NewEvent.Slat = Slat
        NewEvent.SlatNumber = SlatNumber
        NewEvent.Pin = Pin
        NewEvent.DelayTime = DelayTime
        Me.SequenceEvents.Add(NewEvent)
        ' This keeps the count equal to SequenceEvents.Count, which MoveEventDown relies on.
        Me.NumberofEvents = Me.NumberofEvents + 1
    End Sub
    Public Sub RemoveSequenceEvent(ByVal Index)
        Me.SequenceEvents.RemoveAt(Index)
        Me.NumberofEvents = Me.NumberofEvents - 1
    End Sub
    Public Sub MoveEventUp(ByVal Index)
        If Index = 0 Then

        Else
            ' Reversing two items swaps them, so Index 3 trades places with Index 2.
            Me.SequenceEvents.Reverse((Index - 1), 2)
        End If
    End Sub
    Public Sub MoveEventDown(ByVal Index)
        ' The last position is left alone; any other Index swaps with the item after it.
        If Index = Me.NumberofEvents - 1 Then

        Else
            Me.SequenceEvents.Reverse(Index, 2)
        End If
    End Sub
End Class
