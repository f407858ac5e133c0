' Declares the designer half of the main window: the labels, menu items and Windows Forms timers
' it holds, and the cleanup that releases them when the form is disposed. Alongside the controls
' it keeps public state shared with the rest of the form class. This state includes Boolean flags
' for timers and connection status, retry counters, and a set of DISP_ strings that carry values
' before they are written into labels. Win32 declarations give the class access to the kernel32
' INI-file functions and to the user32 input-state check.
Imports System.IO
Imports System.IO.Ports


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally lets the base form's cleanup run even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone; components stays Nothing if the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal releases the window handle and the child controls, so it must run on
            ' both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents so that event handlers elsewhere in the partial class
    ''' can attach through Handles clauses.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents lblMemory As System.Windows.Forms.Label
    Friend WithEvents lblSenserState As System.Windows.Forms.Label
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents lblBattery As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents mnuMesureStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTiten1 As System.Windows.Forms.Label
    Friend WithEvents lblNowPress As System.Windows.Forms.Label
    Friend WithEvents lblNowTemp As System.Windows.Forms.Label
    Friend WithEvents mnuDataSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTiten2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so handlers can update labels directly but
    ''' also block the window while they run.
    ''' </summary>
    Friend WithEvents timDataRead As System.Windows.Forms.Timer
    Friend WithEvents lblStop As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each menu action below has a matching timer field further down, which suggests the action is
    ''' handed to a Tick handler rather than run inside the click itself.
    ''' </summary>
    Friend WithEvents tim5minutes As System.Windows.Forms.Timer
    Friend WithEvents mnuComSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBeforeData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdjustRtc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRtcTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPcTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timNowPcTime As System.Windows.Forms.Timer
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirSerial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWaterLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirTiten1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirTiten2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirInterval As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirMesCt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeltaAirStopKind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 基準大気圧データToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblWaterLevel As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents mnuDeltaAirType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timSaveTimeState As System.Windows.Forms.Timer
    Friend WithEvents lblCaution1 As System.Windows.Forms.Label
    Friend WithEvents lblCaution2 As System.Windows.Forms.Label
    Friend WithEvents lblCaution3 As System.Windows.Forms.Label
    Friend WithEvents timCaution As System.Windows.Forms.Timer
    Friend WithEvents mnuCopyDeltaAirToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyDeltaAirFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVer As Label
    Friend WithEvents Label15 As Label
    ''' <summary>
    ''' These timers are added without the full namespace, so they rely on the project's imported
    ''' System.Windows.Forms namespace.
    ''' </summary>
    Friend WithEvents timMesureStart As Timer
    Friend WithEvents timDataSave As Timer
    Friend WithEvents timBeforeData As Timer
    Friend WithEvents timAdjustRtc As Timer
    Friend WithEvents timComSetting As Timer
    Friend WithEvents mnuConnect As ToolStripMenuItem
    Friend WithEvents timConnect As Timer
    Friend WithEvents timEnd As Timer
    Friend WithEvents lblEndType As Label
    Friend WithEvents Label19 As Label

    'OS slip function
    Private Declare Function GetInputState Lib "USER32" () As Integer


    '////////////////////
    'Public / Common /////
    '////////////////////
    'common

    'form

    'form flag
    Public FM_MS_SC_SHOW_FLAG As Boolean

    'label flag
    Private CLICK_FLAG As Boolean

    'Timer flag
    Public TIM_CONNECT_FLAG As Boolean
    Public TIM_DATA_READ_FLAG As Boolean
    Public TIM_DATA_READ_END_FLAG As Boolean
    Public TIM_5MIN_FLAG As Boolean

    'check
    Public SHOWN_FORM As String
    ''' <summary>
    ''' BLINK_CT starts at 0 and is the only counter in this group; the other members are Boolean
    ''' flags and a form name string.
    ''' </summary>
    Public R_RTC_SET_DATE_FLAG As Boolean
    Public BLINK_CT As Integer
    Public DELTA_AIR_RUN_FLAG As Boolean
    Public RETRY_FLAG As Boolean

    'common define variant
    Public DISP_VREF As String
    Public DISP_SPAN As String
    Public DISP_ZERO As String
    Public DISP_SCALE_L As String
    Public DISP_SCALE_H As String
    Public DISP_VER As String
    Public DISP_TITEN1 As String
    Public DISP_TITEN1_20 As String
    Public DISP_TITEN2 As String
    Public DISP_INTERVAL As String
    Public DISP_SERIAL_NO As String
    Public DISP_STATE As String
    Public DISP_SENSOR_STATE As String
    Public DISP_WATER_LV As String
    Public DISP_NOW_PRESS As String
    Public DISP_TEMP As String
    Public DISP_DATETIME As String
    Public DISP_MEMORY As String
    Public DISP_BATTERY As String
    Public DISP_START As String
    Public DISP_STOP As String
    Public DISP_BATTERY_STATE As String
    Public DISP_END_TYPE As String

    ''' <summary>
    ''' BEFORE_SERIAL_NO is kept apart from DISP_SERIAL_NO, so a stored serial number can be
    ''' compared against the one currently shown.
    ''' </summary>
    Public BEFORE_SERIAL_NO As String

    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, so these retry counters are visible only
    ''' inside the form; each starts at 0.
    ''' </summary>
    Dim CONNECT_RETRY_CT As Integer
    Dim DATAREAD_RETRY_CT As Integer
    Dim INT_RETRY_CT As Integer
    ''' <summary>
    ''' BAUDRATE_CHECK is private, while the flags above are public, so only the form's own code can
    ''' change it.
    ''' </summary>
    Private BAUDRATE_CHECK As Boolean

    ''' <summary>
    ''' CONNECT_FLAG is public and starts as False, so other code reading it before any connection
    ''' attempt sees a disconnected state.
    ''' </summary>
    Public CONNECT_FLAG As Boolean

    ''' <summary>
    ''' STATE_TEXT is a separate public string from DISP_STATE and starts as Nothing.
    ''' </summary>
    Public STATE_TEXT As String


    '##############################
    'Api settings
    '##############################
    'For INI file read
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' GetPrivateProfileInt returns nDefault when the section or key is missing. The "A" aliases,
    ''' including the read and write string functions beside it, pass strings as ANSI, so non-ANSI
    ''' characters in INI paths or values may not round-trip. For GetPrivateProfileString,
    ''' lpReturnedString must be a preallocated String of at least nSize characters, because the API
    ''' writes into that buffer.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Int32, ByVal lpFileName As String) As Int32

    'For INI file write
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32

End Class
