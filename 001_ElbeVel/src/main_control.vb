' Declares the child controls of a Windows Forms user control and releases its designer component
' container when the control is disposed. Labels and picture boxes come in pairs named after the
' same scenery feature, such as flare, lightning, parking, runway markings and asphalt or concrete
' surfaces. Numbered labels and an airport panel sit alongside them. Every control field is
' WithEvents, so Handles clauses can attach event handlers to it directly.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class main_control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not on the finalizer path where
            ' disposing is False. The Nothing check covers the case where no component container
            ' was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this runs in Finally, the base control still disposes its handle and child
            ' controls even if releasing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_flare As System.Windows.Forms.Label
    Friend WithEvents lbl_lightning As System.Windows.Forms.Label
    Friend WithEvents picFlare As System.Windows.Forms.PictureBox
    Friend WithEvents picLightning As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents pnl_Airport As System.Windows.Forms.Panel
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents lbl_parking As System.Windows.Forms.Label
    Friend WithEvents lbl_aptsigns As System.Windows.Forms.Label
    Friend WithEvents lbl_rwybump As System.Windows.Forms.Label
    Friend WithEvents lbl_rwymarkings As System.Windows.Forms.Label
    Friend WithEvents picParking As System.Windows.Forms.PictureBox
    Friend WithEvents picRwyBump As System.Windows.Forms.PictureBox
    Friend WithEvents picAptSigns As System.Windows.Forms.PictureBox
    Friend WithEvents picRwyMarkings As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_concretetwy As System.Windows.Forms.Label
    Friend WithEvents lbl_concreterwy As System.Windows.Forms.Label
    Friend WithEvents lbl_asphalttwy As System.Windows.Forms.Label
    Friend WithEvents lbl_asphaltrwy As System.Windows.Forms.Label
    Friend WithEvents picTaxiConcrete As System.Windows.Forms.PictureBox
    Friend WithEvents picTaxiAsphalt As System.Windows.Forms.PictureBox
    Friend WithEvents picRwyConcrete As System.Windows.Forms.PictureBox
    Friend WithEvents picRwyAsphalt As System.Windows.Forms.PictureBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the other controls here, this button comes from the HiFiSimControls library rather
    ''' than System.Windows.Forms.
    ''' </summary>
    Friend WithEvents btn_RoadsandRailTab As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_asphaltrwyfeatures As System.Windows.Forms.Label
    Friend WithEvents picRwyAsphaltFeatures As System.Windows.Forms.PictureBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbl_concreterwyfeatures As System.Windows.Forms.Label
    Friend WithEvents picRwyConcreteFeatures As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Both flags are plain fields with no designer role and start as False.
    ''' </summary>
    Private bLoading, bDebug As Boolean

End Class
