Imports System
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Drawing
Imports ElbeVel.Hifisim


''' <summary>
''' Every member is Shared, so all forms and threads see one copy for the life of the process.
''' Nothing here locks, so callers must order cross-thread reads and writes.
''' </summary>
<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Data_Class

   'Public shared Data variables and references

    'For cross thread use
    Public Shared CurrName As String
    Public Shared CurrSelName As String
    Public Shared NewName As String
    ''' <summary>
    ''' This holds Nothing, not an empty array, until it is assigned, so check it before reading
    ''' Length.
    ''' </summary>
    Public Shared setNames() As String

    Public Shared FSXPath As String             'Actual path to the FSX root directory
    Public Shared FSXAppData As String          'Path to [My]Documents/.../"\Flight Simulator X Files"
    Public Shared AppPath As String             'FSXScapeChanger.exe Path
    Public Shared FSXEAppData As String         'Path to [My]Documents/.../FSXScape Changer
    Public Shared FSXEBackupAppData As String      'Path to [My]Documents/FSXScape Changer Backup

    ''' <summary>
    ''' Integer 0 converts to False in VB, so these flags start off, as the uninitialised ones do.
    ''' </summary>
    Public Shared DisableGFX As Boolean = 0
    Public Shared MsgBoxActive As Boolean = 0
    Public Shared UseImageTool As Boolean
    Public Shared FSXE_ShuttingDown As Boolean = False
    Public Shared bMainLoading As Boolean = False
    Public Shared installedSetChanged As Boolean = 0
    Public Shared ignoreSave As Boolean = 0
    Public Shared bLaunchFSXAfterThemeInstall As Boolean = 0
    Public Shared bFSXNonLocal As Boolean = 0  'In a Vista/Win7 environment without admin privileges
    Public Shared fResult As String

   'ASX Specific variables.
    Public Shared bASXSkyScapeMode As Boolean
    Public Shared bASXAutoInstall As Boolean
    Public Shared bASXFileValid As Boolean
    Public Shared bFromASX As Boolean
    Public Shared bFromASA As Boolean
    ''' <summary>
    ''' Until assigned, these hold Date.MinValue, so an early comparison sees the earliest possible
    ''' date.
    ''' </summary>
    Public Shared ASXFileDate As Date
    Public Shared currFiledate As Date
    Public Shared lastFileUpdate As Integer
    Public Shared transType As ImageTransitionControl.TransitionTypes
    Public Shared timerInterval As Integer
    Public Shared currControl As String
    Public Shared mTooltip As ToolTip

   'Used for Controls
    Public Shared installConfigTrueCount As Integer
    Public Shared currSoundType As Integer

    Public Shared mSoundPlay As FSXE_Sound

   ' a Cross Tab for effect size for each weather type
    Public Shared cloudSize As Integer
    Public Shared cloudOutput As Integer
    Public Shared wavesOutput As Integer
    Public Shared cirrusSize As Integer
    Public Shared watercolorSize As Integer
    Public Shared wavesSize As Integer
    Public Shared runwayOutput As Integer

   ' Simconnect texture var
    Public Shared WxTextureCat As String
    Public Shared WxTextureName As String
    Public Shared WxTextureVariation As String

   ' Autoscale factors

    Public Shared autoScaleSize As Single              'what we are changing things to in AutoScale

    Public Shared currDPIValue As Single               ' used to set Windows Design mode if DPI changes

End Class
