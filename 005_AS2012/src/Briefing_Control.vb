Imports ASA_Data
Imports User_FlightPlan
Imports User_FlightPlan.FlightPlan
Imports AS2012.PeldaTo
Imports ZalnoBex
Imports UserAircraft
Imports System.Drawing.Printing
Imports HiFiSimControls
Imports System.Math
Imports avmath
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.ComponentModel
Imports AS2012.hififlight_private

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Briefing_Control
   Inherits System.Windows.Forms.UserControl

   ''' <summary>
   ''' Dispose frees everything registered in this container, but only when disposing is True.
   ''' </summary>
   Private components As System.ComponentModel.IContainer

   ' Component declarations
   Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
   ''' <summary>
   ''' WithEvents lets handlers in other parts of this partial class bind to these controls with
   ''' Handles clauses.
   ''' </summary>
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
   Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
   Friend WithEvents Label_Speed As System.Windows.Forms.Label
   Friend WithEvents Label_CruiseAlt As System.Windows.Forms.Label
   Friend WithEvents Label_Waypoints As System.Windows.Forms.Label
   Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
   Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
   Friend WithEvents Label_AlternateID As System.Windows.Forms.Label
   Friend WithEvents Label_DestinationID As System.Windows.Forms.Label
   Friend WithEvents Label_DepartureID As System.Windows.Forms.Label
   Friend WithEvents Label8 As System.Windows.Forms.Label
   Friend WithEvents Label9 As System.Windows.Forms.Label

   Friend WithEvents btn_change_flight_plan As HiFiSimControls.HiFiButton
   Friend WithEvents btn_Summary As HiFiSimControls.HiFiButton
   Friend WithEvents btn_InstallXGraphics As HiFiSimControls.HiFiButton
   Friend WithEvents btn_Print As HiFiSimControls.HiFiButton
   Friend WithEvents btn_Refresh As HiFiSimControls.HiFiButton
   Friend WithEvents Timer1 As System.Windows.Forms.Timer
   Friend WithEvents Timer2 As System.Windows.Forms.Timer
   Friend WithEvents btn_print_log As HiFiSimControls.HiFiButton
   Friend WithEvents btn_InstallGEPRO As HiFiSimControls.HiFiButton
   Friend WithEvents chk_surfaceinfo As System.Windows.Forms.CheckBox
   Friend WithEvents btn_add_waypoint As HiFiSimControls.HiFiButton
   Friend WithEvents btn_delete_waypoint As HiFiSimControls.HiFiButton
   Friend WithEvents btn_Export_Plan As HiFiSimControls.HiFiButton
   Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton

   ''' <summary>
   ''' Each field below without an initializer starts at its type's default: False, zero or Nothing.
   ''' </summary>
   Private m_PlanLoaded As Boolean = False
   Private m_FlightPlan As User_FlightPlan.FlightPlan.FPStruct
   Private m_ToolTip As System.Windows.Forms.ToolTip
   Private m_FormatLeft As System.Drawing.StringFormat
   Private m_FormatRight As System.Drawing.StringFormat
   Private m_Button As System.Windows.Forms.Button
   Private m_CheckBox As System.Windows.Forms.CheckBox
   Private m_ComboBox As System.Windows.Forms.ComboBox
   Private m_PageNumber As Short
   Private m_PageCount As Short
   Private m_Printing As Boolean
   Private m_LineIndex As Short
   ''' <summary>
   ''' m_Text1 and m_Text2 are initialized so they are never Nothing before their first assignment.
   ''' </summary>
   Private m_Text1 As String = ""
   Private m_Text2 As String = ""
   Private m_PrintFont As System.Drawing.Font
   Private m_PrintReader As System.IO.StringReader
   Private m_Refreshing As Boolean = False
   ''' <summary>
   ''' The field initializer runs before the constructor body, so this is already True while
   ''' InitializeComponent creates and configures the designer controls.
   ''' </summary>
   Private m_Initializing As Boolean = True
   Private m_Bitmap As System.Drawing.Bitmap = Nothing

   ''' <summary>
   ''' Designer-generated components must exist before the styles and timer below are touched, so
   ''' InitializeComponent runs first; Timer1 is only usable after it.
   ''' </summary>
   Public Sub New()
       InitializeComponent()
       ' AllPaintingInWmPaint only takes effect together with UserPaint; with DoubleBuffer the
       ' control paints off-screen to avoid flicker. UpdateStyles applies the three flags at
       ' once.
       Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
       Me.SetStyle(ControlStyles.DoubleBuffer, True)
       Me.SetStyle(ControlStyles.UserPaint, True)
       Me.UpdateStyles()
       ' Timer1 starts ticking from construction, before the control is shown or sited on a form.
       Timer1.Enabled = True
       ' m_ToolTip is created without a container, so it is not added to components here.
       m_ToolTip = New System.Windows.Forms.ToolTip()
       ' The registry lookup below runs only when ASA_Data.fsVersion is empty.
       If ASA_Data.fsVersion = "" Then
           Dim keyPath As String = ""
           Dim valueName As String = ""
           Dim installPath As String = Nothing
           Dim regKey As RegistryKey = Nothing
           Try
               ' OpenSubKey opens the key read-only and returns Nothing when the key does not
               ' exist; the GetValue call on the next line then throws, and the Catch handles it.
               regKey = Registry.LocalMachine.OpenSubKey(keyPath)
               ' GetValue returns Nothing when the named value is absent, and CStr converts the
               ' object it returns.
               installPath = CStr(regKey.GetValue(valueName))
               If Not installPath.EndsWith("") Then
                   installPath &= ""
               End If
               regKey.Close()
           Catch ex As Exception
               ' Any failure in the lookup leaves installPath as Nothing, so the constructor still
               ' completes and m_Initializing is still cleared.
               installPath = Nothing
           Finally
               ' This Finally check closes the key on the failure path too, and skips Close when
               ' OpenSubKey returned Nothing.
               If regKey IsNot Nothing Then
                   regKey.Close()
               End If
           End Try
       End If
       ' m_Initializing stays True for the whole constructor body and is cleared only as its last
       ' step.
       m_Initializing = False
   End Sub

   ''' <summary>
   ''' DebuggerNonUserCode makes the debugger step over this method by default.
   ''' </summary>
   <DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
       Try
           ' When disposing is False the call comes from finalization, so managed components are
           ' left alone and only the base cleanup runs.
           If disposing AndAlso components IsNot Nothing Then
               components.Dispose()
           End If
       Finally
           ' Placed in Finally so the base control's handle and resources are freed even if
           ' disposing a component throws.
           MyBase.Dispose(disposing)
       End Try
   End Sub

End Class
