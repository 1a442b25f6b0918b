Partial Public Class Options_Control
    ''' <summary>The kind of station data being edited, as chosen in the station-file list.</summary>
    Private ReadOnly Property dat_file_edit_type As String
        Get
            Return cbo_station_edits.Text
        End Get
    End Property
End Class
