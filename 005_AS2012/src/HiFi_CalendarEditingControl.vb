' Turns a DateTimePicker into the in-cell editor for a DataGridView date column, showing dates in
' short format. The grid gives it the owning grid and row index, asks which keys it keeps, and
' reads the edited value back as a short date string. When the picked date changes, OnValueChanged
' sets the changed flag and marks the grid's current cell dirty so the grid commits the new value.
' EditingControlDataGridView must be set before the value changes, since OnValueChanged calls
' through it.
Imports System.Windows.Forms

''' <summary>
''' Derived to implement the IDataGridViewEditingControl interface.
''' </summary>
Public Class HiFi_CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl


#Region "Member variables"
    ''' <summary>
    ''' Hosting grid, assigned by the grid through EditingControlDataGridView and used by
    ''' OnValueChanged to report edits.
    ''' </summary>
    Private dataGridViewControl As DataGridView
    ''' <summary>
    ''' Set to True by OnValueChanged; the grid reads and resets it through
    ''' EditingControlValueChanged.
    ''' </summary>
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer
#End Region

#Region "Constructor"
    Public Sub New()
        Format = DateTimePickerFormat.Short
    End Sub
#End Region

#Region "IDataGridViewEditingControl Members"
    ''' <summary>
    ''' Font goes to the whole control, but the colors go only to the drop-down calendar, not to the
    ''' text portion.
    ''' </summary>
    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' Formatted with the current culture's short date pattern, the same text that
            ' GetEditingControlFormattedValue returns.
            Return Me.Value.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored; a string that DateTime.Parse cannot read
            ' throws instead of being skipped.
            If TypeOf value Is String Then
                Me.Value = DateTime.Parse(CType(value, String))
            End If
        End Set
    End Property

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                ' Any other key stays with the picker only when the grid does not claim it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Value.ToShortDateString()
    End Function

    ''' <summary>
    ''' There is nothing to prepare, so selectAll has no effect.
    ''' </summary>
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' The control's size does not depend on its value, so the grid never needs to
            ' reposition it.
            Return False
        End Get
    End Property
#End Region

#Region "Handling new values"
    Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
        ' Notify the DataGridView that the contents of the cell have changed.
        valueIsChanged = True
        ' Without this the grid would not see the cell as edited and could discard the new date.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub
#End Region

End Class
