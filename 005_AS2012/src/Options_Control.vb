' Holds the designer-generated fields and constructor of a Windows Forms user control that gathers
' simulation options. The options cover thermal and draft generation, wake strength, cloud and
' storm depiction, wind control and logging. The fields declared here keep the control's working
' state: load status, selected files, merge status and station arrays. The constructor builds the
' child controls first, then sets double-buffered painting, and only then clears the loading flag.
Imports WorldData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base class release its handle even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True). It is
            ' Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always reached, so the base cleanup runs whether or not the component container was
            ' disposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These three HiFiButtons act on thermal edits (save, cancel, delete selected).
    ''' </summary>
    Friend WithEvents btn_Save_Thermal_Edits As HiFiSimControls.HiFiButton
    Friend WithEvents but_Cancel_Thermal_Edits As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Delete_Selected_Thermals As HiFiSimControls.HiFiButton
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents gb_Thermals_VertAir As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ol_draft_generation As System.Windows.Forms.Label
    ''' <summary>
    ''' Each of the five HiFiTrackBar fields has a Label with the same suffix after its prefix, such
    ''' as os_Draft_Generation and ol_draft_generation.
    ''' </summary>
    Friend WithEvents os_Draft_Generation As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents ol_thermal_generation As System.Windows.Forms.Label
    Friend WithEvents os_Thermal_Generation As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents ol_Maximum_Updraft_Thermal_Rate As System.Windows.Forms.Label
    Friend WithEvents os_Maximum_Updraft_Thermal_Rate As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents ol_Maximum_Downdraft_Rate As System.Windows.Forms.Label
    Friend WithEvents os_Maximum_Downdraft_Rate As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents os_WakeStrength As HiFiSimControls.HiFiTrackBar
    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class attach to these controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents oc_CreateVirtualStations As System.Windows.Forms.CheckBox
    Friend WithEvents oc_EnhanceRouteCoverage As System.Windows.Forms.CheckBox
    Friend WithEvents oc_DepictHurricanes As System.Windows.Forms.CheckBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents ol_WakeStrength As System.Windows.Forms.Label
    Friend WithEvents chk_selSim As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cb_PreventCloudRedraws As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Depict_Tstorms_with_CB As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These three radio buttons choose one depiction mode. WinForms radio buttons that share a
    ''' parent container exclude one another automatically.
    ''' </summary>
    Friend WithEvents radio_depict_dwc As System.Windows.Forms.RadioButton
    Friend WithEvents radio_depict_smooth As System.Windows.Forms.RadioButton
    Friend WithEvents radio_depict_standard As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' The ceiling values are stored as raw text, and nothing here parses or range-checks them.
    ''' </summary>
    Friend WithEvents txt_suppression_ceiling As System.Windows.Forms.TextBox
    Friend WithEvents txt_GraduationCeiling As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents oc_ForceWindLock As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ExportLogs As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_AutoRefreshAI As System.Windows.Forms.CheckBox
    Friend WithEvents cb_UseStratusforFog As System.Windows.Forms.CheckBox
    Friend WithEvents btn_LoadDefaults As HiFiSimControls.HiFiButton
    Friend WithEvents cb_StratoCumulus As System.Windows.Forms.CheckBox
    Friend WithEvents oc_PostPlanGraphics As System.Windows.Forms.CheckBox
    Friend WithEvents oc_LocalWriteswithDWC As System.Windows.Forms.CheckBox
    Friend WithEvents chk_OvercastEnhancement As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ReduceVisInCloud As System.Windows.Forms.CheckBox
    Friend WithEvents chk_HideProfileAtStart As System.Windows.Forms.CheckBox
    Friend WithEvents chk_enable_direct_wind_control As System.Windows.Forms.CheckBox

#Region "variables and constructor"
    ''' <summary>
    ''' The field initializer runs before the constructor body, so this stays True for the whole of
    ''' InitializeComponent.
    ''' </summary>
    Dim bLoading As Boolean = True
    Dim tabCurrIndex As Integer ' index of current subcontrol
    Dim selectedFile As String
    ''' <summary>
    ''' Nothing means no file has been chosen for editing yet. selectedFile also starts as Nothing
    ''' by default.
    ''' </summary>
    Dim selectedEditFile As String = Nothing
    Dim isDirty As Boolean
    Dim MergeData As UpdateMergeAction
    ''' <summary>
    ''' Starts False, while MergeData stays Nothing until it is assigned.
    ''' </summary>
    Dim MergingData As Boolean = False
    ''' <summary>
    ''' Both arrays are Nothing until filled, so code must check before indexing them.
    ''' </summary>
    Dim stationArray As Station.StationStruct()
    Dim vorndbArray As Station.VORNDBStruct()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' With AllPaintingInWmPaint and UserPaint, this makes the control paint to an off-screen
        ' buffer, which reduces flicker.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' UpdateStyles pushes the style bits set above onto the control's window.
        Me.UpdateStyles()
        ' This is cleared only after all initialization is complete.
        bLoading = False
    End Sub
#End Region
End Class
