' An options form part built on AS_BASE. It keeps per-instance station arrays typed by its own
' structures, except the airport array, which reuses ASA_DataFilesWorker.airportsStruct, plus
' shared download arrays. Visibility drives its lifetime: becoming visible calls RestorePanel,
' becoming hidden calls OnEsc and then OnDispose, and disposal also calls OnDispose. The three
' OPTOBJ handlers are empty, so gauge broadcasts have no effect here.
Partial Public Class ASA_Options : Inherits AS_BASE

#Region "Members and Properties"

    Friend WithEvents OPTOBJ As APGauge
    Public bLoaded As Boolean
    Dim startVolume As Integer

    ''' <summary>
    ''' Has the same fields as ASA_DataFilesWorker.VORNDBStationsStruct but is a distinct type, so
    ''' arrays of one cannot be assigned to the other without copying field by field.
    ''' </summary>
    Public Structure VORNDBStationsStruct
        Friend ICAOID As String
        Friend Latitude As Single
        Friend Longitude As Single
        Friend ElevationFt As Single
        Friend Name As String
        Friend Frequency As Single
        Friend Type As String
        Friend TACAN As Byte
        Friend TACANMagic As Byte
        Friend Disabled As Byte
    End Structure

    Public Structure downloadedStationsStruct
        Friend ICAOID As String
        Friend Latitude As Single
        Friend Longitude As Single
        Friend ElevationFt As Single
        Friend Name As String
        Friend wasOriginal As Integer
        Friend Disabled As Integer
    End Structure

    Public airportsStructArray() As ASA_DataFilesWorker.airportsStruct
    Public downloadedStationsStructArray() As downloadedStationsStruct
    Public vorStationsStructArray() As VORNDBStationsStruct
    Public ndbStationsStructArray() As VORNDBStationsStruct
    ''' <summary>
    ''' Shared across every ASA_Options instance; StationDLThread clears all three.
    ''' </summary>
    Private Shared mStationArray() As WorldData.Station.StationStruct
    Private Shared mVORStationArray() As WorldData.Station.VORStruct
    Private Shared mNDBStationArray() As WorldData.Station.NDBStruct
    Dim startValue As Single
    Dim bNeedsTimingVar As Boolean

    Public Property totalSeconds() As Integer
        Get
            Return m_totalSeconds
        End Get
        Set(ByVal value As Integer)
            m_totalSeconds = value
        End Set
    End Property
    Dim m_totalSeconds As Integer
    Dim bLoadingComplete As Boolean
    Dim bBlockChangeEvents As Boolean
    Dim bLoading As Boolean = False
#End Region

    Dim ASA_DisableList_Dirty_Flag As Boolean = False

    Private Sub ASA_Options_FS_BroadcastAsOffset(ByVal LSVar As Long, ByVal bBase2 As Boolean) Handles OPTOBJ.FS_BroadcastAsOffset

    End Sub
    Private Sub ASA_Options_FS_BroadcastOffset(ByVal LSVar As Long, ByVal Value As Double, ByVal bIsFinal As Boolean, ByVal bBase2 As Boolean) Handles OPTOBJ.FS_BroadcastOffset

    End Sub
    Private Sub ASA_Options_OffsetBroadcast(ByVal LSVar As Long, ByVal ASAPrms As OffsetBroadcastData) Handles OPTOBJ.OffsetBroadcast

    End Sub

#Region "Form Load and Disposed Events"

    ''' <summary>
    ''' Disposal goes through OnDispose. If the form is still visible, OnDispose hides it, which
    ''' raises VisibleChanged and runs OnEsc and OnDispose again before returning.
    ''' </summary>
    Private Sub ASA_Options_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        OnDispose()

    End Sub
    Private Sub ASA_Options_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible = True Then

            Call RestorePanel()
            ' NEW USER PASSWORD LOAD ACTION
            If ASA_New_User_Password_Choose_Button IsNot Nothing Then
                If ASA_New_User_Password_Choose_Button.Focused = True Then
                    OnEsc()
                End If
            End If

        Else
            OnEsc()
            OnDispose()
        End If

    End Sub

    Private Sub ASA_Options_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

#End Region

#Region "Generic and Utility Subroutines and Functions"

    ''' <summary>
    ''' Hides the form and clears bLoaded. Both steps are guarded, so a second call changes nothing.
    ''' </summary>
    Private Sub OnDispose()
        If Me.Visible = True Then
            Me.Visible = False
        End If
        If bLoaded = True Then

            bLoaded = False
        End If


    End Sub

    Private Sub OnEsc()

    End Sub

#End Region

#Region "Station Download Queries and NDB / VOR Station Downloads and Updates"


    Private Shared Sub StationDLThread()

        mStationArray = Nothing
        mVORStationArray = Nothing
        mNDBStationArray = Nothing

    End Sub
#End Region

End Class
