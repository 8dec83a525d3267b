''' <summary>
''' Drives one USB serial adapter through FTD2XX.DLL and sends a short command protocol to addressed
''' modules on the far side. The constructor opens the first listed device and configures it, so
''' every later call uses the one driver handle kept in lngHandle. When a driver call fails,
''' ErrorCode turns its status into text in strUSB_Error, and strUSB_ErrorPlace records the step;
''' message boxes appear only when DebugMode is set. Each command goes out through TransmitUSB as an
''' address character, a "&gt;" and a command character, and ReceiveUSB reads back the short
''' replies, relying on the read timeout set in SetUpUSB.
''' </summary>
Public Class Hardware
    'Error Lists
    Public Const OK = 0
    ''' <summary>
    ''' Driver status codes returned by every FT_ call; ErrorCode maps each of 0 to 17 to a readable
    ''' string, and any other value leaves the previous text in strUSB_Error.
    ''' </summary>
    Public Const INVALID_HANDLE = 1
    Public Const DEVICE_NOT_FOUND = 2
    Public Const DEVICE_NOT_OPENED = 3
    Public Const IO_ERROR = 4
    Public Const INSUFFICIENT_RESOURCES = 5
    Public Const INVALID_PARAMETER = 6
    Public Const INVALID_BAUD_RATE = 7
    Public Const DEVICE_NOT_OPENED_FOR_ERASE = 8
    Public Const DEVICE_NOT_OPENED_FOR_WRITE = 9
    Public Const FAILED_TO_WRITE_DEVICE = 10
    Public Const EEPROM_READ_FAILED = 11
    Public Const EEPROM_WRITE_FAILED = 12
    Public Const EEPROM_ERASE_FAILED = 13
    Public Const EEPROM_NOT_PRESENT = 14
    Public Const EEPROM_NOT_PROGRAMMED = 15
    Public Const INVALID_ARGS = 16
    Public Const OTHER_ERROR = 17
    '------------------------------
    ' PARAMETERS FOR CONNECTION
    '------------------------------
    Public Const FLOW_NONE = &H0
    ''' <summary>
    ''' Flow-control modes are separate bits; SetUpUSB passes FLOW_NONE, so the XON and XOFF
    ''' characters it supplies are unused.
    ''' </summary>
    Public Const FLOW_RTS_CTS = &H100
    Public Const FLOW_DTR_DSR = &H200
    Public Const FLOW_XON_XOFF = &H400
    Public Const PURGE_RX = 1
    Public Const PURGE_TX = 2
    Public Const OPEN_BY_SERIAL_NUMBER = 1
    Public Const OPEN_BY_DESCRIPTION = 2
    ''' <summary>
    ''' Flag bits ORed with an OPEN_BY value, as OpenDevice does with LIST_BY_INDEX Or
    ''' OPEN_BY_SERIAL_NUMBER to ask for the serial number of one indexed device.
    ''' </summary>
    Public Const LIST_BY_NUMBER_ONLY = &H80000000
    Public Const LIST_BY_INDEX = &H40000000
    Public Const LIST_ALL = &H20000000
    Public Const MODEM_STATUS_CTS = &H10
    Public Const MODEM_STATUS_DSR = &H20
    Public Const MODEM_STATUS_RI = &H40
    Public Const MODEM_STATUS_DCD = &H80
    Public Const EVENT_RXCHAR = &H1
    Public Const EVENT_MODEM_STATUS = &H2
    Public Const BAUD_300 = 300
    Public Const BAUD_600 = 600
    Public Const BAUD_1200 = 1200
    Public Const BAUD_2400 = 2400
    Public Const BAUD_4800 = 4800
    Public Const BAUD_9600 = 9600
    Public Const BAUD_14400 = 14400
    Public Const BAUD_19200 = 19200
    Public Const BAUD_38400 = 38400
    Public Const BAUD_57600 = 57600
    Public Const BAUD_115200 = 115200
    Public Const BAUD_230400 = 230400
    Public Const BAUD_460800 = 460800
    Public Const BAUD_921600 = 921600
    Public Const BITS_8 = 8
    Public Const BITS_7 = 7
    Public Const BITS_6 = 6
    Public Const BITS_5 = 5
    ''' <summary>
    ''' Stop-bit values are driver codes, not counts: one stop bit is passed as 0, while two stop
    ''' bits is passed as 2.
    ''' </summary>
    Public Const STOP_BITS_1 = 0
    Public Const STOP_BITS_1_5 = 1
    Public Const STOP_BITS_2 = 2
    Public Const PARITY_NONE = 0
    Public Const PARITY_ODD = 1
    Public Const PARITY_EVEN = 2
    Public Const PARITY_MARK = 3
    Public Const PARITY_SPACE = 4
    ''' <summary>
    ''' Milliseconds. ReceiveUSB has no wait loop of its own, so a module that never answers costs
    ''' this long on each read.
    ''' </summary>
    Public Const USB_READ_TIMEOUT = 50
    Public Const USB_WRITE_TIMEOUT = 50
    ''' <summary>
    ''' Set together with strUSB_ErrorPlace whenever a driver call fails; neither is cleared on
    ''' success, so after a later successful call they still describe the last failure.
    ''' </summary>
    Public strUSB_Error As String
    Public strUSB_ErrorPlace As String
    ''' <summary>
    ''' Gates nearly every message box in the class; with it False, failures are only recorded in
    ''' the two error strings.
    ''' </summary>
    Public DebugMode As Boolean = False
    ''' <summary>
    ''' Holds the result of the last OpenDevice call, made through OpenConnection.
    ''' </summary>
    Public CIMConnected As Boolean = False
    ''' <summary>
    ''' Driver handle filled by FT_OpenEx and passed to every later FT_ call; it stays 0 if no open
    ''' succeeds.
    ''' </summary>
    Private lngHandle As Integer
    Private strSendData As String
    Private lngStatus As Integer
    Private lngBytesRead As Integer
    Private strReadBuffer As String
    Private lngRXBytes As Integer
    Private strSerialNumber As String
    Private lngTXBytes As Integer
    Private lngEvents As Integer
    Private lngBytesWritten As Integer
    Private lngTXAmt As Integer
    Private lngEventsDWord As Integer
    '----------------------------------------------------------------------
    ' USB Driver Defintions from FTD2XX.DLL
    '----------------------------------------------------------------------

    '--------------------------------------------
    'List devices
    '--------------------------------------------
    Declare Function FT_ListDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByVal arg1 As Integer, ByVal arg2 As String, ByVal dwFlags As Integer) As Integer
    '--------------------------------------------
    'Get number of devices connected.
    '-------------------------------------------
    Declare Function FT_GetNumDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByRef arg1 As Integer, ByVal arg2 As String, ByVal dwFlags As Integer) As Integer
    '--------------------------------------------
    'Open Device
    '---------------------------------------------
    Declare Function FT_Open Lib "FTD2XX.DLL" (ByVal intDeviceNumber As Integer, ByRef lngHandle As Integer) As Integer
    ''' <summary>
    ''' Opens a device by the string in the first argument, read as a serial number or a description
    ''' depending on the OPEN_BY flag.
    ''' </summary>
    Declare Function FT_OpenEx Lib "FTD2XX.DLL" (ByVal arg1 As String, ByVal arg2 As Integer, ByRef lngHandle As Integer) As Integer
    '---------------------------------------------
    'Close Device
    '---------------------------------------------
    Declare Function FT_Close Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    '---------------------------------------------
    'Read/Write Device
    '---------------------------------------------
    Declare Function FT_Read Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lpszBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesReturned As Integer) As Integer
    ''' <summary>
    ''' Takes raw bytes, so TransmitUSB converts its String first; FT_Read instead receives a String
    ''' buffer that the driver writes into, which is why callers fill it before reading.
    ''' </summary>
    Declare Function FT_Write Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lpszBuffer As Byte(), ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As Integer
    '---------------------------------------------
    'Configuration Options
    '---------------------------------------------
    Declare Function FT_SetBaudRate Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngBaudRate As Integer) As Integer
    ''' <summary>
    ''' Word length, stop bits and parity travel as single bytes, so the Integer constants above are
    ''' narrowed when passed.
    ''' </summary>
    Declare Function FT_SetDataCharacteristics Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal byWordLength As Byte, ByVal byStopBits As Byte, ByVal byParity As Byte) As Integer
    Declare Function FT_SetFlowControl Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal intFlowControl As Integer, ByVal byXonChar As Byte, ByVal byXoffChar As Byte) As Integer
    Declare Function FT_SetDtr Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_ClrDtr Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_SetRts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_ClrRts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_GetModemStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngModemStatus As Integer) As Integer
    Declare Function FT_SetChars Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal byEventChar As Byte, ByVal byEventCharEnabled As Byte, ByVal byErrorChar As Byte, ByVal byErrorCharEnabled As Byte) As Integer
    Declare Function FT_Purge Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngMask As Integer) As Integer
    Declare Function FT_SetTimeouts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngReadTimeout As Integer, ByVal lngWriteTimeout As Integer) As Integer
    Declare Function FT_GetQueueStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngRXBytes As Integer) As Integer
    Declare Function FT_SetBreakOn Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_SetBreakOff Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_GetStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngRXBytes As Integer, ByRef lngTXBytes As Integer, ByRef lngEventsDWord As Integer) As Integer
    'Not Supported for this device ....
    Declare Function FT_ResetDevice Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_GetEventStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngEventsDWord As Integer) As Integer
    Declare Function FT_SetEventNotification Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal dwEventMask As Integer, ByVal Arg As Integer) As Integer
    Declare Function FT_SetDivisor Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal Divisor As Single) As Integer
    Declare Function FT_ResetPort Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_RestartInTask Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_StopInTask Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_SetResetPipeRetryCount Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngCount As Integer) As Integer

    ''' <summary>
    ''' Sets strUSB_Error from a driver status code. Callers set strUSB_ErrorPlace before this call,
    ''' so the pair names both where and what failed.
    ''' </summary>
    Public Sub ErrorCode(ByVal lngErrorNum As Integer)
        Select Case lngErrorNum
            Case OK
                strUSB_Error = "No Error"
            Case INVALID_HANDLE
                strUSB_Error = "Invalid Handle"
            Case DEVICE_NOT_FOUND
                strUSB_Error = "Device Not Found"
            Case DEVICE_NOT_OPENED
                strUSB_Error = "Device Not Opened"
            Case IO_ERROR
                strUSB_Error = "IO Error"
            Case INSUFFICIENT_RESOURCES
                strUSB_Error = "Insufficient Resources"
            Case INVALID_PARAMETER
                strUSB_Error = "Invalid Parameter"
            Case INVALID_BAUD_RATE
                strUSB_Error = "Invalid Baud Rate"
            Case DEVICE_NOT_OPENED_FOR_ERASE
                strUSB_Error = "Device Not Opened For Erase"
            Case DEVICE_NOT_OPENED_FOR_WRITE
                strUSB_Error = "Device Not Opened For Write"
            Case FAILED_TO_WRITE_DEVICE
                strUSB_Error = "Failed To Write Device"
            Case EEPROM_READ_FAILED
                strUSB_Error = "EEPROM Read Failed"
            Case EEPROM_WRITE_FAILED
                strUSB_Error = "EEPROM Write Failed"
            Case EEPROM_ERASE_FAILED
                strUSB_Error = "EEPROM Erase Failed"
            Case EEPROM_NOT_PRESENT
                strUSB_Error = "EEPROM Not Present"
            Case EEPROM_NOT_PROGRAMMED
                strUSB_Error = "EEPROM Not Programmed"
            Case INVALID_ARGS
                strUSB_Error = "Invalid Args"
            Case OTHER_ERROR
                strUSB_Error = "Other Error"
        End Select
    End Sub

    ' Initializes the USB connection, sets Baud rate, etc
    Public Sub New()
        ' Creating a Hardware object touches the driver at once; if FTD2XX.DLL cannot be loaded,
        ' OpenDevice catches the exception and sets CIMDriverFailed.
        OpenConnection()
    End Sub

    ''' <summary>
    ''' Opens only the device at list index 0: it first asks the driver for that device's serial
    ''' number, then opens the device by that serial number. It returns True only when both steps
    ''' report OK.
    ''' </summary>
    Private Function OpenDevice() As Boolean
        'If connecting by number, s will contain the number of the device to be opened.
        'If connecting by description, s must contain the device description.
        Try
            ' Pre-filled with spaces so the string has room for the driver to write the serial
            ' number into it.
            strSerialNumber = "                                                                     "
            lngStatus = FT_ListDevices(0, strSerialNumber, LIST_BY_INDEX Or OPEN_BY_SERIAL_NUMBER)
            If lngStatus <> OK Then
                strUSB_ErrorPlace = "Get Serial Number"
                ErrorCode(lngStatus)
                If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
                Return False
            End If

            ' lngHandle is filled only on success, and every other method in the class relies on
            ' it.
            lngStatus = FT_OpenEx(strSerialNumber, OPEN_BY_SERIAL_NUMBER, lngHandle)
            If lngStatus <> OK Then
                strUSB_ErrorPlace = "Open Failed"
                ErrorCode(lngStatus)
                If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Unlike the status failures above, an exception always shows a message box, whatever
            ' DebugMode is set to.
            MsgBox("Can't Open USB Connection." + vbNewLine + vbNewLine + ex.Message)
            APEX_Firing_Software.CIMDriverFailed = True
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies 19200 baud, 8 data bits, 1 stop bit, no parity, no flow control and 50 ms timeouts,
    ''' then empties both driver queues. The steps run in order and stop at the first failure, so
    ''' later settings are then left as the driver had them.
    ''' </summary>
    Public Sub SetUpUSB()
        On Error GoTo Skip
        ' OpenConnection runs this even when OpenDevice failed, so the handle can still be 0 here
        ' and the failure lands in strUSB_ErrorPlace.
        lngStatus = FT_SetBaudRate(lngHandle, BAUD_19200)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Set Baud Rate Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Sub
        End If

        lngStatus = FT_SetDataCharacteristics(lngHandle, BITS_8, STOP_BITS_1, PARITY_NONE)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Set Data Characteristics Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Sub
        End If
        lngStatus = FT_SetFlowControl(lngHandle, FLOW_NONE, &H0, &H0)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Set Flow Control Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Sub
        End If
        lngStatus = FT_SetTimeouts(lngHandle, USB_READ_TIMEOUT, USB_WRITE_TIMEOUT)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Set Timeouts Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Sub
        End If
        ' Purging last drops any bytes left from before setup, so the first reply read belongs to
        ' the first command sent.
        lngStatus = FT_Purge(lngHandle, PURGE_RX Or PURGE_TX)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Purge Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Sub
        End If
        Exit Sub
