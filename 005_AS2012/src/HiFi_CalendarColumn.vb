''' <summary>
''' Grid column whose cells edit a date through HiFi_CalendarEditingControl (Download_Control's
''' date column). A new row starts at today's date.
''' </summary>
Public Class HiFi_CalendarColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New HiFi_CalendarCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing passes this check. Any other template must pass the IsAssignableFrom test,
            ' or an InvalidCastException is thrown before the base template changes.
            If value IsNot Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(HiFi_CalendarCell)) Then
                Throw New InvalidCastException("Must be a HiFi_CalendarCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class

''' <summary>
''' Cell of HiFi_CalendarColumn: holds a Date, shown in short date format.
''' </summary>
Public Class HiFi_CalendarCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        ' "d" is the short date pattern of the current culture.
        Me.Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' This cast holds because EditType below makes the grid create a
        ' HiFi_CalendarEditingControl for this cell.
        Dim ctl As HiFi_CalendarEditingControl = CType(DataGridView.EditingControl, HiFi_CalendarEditingControl)
        ' An empty or DBNull cell opens the editor at DefaultNewRowValue, which is today's date.
        If Me.Value Is Nothing OrElse IsDBNull(Me.Value) Then
            ctl.Value = CDate(Me.DefaultNewRowValue)
        Else
            ctl.Value = CDate(Me.Value)
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(HiFi_CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' Declaring Date makes the grid treat the stored and parsed values as dates, not as
            ' text.
            Return GetType(Date)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' .Date drops the time of day, so a 14:30 clock time gives midnight of the same day.
            Return Date.Now.Date
        End Get
    End Property
End Class
