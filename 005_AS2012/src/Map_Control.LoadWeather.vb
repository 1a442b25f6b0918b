' Partial user control that declares its child widgets as event-bound fields and adds a load
' routine. The routine fills the tree view, selects and focuses its first node, lets the drop
' panel accept drag-and-drop, and leaves the control marked clean. The m_Loading flag is held True
' for the whole fill-and-select step, so any code that checks it can tell those changes come from
' the load.
Partial Class Map_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to these controls; assigning a new instance
    ''' to a field moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton2 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton3 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton4 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton5 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton6 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton7 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton8 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton9 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton10 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton11 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton12 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton13 As HiFiSimControls.HiFiButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents HiFiButton14 As HiFiSimControls.HiFiButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents HiFiButton15 As HiFiSimControls.HiFiButton
    ''' <summary>
    ''' Drops onto this panel are only accepted once LoadWeather has set AllowDrop.
    ''' </summary>
    Friend WithEvents DropTarget As System.Windows.Forms.Panel
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents HiFiTrackBar1 As HiFiSimControls.HiFiTrackBar
    Friend WithEvents HiFiButton16 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton17 As HiFiSimControls.HiFiButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents HiFiButton18 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton19 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton20 As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents HiFiButton21 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiTrackBar2 As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label8 As System.Windows.Forms.Label

    Public Sub LoadWeather()
        ' Raised before FillTreeView so the selection change below also happens while the flag is
        ' set; setting SelectedNode raises the TreeView's BeforeSelect and AfterSelect events.
        m_Loading = True
        FillTreeView()
        ' Guards the empty case, where Nodes(0) would throw ArgumentOutOfRangeException; with no
        ' nodes nothing is selected or focused.
        If TreeView1.Nodes.Count > 0 Then
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            TreeView1.Focus()
        End If
        DropTarget.AllowDrop = True
        m_Loading = False
        ' Cleared last, after m_Loading drops, so any m_Dirty value set during the fill or
        ' selection is discarded and the freshly loaded state counts as unchanged.
        m_Dirty = False
    End Sub
End Class