Skip:
        ' Reached only when a call raises an exception rather than returning a failure status.
        If DebugMode Then MsgBox("Could not set up USB device. Make sure the QS-Drivers are installed.")
    End Sub

    ''' <summary>
    ''' Releases the handle. Both a failure status and an exception end quietly, with nothing
    ''' returned.
    ''' </summary>
    Private Sub CloseDevice()
        On Error GoTo Skip
        lngStatus = FT_Close(lngHandle)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Close Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
        End If
        Exit Sub
Skip:
    End Sub

    ''' <summary>
    ''' Sends a string with no framing added; callers build each command themselves as address,
    ''' "&gt;" and command character.
    ''' </summary>
    Public Sub TransmitUSB(ByVal strWriteBuffer As String)
        'This doesn't return a value
        'If Transmit fails it's likely due to low module battery
        On Error GoTo Skip
        ' The String goes out as bytes of the ANSI code page that Chr uses, one byte per character
        ' and Chr(0) included, so the byte count equals Len.
        lngTXAmt = Len(strWriteBuffer)
        lngBytesWritten = 0
        ' Only the status is checked. lngBytesWritten is reset beforehand and left in the field,
        ' and no caller shown reads it.
        lngStatus = FT_Write(lngHandle, System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(strWriteBuffer), lngTXAmt, lngBytesWritten)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Write Failed"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Sub '-only if a non zero return from ft_write
        End If
