Imports WMPLib  'This is for the Media Player

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class APEX_Firing_Software
    Inherits System.Windows.Forms.Form

    'Show file and hardware objects
    Public ThisShowFile As Showfilereader.ShowFile
    Public ThisHardware As Hardware

    ''' <summary>
    ''' Upper bound 129 gives 130 slots, index 0 through 129. The module panel and label arrays
    ''' below stop at 128, so index 129 is valid here but not there.
    ''' </summary>
    Public ShowFileModules(129) As Modules.ApexModule   'Datafile modules array
    ''' <summary>
    ''' Same bounds as ShowFileModules, so one module index can address both the show file entry and
    ''' the connected hardware entry.
    ''' </summary>
    Public ConnectedModules(129) As Modules.ApexModule  'Modules array for hardware modules actually connected

    'Audit types
    Public Const ContinuityOnly As Integer = 0
    Public Const WithScriptCompare As Integer = 1

    'THIS IS A LIST OF THE ARRAY REFERENCES FOR VARIOUS HARDWARE ARRPARAMETERS
    'HOW TO USE THIS: ConnectedModules(19).Slat = SlatHeadingValues(1)
    Public SlatHeadingValues() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M"}

    'THIS ARRAY IS FOR THE Container panels INSIDE EACH MODULE PANEL - Trying to get rid of flashing
    Private ModulePanelArray(128) As DoubleBufferPanel

    'THIS ARRAY IS FOR LABELS FOR MODULES. Again, trying to get rid of flashing
    Private ModuleLabelArray(128) As Label

    'THIS ARRAY IS FOR THE PIN DISPLAY CONTROLS FOR EACH CONNECTED MODULE. THESE CONTROLS WILL BE PLACED ON THE MODULE DISPLAY PANELS.
    Private PinsPanelArray(13, 13) As DoubleBufferPanel

    'THIS ARRAY STORES THE PIN LABEL INFORMATION.
    Private PinsLabelArray(13, 13) As Label

    'THIS VARIABLE will be used by the application to track the module selector dropdown list
    Public SelectedModule As Integer = 128

    'These strings will store the audit type based on toolstrip menu selection.
    Public SelectedContResultType As Integer

    'This variable is used to track when the APP Resize ends.
    Public TrackManualResize As Boolean

    'Media players for test music and show audio
    Private WithEvents TestMusicPlayer As New WindowsMediaPlayer
    ''' <summary>
    ''' Created when the form is constructed, separate from TestMusicPlayer, so test music and show
    ''' audio keep their own play state and events.
    ''' </summary>
    Public WithEvents Player As New WindowsMediaPlayer

    '*****************************************
    'KICK AND SCRIPT PLAYER [Fire Main Window]
    '****************************************

    'DECLARE GLOBAL VARIABLES HERE----------------------------
    Dim TimeSinceLastFire As New System.Diagnostics.Stopwatch
    Dim TimeTotalFire As New System.Diagnostics.Stopwatch
    Dim FiringInProgress As Boolean
    Dim CurrentFrame As Integer
    Dim CurrentCue As Integer

    'Boolean to track firing started and ended
    Dim FiringComplete As Boolean
    Dim JustFired As Boolean
    Dim PreviousCue As Integer
    Dim SlatNumber As Byte
    Dim FireInfoClearedCue As Integer
    Dim PriorFireClusterDelay As Integer

    Public FireInfoCurrentCue As Integer

    '*********************************************
    'TOUCH PANEL [TP Fire Tab]
    '*********************************************
    'DECLARE GLOBAL VARIABLE SPACE HERE=============================
    'This sets up an array to keep track of timing information for firing
    Public Const TPSequenceLimit As Integer = 100
    ''' <summary>
    ''' VB arrays are declared by upper index, so this holds 101 sequences, index 0 through 100.
    ''' SequenceLabelArray below takes its size from this array's upper bound when the form is
    ''' constructed. Field initializers run in declaration order, so SequenceLabelArray must stay
    ''' below this line, or it would read this array while it is still Nothing.
    ''' </summary>
    Public SequencesArray(TPSequenceLimit) As Sequence

    'Set up a variable to track when the Touch Panel is armed
    Public TouchPanelArmed As Boolean

    'These variables track time displays
    Private TPTimeSinceLastFire As New System.Diagnostics.Stopwatch
    Private TPStopwatchDisplay As New System.Diagnostics.Stopwatch

    'Touch Panel fire commands list
    Private TPFireCommands As New List(Of String)

    'Variable to track Pickle switches.  Initially set to false.
    Private TPPickleSwitchCheck As Boolean = False


    'THIS ARRAY IS FOR THE Container panels INSIDE EACH MODULE PANEL
    Private TPModulePanelArray(128) As DoubleBufferPanel

    'THIS ARRAY IS FOR LABELS FOR MODULES.
    Private TPModuleLabelArray(128) As Label

    'THIS ARRAY IS FOR THE PIN DISPLAY CONTROLS FOR EACH CONNECTED MODULE. THESE CONTROLS WILL BE PLACED ON THE MODULE DISPLAY PANELS.
    Private TPPinsPanelArray(13, 13) As DoubleBufferPanel

    'THIS ARRAY STORES THE PIN LABEL INFORMATION.
    Private TPPinsLabelArray(13, 13) As Label

    'THIS VARIABLE will be used by the application to track the module selector dropdown list
    Public TPSelectedModule As Integer = 128

    'THIS ARRAY is for Large Labels that will display for the Loaded Sequence bar that extends above
    'the touch panel sequence pushbuttons.  Size is based on the Sequence Limit in this code.
    Private SequenceLabelArray(SequencesArray.GetUpperBound(0)) As Label

    'THIS VARIABLE Tracks the "selected" sequence so we can track the shading when it is selected.  
    'It is also used for array positioning of the selected sequence (array locations start at "O")
    Public SelectedSequence As Integer = 0

    'This is the array that will store our Color information for animation
    Private TPColorSequence(30) As Color

    'This is a variable to hold the color sequence trigger count to help me track which sequece we 
    'are firing for color transitions.
    Private TPColorTriggerCount As Integer = 0

    '*********************************************
    'CIM [Fire Driver Tab]
    '*********************************************
    'THIS VARIABLE is used to track the CIM connection.
    Private CIMConnected As Boolean
    Public CIMDriverFailed As Boolean = False

    '***************FIRE TAB CLUSTER DISPLAY******************
    ' for storing the Show Areas/Cluster Information
    Public ShowAreas As List(Of String)  'Dynamic listing of areas used for clusters
    Public ShowCaliber          'Caliber associated with uploaded .sho file

    '***************** AUTO SCRIPT VARIABLES AND SCRIPT BOX FIRE VARIABLES *******************

    'Used to set ONE-TIME MESSAGES with Auto Script running
    Dim SysClearedTextBox As Boolean = False

    'Used to set ONE-TIME DROP DOWN CONTROL CLEAR At START
    Dim SysClearedDropDown As Boolean = False
    'NOTE: ABOVE is used ONCE to clear the dropdown of the default selection text to bypasses.

    'Progress display location
    Public ProgressXLocation As Integer
    Public ProgressYLocation As Integer

    'Sized continuity images
    Public SizedContYes As Bitmap
    Public SizedContNo As Bitmap
    Public SizedNScrCnt As Bitmap
    Public SizedNScrNCnt As Bitmap
    Public SizedScrCnt As Bitmap
    Public SizedScrNCnt As Bitmap
    Public SizedTPScrCnt As Bitmap
    Public SizedTPScrNCnt As Bitmap

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonTPStopwatchReset As Button
    Friend WithEvents ButtonTPStopwatchStop As Button
    Friend WithEvents LabelTestMusicPlayTime As Label
    Friend WithEvents TmrTestMusic As Timer
    Friend WithEvents LabelFilterEffect As Label
    Friend WithEvents Effect As ColumnHeader
    Friend WithEvents TextBoxFilterEffect As TextBox
    Friend WithEvents ComboBoxFilterEffect As ComboBox
    Friend WithEvents TimerEffectFilter As Timer

End Class
