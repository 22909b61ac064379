' Declares the main window as a Windows Forms form that holds its menu items, toolbar buttons,
' file dialogs and status timer as WithEvents fields, so handlers attached with Handles react to
' them once they are assigned. Alongside the controls it keeps lookup tables of display names for
' logged values, graph channels, error codes and flag bits. It also keeps shared state: loaded GPX
' data, the log file list, the unit choice and saved window positions and sizes. The constructor
' builds the controls, and Dispose releases the component container before the base form cleans
' up.
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports System.Environment
Imports System.Drawing
Imports System.IO.Ports
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing, and events from a control reach Handles clauses only
    ''' after an instance is assigned to the field.
    ''' </summary>
    Friend WithEvents METRICToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents INCHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPlayer As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenPlayerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOpenCourse As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExitWithoutSavingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbStatusFlagsGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenStatusFlagsGraphToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoMoveNewLogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorderlessGraphViewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadGPXFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenGPXFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MinimizeAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerResetStatusText As System.Windows.Forms.Timer
    Friend WithEvents ImportConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSettingsFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsddbConfig As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbmConfig1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbmConfig2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbmConfig3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbmConfig4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbmConfig5 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Held as a string because the value carries a letter suffix, which a numeric type could not
    ''' store.
    ''' </summary>
    Dim LatestFirmwareSupp As String = "0.88m"
    ''' <summary>
    ''' Column names for logged records; flag and error fields appear twice, once raw and once with
    ''' a "(Text)" suffix for their readable form.
    ''' </summary>
    Public DataValueNames() As String = {"Latitude", "Longitude", "Elevation", "Time", "Sat", "Altitude", "Variometer", "Course", "GroundSpeed", "VerticalSpeed", "FlightTime", "Voltage", "Current", "Capacity", "Watts", "RCQuality", "RCRSSI", "Compass", "NickAngle", "RollAngle", "MagnetField", "MagnetInclination", "MotorCurrent", "BL_Temperature", "AvailableMotorPower", "FC_I2C_ErrorCounter", "AnalogInputs", "NCFlag", "NCFlag(Text)", "Servo", "WP", "FCFlags2", "FCFlags2(Text)", "ErrorCode", "ErrorCode(Text)", "TargetBearing", "TargetDistance", "RCSticks", "GPSSticks"}
    ''' <summary>
    ''' Graph channel names, where multi-channel values from the list above are split into numbered
    ''' entries, for example MotorCurrent becomes MotorCurrent1 through MotorCurrent12 and Compass
    ''' becomes Compass1 and Compass2.
    ''' </summary>
    Public GraphValuesNames() As String = {"Latitude", "Longitude", "Elevation", "Sat", "Altitude", "Variometer", "Course", "GroundSpeed", "VerticalSpeed", "Voltage", "Current", "Capacity", "Watt", "RCQuality", "RCRSSI", "Compass1", "Compass2", "NickAngle", "RollAngle", "MagnetField", "MagnetInclination1", "MagnetInclination2", "MotorCurrent1", "MotorCurrent2", "MotorCurrent3", "MotorCurrent4", "MotorCurrent5", "MotorCurrent6", "MotorCurrent7", "MotorCurrent8", "MotorCurrent9", "MotorCurrent10", "MotorCurrent11", "MotorCurrent12", "BL_Temperature1", "BL_Temperature2", "BL_Temperature3", "BL_Temperature4", "BL_Temperature5", "BL_Temperature6", "BL_Temperature7", "BL_Temperature8", "BL_Temperature9", "BL_Temperature10", "BL_Temperature11", "BL_Temperature12", "AvailableMotorPower", "FC_I2C_ErrorCounter", "AnalogInput1", "AnalogInput2", "AnalogInput3", "AnalogInput4", "Servo1", "Servo2", "Servo3", "TargetBearing", "TargetDistance", "RCStick1", "RCStick2", "RCStick3", "RCStick4", "RCStick5", "RCStick6", "RCStick7", "RCStick8", "RCStick9", "RCStick10", "RCStick11", "RCStick12", "GPSStick1", "GPSStick2", "GPSStick3"}
    ''' <summary>
    ''' Index 0 is the no-error text, so a code used as an index must stay within the array bounds
    ''' or an IndexOutOfRangeException is raised.
    ''' </summary>
    Public ErrorCodesNaviStrings() As String = {"No Error", "FC not compatible", "MK3Mag not compatible", "no FC communication", "no MK3Mag communication", "no GPS communication", "bad compass value", "RC Signal lost", "FC spi rx error", "ERR: no NC communication", "ERR: FC Nick Gyro", "ERR: FC Roll Gyro", "ERR: FC Yaw Gyro", "ERR: FC Nick Acc", "ERR: FC Roll ACC", "ERR: FC Z-ACC", "ERR: Pressure sensor", "ERR: FC I2C", "ERR: Bl Missing", "Mixer Error", "FC: Carefree Error", "ERR: GPS lost", "ERR: Magnet Error", "Motor restart", "BL Limitation", "Waypoint range", "ERR:No SD-Card", "ERR:SD Logging aborted", "ERR:Flying range!", "ERR:Max Altitude", "No GPS Fix"}
    ''' <summary>
    ''' Combines the names in FCFlagsStrings, FCFlagsStrings2 and NCFlagsStrings with ErrorCode into
    ''' one list for the flags graph.
    ''' </summary>
    Public GraphFlagsNames() As String = {"Start", "Motor Run", "Fly", "Free", "Manual Control", "Carefree", "Alt Hold", "Position Hold", "Coming Home", "Target Reached", "GPS OK", "Calibrate", "Vario trim up", "Vario trim down", "ErrorCode", "LowBat", "Failsafe", "Emerg. Landing", "Range Limit", "No Serial Link"}
    ''' <summary>
    ''' Eight single-bit masks, bit 0 (1) through bit 7 (128), so a value ANDed with one entry is
    ''' nonzero only when that bit is set.
    ''' </summary>
    Public ErrorCodesBits() As Byte = {1, 2, 4, 8, 16, 32, 64, 128}
    ''' <summary>
    ''' Eight names, the same count as ErrorCodesBits, so each name can pair with the mask at the
    ''' same index.
    ''' </summary>
    Public FCFlagsStrings() As String = {"Motor Run", "Fly", "Calibrate", "Start", "Emergency Landing", "LowBat", "Vario trim up", "Vario trim down"}
    Public FCFlagsStrings2() As String = {"Carefree", "Alt Hold", "Failsafe"}
    Public NCFlagsStrings() As String = {"Free", "Position Hold", "Coming Home", "Range Limit", "No Serial Link", "Target Reached", "Manual Control", "GPS OK"}
    Public corruptGPXLoaded As Boolean
    ''' <summary>
    ''' Starts at 1 before any menu choice changes it.
    ''' </summary>
    Public UNIT As Integer = 1
    Public CurrentGPXFile As String
    Public isLoading As Boolean
    Public MKGPX As _GPX
    Private isUpdatingTV As Boolean
    Public LogFiles() As _LOGDIR
    Private mkg As String = ""
    Private mb As Integer
    Private _synctime As String
    Public timeIsSet As Boolean
    Public BadGPXFile As Boolean
    Private MKToolPos As Point
    Private MKToolSiz As Size
    ''' <summary>
    ''' In Visual Basic the bound is the last index, so (10) gives eleven elements, 0 through 10;
    ''' MKGraphSiz matches.
    ''' </summary>
    Public MKGraphPos(10) As Point
    Public MKGraphSiz(10) As Size
    Public MKGridPos As Point
    Public MKGridSiz As Size
    Public MKOSDPos As Point
    Public MKOSDSiz As Size
    Public MKCoursePos As Point
    Public MKCourseSiz As Size
    Public MKPlayerPos As Point
    ''' <summary>
    ''' Ten graph views, indexes 0 through 9, while _graphValues just below has eleven slots,
    ''' indexes 0 through 10.
    ''' </summary>
    Public _graphView(9) As GraphView
    Public _graphValues(10) As GraphValues
    ''' <summary>
    ''' Count of graph views in use, kept apart from the fixed array size.
    ''' </summary>
    Public _graphViewsCounter As Integer
    Private lastname As String = ""
    Private ProblemAt() As String
    Public MaxSpeed As Double
    Public MaxBaroHeight As Long
    Private cmdline As String
    Private CurrentSetting As Integer

    ''' <summary>
    ''' Builds and assigns the designer controls; until this call returns, every WithEvents field is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' components stays Nothing when no designer component needs it, and on finalizer calls
            ' disposing is False, so managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the base form releases its window handle and child controls after this
            ' form's own components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