Skip:
    End Sub

    ''' <summary>
    ''' Returns the reply with spaces trimmed from both ends. On a failure status or an exception it
    ''' returns Nothing, the default for a String function.
    ''' </summary>
    Public Function ReceiveUSB(ByVal intExpectedResponseLength As Integer) As String
        On Error GoTo Skip
        ' Pre-filled buffer that FT_Read writes into. Because of the trim, a reply that is only
        ' spaces comes back as an empty string.
        strReadBuffer = " "
        lngStatus = FT_Read(lngHandle, strReadBuffer, intExpectedResponseLength, lngBytesRead)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Read Error"
            ErrorCode(lngStatus)
            If DebugMode Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Exit Function
        End If
        Return Trim(strReadBuffer)
Skip:
    End Function

    Public Sub OpenConnection()
        ' SetUpUSB runs whatever OpenDevice returned; CIMConnected alone records whether the open
        ' succeeded.
        CIMConnected = OpenDevice()
        SetUpUSB()
        If CIMConnected = False Then If DebugMode = True Then MsgBox("No hardware has been detected.  Please ensure the USB drivers are installed and the CIM is connected.")
    End Sub

    Public Sub ModuleGlobalReset()
        ' Sends address character 127, just below the 128 to 255 range used for modules, with
        ' command character 3. The zero-length read that follows returns nothing useful.
        TransmitUSB(Chr(127) + ">" + Chr(3))
        ReceiveUSB(0)
    End Sub

    ''' <summary>
    ''' Rebuilds ConnectedModules from scratch. Each slot first gets a plain ApexModule, which is
    ''' replaced only when the reply is one of three known characters, so a silent or unknown module
    ''' stays a plain ApexModule.
    ''' </summary>
    Public Sub ModulesContinuity()
        ModuleGlobalReset()
        Dim strReadBuffer As String
        ' Addresses 128 to 255 fill ConnectedModules(1) to (128), and each address can wait up to
        ' the 50 ms read timeout, about 6.4 s for a full scan.
        For i = 128 To 255 'Go through all 128 possible combination
            ' Index i - 127 maps address 128 to slot 1 and address 255 to slot 128.
            APEX_Firing_Software.ConnectedModules(i - 127) = New Modules.ApexModule
            TransmitUSB(Chr(i) + ">" + Chr(8))
            strReadBuffer = ReceiveUSB(1)
            Select Case strReadBuffer
                Case "("
                    APEX_Firing_Software.ConnectedModules(i - 127) = New Modules.M32
                Case ","
                    APEX_Firing_Software.ConnectedModules(i - 127) = New Modules.M144
                Case "*"
                    APEX_Firing_Software.ConnectedModules(i - 127) = New Modules.M156
            End Select
            ' Steps the progress bar once per address, 128 steps in all, whatever the module
            ' replied.
            frmProgressStatus.ProgressBar.PerformStep()
        Next
    End Sub

    ''' <summary>
    ''' Fire-and-forget: no reply is read, and True is returned whether or not the write succeeded.
    ''' </summary>
    Public Function PowerOnModule(ByVal ModuleAddress As Integer) As Boolean
        TransmitUSB(Chr(ModuleAddress) + ">" + Chr(6))
        Return True
    End Function
    Public Function PowerOffModule(ByVal ModuleAddress As Integer) As Boolean
        TransmitUSB(Chr(ModuleAddress) + ">" + Chr(5))
        Return True
    End Function
    ''' <summary>
    ''' Sends command 6, then polls up to five times with command 4, sleeping 100 ms after each
    ''' reply that is not 31. After the loop, intAckByte holds only the last reply, and that one
    ''' value chooses the message.
    ''' </summary>
    Public Function ArmModule(ByVal ModuleAddress As Integer) As Boolean
        TransmitUSB(Chr(ModuleAddress) + ">" + Chr(6)) 'Arm Module
        Dim strAckByte As Char
        Dim intAckByte As Integer
        For i = 1 To 5
            'Sends an arm query
            TransmitUSB(Chr(ModuleAddress) + ">" + Chr(4)) 'Request parameters
            strAckByte = ReceiveUSB(1) 'Receive ACK byte
            ' Convert.ToInt32 on a Char gives its character code; a reply of Chr(31) yields 31.
            intAckByte = Convert.ToInt32(strAckByte)
            If intAckByte = 31 Then
                'Receives a 31 if module is armed
                Return True
            End If
            System.Threading.Thread.Sleep(100)
        Next
        If intAckByte = 30 Then
            ' Displays the 1-based module number: address 130 is shown as Module #3.
            If DebugMode = True Then MsgBox("Trouble arming Module #" & ModuleAddress - 127 & ".  Ensure CIM ARMED key is set to ""ON"" and that module is powered on.")
            Return False
        ElseIf intAckByte = 0 Then
            If DebugMode = True Then
                MsgBox("Trouble arming Module #" & ModuleAddress - 127 & "." & Environment.NewLine & Environment.NewLine & "Module may be disconnected or have a low module battery.")
            End If
            Return False
        Else
            ' Shown even when DebugMode is off, unlike the two known failure replies above.
            MsgBox("Unexpected response from attempt to arm Module #" & ModuleAddress - 127 & ".  Response: " & intAckByte)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirror of ArmModule: sends command 5 and polls with command 4 until the reply code is 30. A
    ''' last reply of 31 or 0 returns False with no message.
    ''' </summary>
    Public Function DisarmModule(ByVal ModuleAddress As Integer) As Boolean
        TransmitUSB(Chr(ModuleAddress) + ">" + Chr(5)) 'Disarm Module
        ' Reads with a length of 0 after the disarm command, before polling begins.
        ReceiveUSB(0)
        Dim strAckByte As Char
        Dim intAckByte As Integer
        For i = 1 To 5
            'Sends an arm query
            TransmitUSB(Chr(ModuleAddress) + ">" + Chr(4)) 'Request parameters
            strAckByte = ReceiveUSB(1) 'Receive ACK byte
            intAckByte = Convert.ToInt32(strAckByte)
            If intAckByte = 30 Then
                Return True
            End If
            System.Threading.Thread.Sleep(100)
        Next
        If intAckByte = 31 Then
            Return False
        ElseIf intAckByte = 0 Then
            Return False
        Else
            MsgBox("Unexpected response from attempt to disarm Module #" & ModuleAddress - 127 & ".  Response: " & intAckByte)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Asks the driver for queue and event status only to see whether the call succeeds. The counts
    ''' it fills go into fields that this class never reads.
    ''' </summary>
    Public Function CheckComms() As Boolean
        'Purpose is to return a boolean value for whether or not there are any communication errors with the USB comms
        strSerialNumber = "                                                                     "
        lngStatus = FT_GetStatus(lngHandle, lngRXBytes, lngTXBytes, lngEventsDWord)
        If lngStatus <> OK Then
            strUSB_ErrorPlace = "Get Serial Number"
            ErrorCode(lngStatus)
            If DebugMode = True Then MsgBox(strUSB_ErrorPlace & "; " & strUSB_Error)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads the modem-status lines and maps three exact values to a result; any other value is
    ''' written to LabelErrorDisplay and counts as False, as does a failed driver call.
    ''' </summary>
    Public Function PickleSwitchCheck() As Boolean
        Dim intStatus As Integer
        Dim intPinStatus As Integer
        intStatus = FT_GetModemStatus(lngHandle, intPinStatus)
        If intStatus <> OK Then Return False
        ' Only exact matches count, so one extra status bit set alongside these values lands in
        ' the unexpected-value branch.
        If intPinStatus = 24704 Then 'RTS active, DTR active, DCD not
            Return True
        ElseIf intPinStatus = 24576 Then 'RTS DTR playing low and DCD reading low again.  
            Return False
        ElseIf intPinStatus = MODEM_STATUS_DCD Then
            Return True
        Else
            APEX_Firing_Software.LabelErrorDisplay.Text = "Unexpected value returned from Pickle Switch Check: " & intPinStatus & ".  Continuing firing..."
            Return False
        End If
    End Function
End Class
