''' <summary>
''' Models the pin state of connected firing modules and drives their continuity tests and cue
''' firing over USB. ApexModule defines the shared per-pin interface with do-nothing defaults. M32
''' keeps a flat pin array, while M144 and M156 keep a slat-by-pin grid indexed (SlatNumber,
''' PinNumber). Each hardware exchange sends a three-character message of module address, line and
''' command through ThisHardware, then makes a ReceiveUSB call. TestContinuity takes its address
''' from the module's position in ConnectedModules, powers the module on before probing and powers
''' it off afterwards.
''' </summary>
Public Module Modules

    ''' <summary>
    ''' Callers can hold any module through this type; until a subclass overrides them, the getters
    ''' return an empty string or False and the setters do nothing.
    ''' </summary>
    Public Class ApexModule ' Create Base class for connected modules


        ''' <summary>
        ''' Stays "NA" unless a subclass constructor replaces it with its own type name.
        ''' </summary>
        Public ModuleType As String = "NA"
        ''' <summary>
        ''' A subclass's TestContinuity sets this to True once every pin line has been probed;
        ''' nothing here sets it back to False.
        ''' </summary>
        Public ContPerformed As Boolean = False
        Public Overridable Sub TestContinuity()

        End Sub
        ''' <summary>
        ''' ModuleNumber comes from the caller rather than from ConnectedModules; subclasses turn it
        ''' into the address ModuleNumber + 127, the same offset TestContinuity adds to the module's
        ''' ConnectedModules index.
        ''' </summary>
        Public Overridable Sub FireCue(ByVal PinNumber As Byte, ByVal ModuleNumber As Integer, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Sub ClearConnectedPin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Sub SetShowFilePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Sub SetSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Sub ClearSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Sub SetShowPinAreaCaliberEffect(ByVal Area As String, ByVal Caliber As String, ByVal Effect As String, ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Function GetPinArea(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return ""
        End Function
        Public Overridable Function GetPinCaliber(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return ""
        End Function
        Public Overridable Function GetPinEffect(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return ""
        End Function
        Public Overridable Function CheckPinShowFile(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return False
        End Function
        Public Overridable Sub EnablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Sub DisablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)

        End Sub
        Public Overridable Function CheckPinEnabled(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return False
        End Function

    End Class

    Public Class M32
        Inherits ApexModule

        ''' <summary>
        ''' The upper bound of 33 gives 34 slots, but the constructor fills only indices 0 to 32,
        ''' the same 33 that TestContinuity writes, so index 33 stays Nothing.
        ''' </summary>
        Public Pins(33) As Pin
        Public Sub New()
            For i As Integer = 0 To 32
                Pins(i) = New Pin
            Next
            ModuleType = "M32"
        End Sub
        Public Overrides Sub TestContinuity()
            Dim returnString As String
            ' IndexOf returns -1 when this instance is not in ConnectedModules, which would make
            ' the address 126.
            Dim ModNum As Integer = System.Array.IndexOf(APEX_Firing_Software.ConnectedModules, Me)
            ' Addresses start at 127, so the module at index 0 of ConnectedModules is address 127
            ' and the one at index 2 is address 129.
            APEX_Firing_Software.ThisHardware.PowerOnModule(ModNum + 127)
            For i As Integer = 62 To 94
                ' Command 0 selects line i, and the acknowledgement read afterwards is discarded.
                APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(i) & Chr(0))
                APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
                APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(62) & Chr(8))
                returnString = APEX_Firing_Software.ThisHardware.ReceiveUSB(1)
                ' Only an exact ")" marks the pin connected; any other reply, including an empty
                ' one, clears the flag, so an earlier True never survives a new test.
                If returnString = ")" Then
                    Pins(i - 62).Connected = True
                Else
                    Pins(i - 62).Connected = False
                End If
            Next
            ContPerformed = True
            ' Power-off happens only after ContPerformed is set; an exception from a USB call
            ' inside the loop would skip both.
            APEX_Firing_Software.ThisHardware.PowerOffModule(ModNum + 127)
        End Sub
        Public Overrides Sub FireCue(ByVal PinNumber As Byte, ByVal ModuleNumber As Integer, Optional ByVal SlatNumber As Byte = 1)
            APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModuleNumber + 127) & Chr(PinNumber + 62) & Chr(2))
            APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
        End Sub
        ''' <summary>
        ''' This and the accessors below index Pins(PinNumber) directly and ignore SlatNumber. A
        ''' PinNumber above 33 throws IndexOutOfRangeException, and 33 reaches the unfilled slot.
        ''' </summary>
        Public Overrides Sub ClearConnectedPin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).Connected = False
        End Sub
        Public Overrides Sub SetShowFilePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).InShowFile = True
        End Sub
        Public Overrides Sub SetSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).InSequence = True
        End Sub
        Public Overrides Sub ClearSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).InSequence = False
        End Sub
        Public Overrides Sub SetShowPinAreaCaliberEffect(ByVal Area As String, ByVal Caliber As String, ByVal Effect As String, ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).Area = Area
            Pins(PinNumber).Caliber = Caliber
            Pins(PinNumber).Effect = Effect
        End Sub
        Public Overrides Function GetPinArea(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(PinNumber).Area
        End Function
        Public Overrides Function GetPinCaliber(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(PinNumber).Caliber
        End Function
        Public Overrides Function GetPinEffect(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(PinNumber).Effect
        End Function
        Public Overrides Function CheckPinShowFile(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return Pins(PinNumber).InShowFile
        End Function
        Public Overrides Sub EnablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).Enabled = True
        End Sub
        Public Overrides Sub DisablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(PinNumber).Enabled = False
        End Sub
        Public Overrides Function CheckPinEnabled(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return Pins(PinNumber).Enabled
        End Function
    End Class

    Public Class M144
        Inherits ApexModule

        ''' <summary>
        ''' Bounds (12, 12) give a 13 by 13 grid indexed (slat, pin). TestContinuity writes only
        ''' slats 1 to 12 and pins 1 to 12, the 144 positions, so row 0 and column 0 keep their
        ''' constructor defaults.
        ''' </summary>
        Public Pins(12, 12) As Pin
        Public Sub New()
            ' All 169 slots get a Pin, including row 0 and column 0, so lookups with a zero index
            ' return default values rather than Nothing.
            For j As Integer = 0 To 12
                For i As Integer = 0 To 12
                    Pins(j, i) = New Pin
                Next
            Next
            ModuleType = "M144"
        End Sub
        Public Overrides Sub TestContinuity()
            Dim returnString As String
            Dim ModNum As Integer = System.Array.IndexOf(APEX_Firing_Software.ConnectedModules, Me)
            APEX_Firing_Software.ThisHardware.PowerOnModule(ModNum + 127)
            For j As Integer = 75 To 86
                For i As Integer = 63 To 74
                    APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(i) & Chr(0)) 'set x line
                    APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
                    APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(j) & Chr(0)) 'set y line
                    APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
                    APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(62) & Chr(8))
                    returnString = APEX_Firing_Software.ThisHardware.ReceiveUSB(1)
                    ' M144 reports a connection with "-", unlike the ")" of M32 and the "+" of
                    ' M156; any other reply clears the flag.
                    If returnString = "-" Then
                        Pins(j - 74, i - 62).Connected = True
                    Else
                        Pins(j - 74, i - 62).Connected = False
                    End If
                Next
            Next
            ContPerformed = True
            APEX_Firing_Software.ThisHardware.PowerOffModule(ModNum + 127)
        End Sub
        ''' <summary>
        ''' Selects the slat line (SlatNumber + 74, as in the continuity test) with command 0, then
        ''' fires the pin line (PinNumber + 62) with command 2.
        ''' </summary>
        Public Overrides Sub FireCue(ByVal PinNumber As Byte, ByVal ModuleNumber As Integer, Optional ByVal SlatNumber As Byte = 1)
            APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModuleNumber + 127) & Chr(SlatNumber + 74) & Chr(0))
            APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
            APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModuleNumber + 127) & Chr(PinNumber + 62) & Chr(2))
            APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
        End Sub
        ''' <summary>
        ''' This and the accessors below index Pins(SlatNumber, PinNumber), so the default
        ''' SlatNumber of 1 reaches the first probed slat; either index above 12 throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Overrides Sub ClearConnectedPin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Connected = False
        End Sub
        Public Overrides Sub SetShowFilePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).InShowFile = True
        End Sub
        Public Overrides Sub SetSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).InSequence = True
        End Sub
        Public Overrides Sub ClearSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).InSequence = False
        End Sub
        Public Overrides Sub SetShowPinAreaCaliberEffect(ByVal Area As String, ByVal Caliber As String, ByVal Effect As String, ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Area = Area
            Pins(SlatNumber, PinNumber).Caliber = Caliber
            Pins(SlatNumber, PinNumber).Effect = Effect
        End Sub
        Public Overrides Function GetPinArea(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(SlatNumber, PinNumber).Area
        End Function
        Public Overrides Function GetPinCaliber(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(SlatNumber, PinNumber).Caliber
        End Function
        Public Overrides Function GetPinEffect(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(SlatNumber, PinNumber).Effect
        End Function
        Public Overrides Function CheckPinShowFile(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return Pins(SlatNumber, PinNumber).InShowFile
        End Function
        Public Overrides Sub EnablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Enabled = True
        End Sub
        Public Overrides Sub DisablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Enabled = False
        End Sub
        Public Overrides Function CheckPinEnabled(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return Pins(SlatNumber, PinNumber).Enabled
        End Function

    End Class

    Public Class M156
        Inherits ApexModule

        ''' <summary>
        ''' Bounds (13, 12) give 14 slats by 13 pins. TestContinuity fills slats 1 to 13 and pins 1
        ''' to 12, the 156 positions, and leaves row 0 and column 0 at their defaults.
        ''' </summary>
        Public Pins(13, 12) As Pin
        Public Sub New()
            For j As Integer = 0 To 13
                For i As Integer = 0 To 12
                    Pins(j, i) = New Pin
                Next
            Next
            ModuleType = "M156"
        End Sub
        Public Overrides Sub TestContinuity()
            Dim returnString As String
            Dim ModNum As Integer = System.Array.IndexOf(APEX_Firing_Software.ConnectedModules, Me)
            APEX_Firing_Software.ThisHardware.PowerOnModule(ModNum + 127)
            For j As Integer = 75 To 87
                For i As Integer = 63 To 74
                    APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(i) & Chr(0)) 'set x line
                    APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
                    APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(j) & Chr(0)) 'set y line
                    APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
                    APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModNum + 127) & Chr(62) & Chr(8))
                    returnString = APEX_Firing_Software.ThisHardware.ReceiveUSB(1)
                    ' M156 reports a connection with "+"; any other reply clears the flag.
                    If returnString = "+" Then
                        Pins(j - 74, i - 62).Connected = True
                    Else
                        Pins(j - 74, i - 62).Connected = False
                    End If
                Next
            Next
            ContPerformed = True
            APEX_Firing_Software.ThisHardware.PowerOffModule(ModNum + 127)
        End Sub
        Public Overrides Sub FireCue(ByVal PinNumber As Byte, ByVal ModuleNumber As Integer, Optional ByVal SlatNumber As Byte = 1)
            APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModuleNumber + 127) & Chr(SlatNumber + 74) & Chr(0))
            APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
            APEX_Firing_Software.ThisHardware.TransmitUSB(Chr(ModuleNumber + 127) & Chr(PinNumber + 62) & Chr(2))
            APEX_Firing_Software.ThisHardware.ReceiveUSB(0)
        End Sub
        ''' <summary>
        ''' Slat indices 0 to 13 and pin indices 0 to 12 are accepted; larger values throw
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Overrides Sub ClearConnectedPin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Connected = False
        End Sub
        Public Overrides Sub SetShowFilePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).InShowFile = True
        End Sub
        Public Overrides Sub SetSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).InSequence = True
        End Sub
        Public Overrides Sub ClearSequencePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).InSequence = False
        End Sub
        Public Overrides Sub SetShowPinAreaCaliberEffect(ByVal Area As String, ByVal Caliber As String, ByVal Effect As String, ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Area = Area
            Pins(SlatNumber, PinNumber).Caliber = Caliber
            Pins(SlatNumber, PinNumber).Effect = Effect
        End Sub
        Public Overrides Function GetPinArea(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(SlatNumber, PinNumber).Area
        End Function
        Public Overrides Function GetPinCaliber(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(SlatNumber, PinNumber).Caliber
        End Function
        Public Overrides Function GetPinEffect(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As String
            Return Pins(SlatNumber, PinNumber).Effect
        End Function
        Public Overrides Function CheckPinShowFile(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return Pins(SlatNumber, PinNumber).InShowFile
        End Function
        Public Overrides Sub EnablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Enabled = True
        End Sub
        Public Overrides Sub DisablePin(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1)
            Pins(SlatNumber, PinNumber).Enabled = False
        End Sub
        Public Overrides Function CheckPinEnabled(ByVal PinNumber As Byte, Optional ByVal SlatNumber As Byte = 1) As Boolean
            Return Pins(SlatNumber, PinNumber).Enabled
        End Function
    End Class

    ''' <summary>
    ''' This per-pin record is shared by all module types, and the module classes read and write its
    ''' fields through their accessor overrides.
    ''' </summary>
    Public Class Pin
        Public InShowFile As Boolean = False
        ''' <summary>
        ''' Each TestContinuity of the owning module overwrites this flag, and ClearConnectedPin
        ''' resets it to False.
        ''' </summary>
        Public Connected As Boolean = False
        Public InSequence As Boolean = False
        Public Area As String = ""
        Public Caliber As String = ""
        Public Effect As String = ""
        ''' <summary>
        ''' Pins start enabled, while every other flag starts False.
        ''' </summary>
        Public Enabled As Boolean = True

    End Class

End Module
