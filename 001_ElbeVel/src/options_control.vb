' Designer half of a Windows Forms user control that lays out an options panel: sky checkboxes,
' radio-button groups choosing between texture variants and sizes, action buttons and captions.
' Each control is a WithEvents field, so a method with a Handles clause on it is wired to its
' events. Dispose releases the designer's component container before the base control.
<Global.System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class options_control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose call; when disposing is False,
            ' managed objects must not be touched, and a Nothing container means there is nothing
            ' to release.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in every case so the base control releases its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The three sky checkboxes are independent, so any combination of night, dusk and day can be
    ''' ticked.
    ''' </summary>
    Friend WithEvents chk_SkyNight As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SkyDusk As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SkyDay As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons sharing one GroupBox are mutually exclusive, so each pair or trio here yields
    ''' one choice.
    ''' </summary>
    Friend WithEvents option_DXTwaves As System.Windows.Forms.RadioButton
    Friend WithEvents option_32bitwaves As System.Windows.Forms.RadioButton
    Friend WithEvents btn_create_backup As HiFiSimControls.HiFiButton
    Friend WithEvents btn_restore_backup As HiFiSimControls.HiFiButton
    Friend WithEvents btn_viewLog As HiFiSimControls.HiFiButton
    Friend WithEvents btn_ValidateFiles As HiFiSimControls.HiFiButton
    Friend WithEvents btn_SelectAll As HiFiSimControls.HiFiButton
    Friend WithEvents btn_DeslectAll As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Crypt As HiFiSimControls.HiFiButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents option_dxtrunwayfeatures As System.Windows.Forms.RadioButton
    Friend WithEvents option_32bitrunwayfeatures As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Water waves pick one of two sizes, 512 or 1024.
    ''' </summary>
    Friend WithEvents option_1024waterwaves As System.Windows.Forms.RadioButton
    Friend WithEvents option_512waterwaves As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents option_1024watercolor As System.Windows.Forms.RadioButton
    Friend WithEvents option_512watercolor As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Water colour offers three sizes: 256, 512 or 1024.
    ''' </summary>
    Friend WithEvents option_256watercolor As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents option_2048cirrus As System.Windows.Forms.RadioButton
    Friend WithEvents option_1024cirrus As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Cirrus offers three sizes: 512, 1024 or 2048.
    ''' </summary>
    Friend WithEvents option_512cirrus As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Clouds As System.Windows.Forms.Label
    Friend WithEvents lbl_Sky As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Water As System.Windows.Forms.Label
    Friend WithEvents lbl_SunMoon As System.Windows.Forms.Label
    Friend WithEvents lbl_AirportTextures As System.Windows.Forms.Label
    Friend WithEvents lbl_Roads As System.Windows.Forms.Label
    Friend WithEvents lbl_lights As System.Windows.Forms.Label

    'Flag to indicate that control is loading or setting defaults and ensure events fired by initializing the properties
    '  are not processed and that the values derived from the initialization are not saved as default values.
End Class
