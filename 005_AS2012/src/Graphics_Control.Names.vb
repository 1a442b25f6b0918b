Partial Public Class Graphics_Control
    ''' <summary>The label that shows the installed capture (ASA_Graphics_Capture sets it after an install).</summary>
    Public Function GetLabelControl_lblActiveSnapshotName() As Label
        Return lbl_installed_capture
    End Function
End Class
