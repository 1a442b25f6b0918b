' Declares the child controls of a map UserControl and its private state fields, builds the
' control with custom double-buffered painting, and disposes the designer component container on
' teardown. The fields hold only their starting values here. The constructor sets one flag and
' then runs InitializeComponent before it changes the paint styles, so that order of steps is
' fixed.
Imports DraroFenSimControls
Imports WorldData
Imports System.Data.OleDb
Imports System.Math
Imports WorldData.SharedRecord
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any method declared with a matching Handles
    ''' clause is attached to the events of whatever instance is assigned to the field, and it is
    ''' attached again whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tvw_weather As System.Windows.Forms.TreeView
    Friend WithEvents imgTreeView As System.Windows.Forms.ImageList
    Friend WithEvents btn_north As HiFiSimControls.HiFiButton
    Friend WithEvents btn_south As HiFiSimControls.HiFiButton
    Friend WithEvents btn_east As HiFiSimControls.HiFiButton
    Friend WithEvents btn_west As HiFiSimControls.HiFiButton
    Friend WithEvents btn_north_west As HiFiSimControls.HiFiButton
    Friend WithEvents btn_north_east As HiFiSimControls.HiFiButton
    Friend WithEvents btn_south_west As HiFiSimControls.HiFiButton
    Friend WithEvents btn_south_east As HiFiSimControls.HiFiButton
    Friend WithEvents btn_center As HiFiSimControls.HiFiButton
    Friend WithEvents btn_zoom_in As HiFiSimControls.HiFiButton
    Friend WithEvents btn_zoom_out As HiFiSimControls.HiFiButton
    Friend WithEvents btn_winds_level_minus As HiFiSimControls.HiFiButton
    Friend WithEvents btn_winds_level_plus As HiFiSimControls.HiFiButton
    Friend WithEvents txt_winds_level As System.Windows.Forms.TextBox
    Friend WithEvents txt_seek_station As System.Windows.Forms.TextBox
    Friend WithEvents btn_find_now As HiFiSimControls.HiFiButton
    Friend WithEvents chk_lock_to_FS_position As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Stations As System.Windows.Forms.CheckBox
    Friend WithEvents chk_airports As System.Windows.Forms.CheckBox
    Friend WithEvents chk_route As System.Windows.Forms.CheckBox
    Friend WithEvents chk_clouds As System.Windows.Forms.CheckBox
    Friend WithEvents chk_precipitation As System.Windows.Forms.CheckBox
    Friend WithEvents chk_visibility As System.Windows.Forms.CheckBox
    Friend WithEvents chk_winds As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Legends As HiFiSimControls.HiFiButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chk_METREPs As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VORNDBs As System.Windows.Forms.CheckBox
    Friend WithEvents slide_gamma As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_wx_range_minus As HiFiSimControls.HiFiButton
    Friend WithEvents btn_wx_range_plus As HiFiSimControls.HiFiButton
    Friend WithEvents txt_wx_range As System.Windows.Forms.TextBox
    Friend WithEvents lbl_globalprogress As System.Windows.Forms.Label
    Friend WithEvents btn_delete_waypoint As HiFiSimControls.HiFiButton
    Friend WithEvents btn_add_waypoint As HiFiSimControls.HiFiButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btn_change_flight_plan As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_route As System.Windows.Forms.Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_Briefing As HiFiSimControls.HiFiButton
    Friend WithEvents slider_range As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label3 As Label
    Friend WithEvents lbl_Range As Label

    ''' <summary>
    ''' Field initializers run at construction after the base constructor and before the constructor
    ''' body, so a LegendsForm instance exists for every Map_Control, whether or not it is ever
    ''' shown.
    ''' </summary>
    Private LegendsForm As LegendsForm = New LegendsForm
    Public startedflag As Boolean = False
    Private autorefreshswitch, firstrun, CONTROL_DOWN, LeftMouseButtonDown As Boolean
    Private autoRefreshTime, ZoomTime, OutlineTime As Integer
    Public gotoinitlock As Boolean = False
    Public InitLockTog As Boolean = False 'Initial toggle of lock

    ''' <summary>
    ''' zoombusy starts as True while outlinebusy starts as False, so the two busy flags do not
    ''' begin in the same state.
    ''' </summary>
    Private zoombusy As Boolean = True
    Private outlinebusy As Boolean = False
    ''' <summary>
    ''' Holds the local time at which this instance was constructed until something reassigns it.
    ''' </summary>
    Private lastwheel As Date = Now
    Private currentlod As Integer = 0
    Private shadowbmp As Bitmap = Nothing
    Private refreshavailable As Boolean = False
    Public lasthoveredid As String = Nothing
    Private clickOccured As Boolean = False
    Private doubleclick As Boolean = False
    Private mouseisdowngrid As Boolean = False
    Private lastgridy As Bitmap = Nothing
    Private drawShadow As Boolean = False
    Private BriefingSelection As WorldData.Weather.WeatherType
    Private currentforecasttime As String = ".now"
    Private currentforecastrange As Integer = 30  'Minutes
    Private drawTimer As Point
    ''' <summary>
    ''' Like LegendsForm, a MapPopUp_Dialog is created eagerly with every control instance.
    ''' </summary>
    Private poppopup As New MapPopUp_Dialog
    Private onetwoclickfix As Integer = 0
    Private MouseIsInsideMap As Boolean = False

    Public Sub New()
        ' Setting this before InitializeComponent overrides its False initializer first, so code
        ' that runs during InitializeComponent already sees True.
        drawShadow = True
        InitializeComponent()
        ' AllPaintingInWmPaint makes the control ignore background erase messages and do all
        ' drawing in the paint pass, which cuts flicker together with the next two styles.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' DoubleBuffer sends painting to an off-screen buffer that is copied to the screen in one
        ' step, so partly drawn frames are not seen.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' UserPaint makes the control paint itself rather than leaving painting to the operating
        ' system.
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' UpdateStyles applies the styles set above to the control's existing window.
        Me.UpdateStyles()
    End Sub

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class Dispose still runs if disposing the
        ' components throws.
        Try
            ' The components container is left alone when disposing is False, which is the
            ' finalizer path, and when it is Nothing, which is the case if no designer components
            ' were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
