' Runs a step-by-step wizard on a borderless, draggable form. The Next and Back handlers move
' CurrentWizardScreen, and DisplayWizardScreen maps screens 1 to 6 onto the display and run
' methods. During construction the form shows the FSXOrP3D dialog and stores the root folder in
' GlobalState.Label and a copy folder in ConfigCopyPath. Screen 2 copies support files into place,
' screen 4 fills DataFiles with the text files to edit, and screen 6 rewrites each of those files.
' That rewrite parses numbered entries, renumbers them by the mode chosen on screen 5, and inserts
' a new entry and a block of lines, keeping a backup beside each file. The fields carry choices
' from one screen to the next, so the screens depend on running in order.
#Region "Imports"
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports HiFiSimControls
Imports System.Drawing.Printing
Imports System.IO
#End Region

Public Class Form1

#Region "Variable Declarations"

    ''' <summary>
    ''' Drag anchor: the negated client point of the last mouse press. MouseUp parks Y at -100 so
    ''' that MouseMove stops dragging until the next press.
    ''' </summary>
    Private mOffset As Point
    ''' <summary>
    ''' Chosen on screen 5 from the three radio buttons and read throughout RunWizard05: ShowAll
    ''' appends after the last entry, KeepLast inserts at position KeepEntries and renumbers the
    ''' rest, and RemoveBlock only restores backups.
    ''' </summary>
    Private FilterMethod As SelectionMode = SelectionMode.ShowAll
    ''' <summary>
    ''' Position at which KeepLast inserts the new entry. RunWizard05 sets it to the combo value
    ''' minus one, so picking 5 gives 4. The default of 5 holds until that runs.
    ''' </summary>
    Private KeepEntries As Integer = 5
    ''' <summary>
    ''' Screen 0 is the welcome text set in Form1_Load. Next raises this counter to at most 10, but
    ''' only 1 to 6 have a handler in DisplayWizardScreen.
    ''' </summary>
    Private CurrentWizardScreen As Integer = 0
    ''' <summary>
    ''' Full paths of the files RunWizard05 edits. Nothing means the list is empty, and every add
    ''' grows the array by one with ReDim Preserve. DisplayWizard03 clears it, and DisplayWizard04
    ''' or SubEnumerateDirectory fills it.
    ''' </summary>
    Private DataFiles() As String = Nothing
    ''' <summary>
    ''' Selects the branch in each Select Case that builds paths under GlobalState.Label.
    ''' SetDefaultDirectory sets it, and the wizard texts also show it to the user.
    ''' </summary>
    Private ExeLinkPath As String = Nothing
    ''' <summary>
    ''' Destination folder for the extra files copied on screen 2. When it is Nothing, those copies
    ''' are skipped and the wizard goes straight to its closing text.
    ''' </summary>
    Private ConfigCopyPath As String = Nothing
    ''' <summary>
    ''' Horizontal DPI read once in New. GetMyDPI needs it, so it must be filled before that call.
    ''' </summary>
    Private dpiX As Single
    ''' <summary>
    ''' Holds the DPI as a ratio to 96, not as a DPI value, once GetMyDPI has run. For example, 120
    ''' DPI gives 1.25.
    ''' </summary>
    Private OldDPI As Single = 96
#End Region

#Region "New"
    Public Sub New()

        InitializeComponent()

        ' The three styles together give flicker-free double-buffered painting. UpdateStyles
        ' applies them to the window that already exists.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)

        UpdateStyles()

        ' A temporary Graphics is the way to read the screen DPI here. It is disposed straight
        ' away because it holds a device context.
        Dim g As Graphics = CreateGraphics()
        Me.dpiX = g.DpiX
        g.Dispose()

        ' Order matters: GetMyDPI needs dpiX from above, and DisplayForm needs ExeLinkPath already
        ' set. DisplayForm also blocks on a modal dialog before this form is shown.
        GetMyDPI()
        SetDefaultDirectory()
        DisplayForm()

        ' MouseDown is wired by hand, unlike MouseUp and MouseMove, which use Handles clauses.
        ' Without this line mOffset would never take the press point and dragging would not follow
        ' the cursor.
        AddHandler Me.MouseDown, AddressOf Form1_MouseDown

    End Sub
#End Region

#Region "Initialisation"

    ''' <summary>
    ''' Sets up screen 0. Every optional control is hidden so that later screens can show only what
    ''' they need.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Back stays hidden on screens 0 to 2. Button2_Click never goes below screen 2 either, so
        ' the file copying done on screen 2 cannot be reached again by going back.
        BackButton.Enabled = False
        BackButton.Visible = False

        ModeRadioOne.Visible = False
        ModeRadioTwo.Visible = False
        ModeRadioThree.Visible = False

        ApplyToAllCheck.Visible = False

        ValueComboBox.Visible = False
        ComboLabel.Visible = False

        ' Preselects the fourth combo item. Its numeric text, minus one, becomes KeepEntries if
        ' the user keeps the default.
        ValueComboBox.SelectedIndex = 3
        TitleLabel.Text = "Welcome"
        DetailLabel.Text = "Thank you for downloading and trying this product."
        DetailLabel.Text += StringDecryptor.DecodeString(1256019394)
        DetailLabel.Text += StringDecryptor.DecodeString(1256019260)
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += StringDecryptor.DecodeString(1256016569)
        DetailLabel.Text += String.Empty

    End Sub

#End Region

#Region "Screen Content"

    ''' <summary>
    ''' Screen 1 is an information page only. It changes no state, so the next Next goes on to the
    ''' file work of screen 2.
    ''' </summary>
    Private Sub DisplayWizard01()

        BackButton.Enabled = False
        BackButton.Visible = False

        TitleLabel.Text = StringDecryptor.DecodeString(1256016861)
        DetailLabel.Text = StringDecryptor.DecodeString(1256016642)
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += StringDecryptor.DecodeString(1256016017)

    End Sub

    ''' <summary>
    ''' Screen 2 prepares the simulator folder. It backs up a config file, edits it, copies one
    ''' support file into the simulator tree and, when ConfigCopyPath is set, two more into that
    ''' folder. Any failure goes to the Catch, which puts the config backup back in place.
    ''' </summary>
    Private Sub DisplayWizard02()

        BackButton.Enabled = False
        BackButton.Visible = False

        Dim SimRoot As String = Nothing
        Dim ConfigFile As String
        Dim FileNumber As Integer
        Dim ConfigTemp As String
        Dim TargetFile As String
        Dim SourceFile As String

        ' Builds the root folder from GlobalState.Label plus a suffix chosen by ExeLinkPath. If
        ' neither case matches, SimRoot stays Nothing and the outer Else shows the closing
        ' message.
        Select Case ExeLinkPath
            Case StringDecryptor.DecodeString(1256016068)
                SimRoot = GlobalState.Label & StringDecryptor.DecodeString(1256016082)
            Case StringDecryptor.DecodeString(1256016121)
                SimRoot = GlobalState.Label & StringDecryptor.DecodeString(1256016119)
        End Select

        If Not SimRoot Is Nothing And Dir(SimRoot, FileAttribute.Directory) <> String.Empty Then

            Try

                ConfigFile = SimRoot & StringDecryptor.DecodeString(1256015878)
                ConfigTemp = SimRoot & StringDecryptor.DecodeString(1256015930)

                ' Removes a leftover temp copy from an earlier run before the new backup is made.
                If Dir(ConfigTemp, FileAttribute.Normal) <> String.Empty Then
                    Kill(ConfigTemp)
                End If

                ' Make a copy of the original before it is touched
                FileCopy(ConfigFile, ConfigTemp)

                FileNumber = FreeFile()
                FileOpen(FileNumber, ConfigFile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                PrintLine(FileNumber, StringDecryptor.DecodeString(1256015966))
                FileClose(FileNumber)

                FileCopy(ConfigTemp, ConfigFile)

                Kill(ConfigTemp)

                SourceFile = Nothing
                TargetFile = Nothing

                ' The file to install depends on ExeLinkPath. In the first branch it also depends
                ' on whether the root path contains a given string, which picks one of two source
                ' files beside the executable.
                Select Case ExeLinkPath
                    Case StringDecryptor.DecodeString(1256016068)
                        TargetFile = GlobalState.Label & StringDecryptor.DecodeString(1256015959)
                        If GlobalState.Label.Contains(StringDecryptor.DecodeString(1256015999)) Then
                            SourceFile = Application.StartupPath & StringDecryptor.DecodeString(1256015988)
                        Else
                            SourceFile = Application.StartupPath & StringDecryptor.DecodeString(1256016273)
                        End If
                    Case StringDecryptor.DecodeString(1256016121)
                        TargetFile = GlobalState.Label & StringDecryptor.DecodeString(1256016306)
                        SourceFile = Application.StartupPath & StringDecryptor.DecodeString(1256016346)
                End Select

                FileCopy(SourceFile, TargetFile)

                SourceFile = Application.StartupPath & StringDecryptor.DecodeString(1256016359)

                ' With a copy folder, two more files are copied and the wizard stays open at the
                ' next step. The early Exit Sub keeps NextButton from getting the closing caption.
                If ConfigCopyPath IsNot Nothing Then

                    TargetFile = ConfigCopyPath & StringDecryptor.DecodeString(1256016137)
                    FileCopy(SourceFile, TargetFile)

                    SourceFile = Application.StartupPath & StringDecryptor.DecodeString(1256016146)
                    TargetFile = ConfigCopyPath & StringDecryptor.DecodeString(1256016184)
                    FileCopy(SourceFile, TargetFile)

                    TitleLabel.Text = StringDecryptor.DecodeString(1256016193)
                    DetailLabel.Text = StringDecryptor.DecodeString(1256016248)
                    DetailLabel.Text += vbNewLine
                    DetailLabel.Text += vbNewLine
                    DetailLabel.Text += StringDecryptor.DecodeString(1256016017)

                    Exit Sub

                End If

                ' No copy folder: the caption set on NextButton is the one Button1_Click tests, so
                ' the next click closes the form.
                TitleLabel.Text = StringDecryptor.DecodeString(1256017430)
                DetailLabel.Text = StringDecryptor.DecodeString(1256017442)
                NextButton.Text = StringDecryptor.DecodeString(1256017865)

            Catch ex As Exception

                ' Best effort to put the backed-up config back. A failure here is swallowed so
                ' that the error screen below is still shown.
                Try

                    Dim RestoreFile As String = SimRoot & StringDecryptor.DecodeString(1256015878)
                    Dim RestoreTemp As String = SimRoot & StringDecryptor.DecodeString(1256015930)

                    ' Put the copy back
                    FileCopy(RestoreTemp, RestoreFile)

                    Kill(RestoreTemp)

                Catch ex2 As Exception

                End Try

                TitleLabel.Text = StringDecryptor.DecodeString(1256017430)
                DetailLabel.Text = StringDecryptor.DecodeString(1256017882) & ExeLinkPath & StringDecryptor.DecodeString(1256017112)
                NextButton.Text = StringDecryptor.DecodeString(1256017865)

            End Try

        Else

            ' Reached when the root folder could not be built or does not exist. The wizard ends
            ' with the closing caption on NextButton.
            TitleLabel.Text = StringDecryptor.DecodeString(1256017430)
            DetailLabel.Text = StringDecryptor.DecodeString(1256016901)
            NextButton.Text = StringDecryptor.DecodeString(1256017865)

        End If

    End Sub

    ''' <summary>
    ''' Screen 3 shows the chosen path and offers the apply-to-all option. DataFiles is cleared here
    ''' so that going Back and then Next again does not add entries twice.
    ''' </summary>
    Private Sub DisplayWizard03()

        BackButton.Enabled = True
        BackButton.Visible = True

        TitleLabel.Text = StringDecryptor.DecodeString(1256017299)
        DetailLabel.Text = StringDecryptor.DecodeString(1256017319) & ExeLinkPath & StringDecryptor.DecodeString(1256017365)
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += StringDecryptor.DecodeString(1256017192)
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += StringDecryptor.DecodeString(1256016017)

        DataFiles = Nothing
        ApplyToAllCheck.Visible = True

    End Sub

    ''' <summary>
    ''' Screen 5 shows the mode choices and the count combo that RunWizard05 reads on screen 6.
    ''' Button2_Click hides them again on Back.
    ''' </summary>
    Private Sub DisplayWizard05()

        BackButton.Enabled = True
        BackButton.Visible = True

        TitleLabel.Text = StringDecryptor.DecodeString(1256014226)
        DetailLabel.Text = StringDecryptor.DecodeString(1256014269)
        DetailLabel.Text += StringDecryptor.DecodeString(1256014112)
        DetailLabel.Text += StringDecryptor.DecodeString(1256015519)
        DetailLabel.Text += StringDecryptor.DecodeString(1256015390)
        DetailLabel.Text += StringDecryptor.DecodeString(1256015762)
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += vbNewLine
        DetailLabel.Text += StringDecryptor.DecodeString(1256015837)

        ModeRadioOne.Visible = True
        ModeRadioTwo.Visible = True
        ModeRadioThree.Visible = True

        ValueComboBox.Visible = True
        ComboLabel.Visible = True

    End Sub

#End Region

#Region "Wizard Directory Selection"

    ''' <summary>
    ''' Screen 4 fills DataFiles. With ApplyToAllCheck ticked it scans fixed folders under the root;
    ''' otherwise it lists only the items ticked in the SelectAircraft dialog. Either way it then
    ''' reports how many files were collected.
    ''' </summary>
    Private Sub DisplayWizard04()

        BackButton.Enabled = True
        BackButton.Visible = True

        ApplyToAllCheck.Visible = False

        Dim Frm As SelectAircraft
        Dim AircraftName As String
        Dim PanelFile As String
        Dim PanelName As String
        Dim AircraftPath As String
        Dim AircraftPath2 As String

        Try

            If ApplyToAllCheck.Checked Then

                ' Clears any earlier list so the scan below starts from empty and adds no
                ' duplicates.
                DataFiles = Nothing

                ' Each folder is scanned two levels down by SubEnumerateDirectory, which adds to
                ' DataFiles. The first branch scans three roots, the second one.
                Select Case ExeLinkPath
                    Case StringDecryptor.DecodeString(1256016068)
                        SubEnumerateDirectory(GlobalState.Label & StringDecryptor.DecodeString(1256016082))
                        SubEnumerateDirectory(GlobalState.Label & StringDecryptor.DecodeString(1256014739))
                        SubEnumerateDirectory(GlobalState.Label & StringDecryptor.DecodeString(1256014783))
                    Case StringDecryptor.DecodeString(1256016121)
                        SubEnumerateDirectory(GlobalState.Label & StringDecryptor.DecodeString(1256016119))
                End Select

                TitleLabel.Text = StringDecryptor.DecodeString(1256014789)
                ' The count is UBound + 1 because the array is zero-based, so an upper bound of 2
                ' reports 3 files.
                DetailLabel.Text = StringDecryptor.DecodeString(1256014822) & (UBound(DataFiles) + 1).ToString() & StringDecryptor.DecodeString(1256014608)
                DetailLabel.Text += vbNewLine
                DetailLabel.Text += vbNewLine
                DetailLabel.Text += StringDecryptor.DecodeString(1256016017)

                Exit Sub

            End If

            ' The dialog is modal, so its checked items are read only after the user closes it.
            ' Frm is disposed once they have been copied into DataFiles.
            Frm = New SelectAircraft
            Frm.ShowDialog()

            If Frm.CheckedListBox1.CheckedItems IsNot Nothing Then

                For Each AircraftName In Frm.CheckedListBox1.CheckedItems

                    ' Items that end with one marker string and contain a separator string name a
                    ' specific panel; all other items use the default file path under the aircraft
                    ' folder.
                    If AircraftName.EndsWith(StringDecryptor.DecodeString(1256014648)) And AircraftName.Contains(StringDecryptor.DecodeString(1256014640)) Then

                        ' InStr is 1-based while Substring is 0-based. If the separator starts at
                        ' InStr position 8, the aircraft name is characters 0 to 6 and the panel
                        ' name starts at 0-based index 9. The next line then drops the panel
                        ' text's final character.
                        PanelName = AircraftName.Substring(InStr(AircraftName, StringDecryptor.DecodeString(1256014640), CompareMethod.Binary) + 1)
                        PanelName = PanelName.Substring(0, PanelName.Length - 1)
                        AircraftName = AircraftName.Substring(0, InStr(AircraftName, StringDecryptor.DecodeString(1256014640), CompareMethod.Binary) - 1)

                        AircraftPath = GlobalState.Label & StringDecryptor.DecodeString(1256014665) & AircraftName & StringDecryptor.DecodeString(1256021586)

                        If DataFiles Is Nothing Then
                            ReDim DataFiles(0)
                        Else
                            ReDim Preserve DataFiles(UBound(DataFiles) + 1)
                        End If

                        ' Tries the panel file in one subfolder form first and falls back to a
                        ' second form if the first does not exist. The fallback's existence is not
                        ' checked.
                        PanelFile = AircraftPath & StringDecryptor.DecodeString(1256014687) & PanelName & StringDecryptor.DecodeString(1256014538)

                        If Not System.IO.File.Exists(PanelFile) Then
                            PanelFile = AircraftPath & StringDecryptor.DecodeString(1256014696) & PanelName & StringDecryptor.DecodeString(1256014538)
                        End If

                        DataFiles(UBound(DataFiles)) = PanelFile

                    Else

                        AircraftPath2 = GlobalState.Label & StringDecryptor.DecodeString(1256014665) & AircraftName & StringDecryptor.DecodeString(1256021586)

                        If DataFiles Is Nothing Then
                            ReDim DataFiles(0)
                        Else
                            ReDim Preserve DataFiles(UBound(DataFiles) + 1)
                        End If

                        DataFiles(UBound(DataFiles)) = AircraftPath2 & StringDecryptor.DecodeString(1256014693)

                    End If

                Next

            End If

            Frm.Dispose()

            TitleLabel.Text = StringDecryptor.DecodeString(1256013967)
            DetailLabel.Text = StringDecryptor.DecodeString(1256014822) & (UBound(DataFiles) + 1).ToString() & StringDecryptor.DecodeString(1256014608)
            DetailLabel.Text += vbNewLine
            DetailLabel.Text += vbNewLine
            DetailLabel.Text += StringDecryptor.DecodeString(1256016017)

        Catch ex As Exception

            TitleLabel.Text = StringDecryptor.DecodeString(1256017430)
            DetailLabel.Text = StringDecryptor.DecodeString(1256013997)
            NextButton.Text = StringDecryptor.DecodeString(1256017865)

        End Try

    End Sub

    ''' <summary>
    ''' Appends to DataFiles every file found in a subfolder two levels below controlDirectory whose
    ''' name starts with PANEL, compared without case. A missing root adds nothing.
    ''' </summary>
    Private Sub SubEnumerateDirectory(ByVal controlDirectory As String)

        Dim BuildThisPath As String

        Try

            BuildThisPath = controlDirectory

            If Dir(BuildThisPath, FileAttribute.Directory) <> String.Empty Then

                Dim DI As New System.IO.DirectoryInfo(BuildThisPath)
                Dim DIPath As System.IO.DirectoryInfo
                Dim DIPath2 As System.IO.DirectoryInfo = Nothing

                ' The outer loop walks the first level, for example one folder per aircraft. The
                ' inner loop walks that folder's children looking for PANEL folders.
                For Each DIPath2 In DI.GetDirectories

                    DIPath = New IO.DirectoryInfo(DIPath2.FullName)

                    Dim DIPath3 As System.IO.DirectoryInfo = Nothing

                    For Each DIPath3 In DIPath.GetDirectories
                        ' A per-folder Try means one folder that cannot be read only skips that
                        ' entry; the rest of the scan goes on.
                        Try

                            If UCase(DIPath3.Name).StartsWith("PANEL") Then

                                ' A folder is counted only if the expected file exists inside it,
                                ' so empty PANEL folders are not added.
                                If Dir(DIPath3.FullName & StringDecryptor.DecodeString(1256014538), FileAttribute.Normal) <> String.Empty Then

                                    If DataFiles Is Nothing Then
                                        ReDim DataFiles(0)
                                    Else
                                        ReDim Preserve DataFiles(UBound(DataFiles) + 1)
                                    End If

                                    DataFiles(UBound(DataFiles)) = DIPath3.FullName & StringDecryptor.DecodeString(1256014538)

                                End If

                            End If

                        Catch ex As Exception

                        End Try

                    Next

                    DIPath = Nothing

                Next

                DI = Nothing

            End If

        Catch ex As Exception

            TitleLabel.Text = StringDecryptor.DecodeString(1256017430)
            DetailLabel.Text = StringDecryptor.DecodeString(1256014555)
            NextButton.Text = StringDecryptor.DecodeString(1256017865)

        End Try

    End Sub

    ''' <summary>
    ''' Screen 6 applies the chosen mode to every file in DataFiles. For each file it reads the
    ''' lines, restores or skips it as needed, indexes the numbered gauge and window headers,
    ''' renumbers them for KeepLast, inserts a new gauge entry and a new window block, and writes
    ''' the result through a temp file. A separate backup copy keeps the file as it was before the
    ''' write.
    ''' </summary>
    Private Sub RunWizard05()

        BackButton.Enabled = True
        BackButton.Visible = True

        ' Each radio is tested on its own, so the last checked one wins. With none checked,
        ' FilterMethod keeps its earlier value.
        If ModeRadioOne.Checked Then
            FilterMethod = SelectionMode.ShowAll
        End If

        If ModeRadioTwo.Checked Then
            FilterMethod = SelectionMode.KeepLast
        End If

        If ModeRadioThree.Checked Then
            FilterMethod = SelectionMode.RemoveBlock
        End If

        If FilterMethod = SelectionMode.KeepLast Then
            ' The combo text is parsed with Val and lowered by one. For example, "5" gives
            ' KeepEntries 4, which is later compared with the 0-based entry numbers read from the
            ' file.
            KeepEntries = CInt(Val(ValueComboBox.Items(ValueComboBox.SelectedIndex)) - 1)
        End If

        ModeRadioOne.Visible = False
        ModeRadioTwo.Visible = False
        ModeRadioThree.Visible = False

        ValueComboBox.Visible = False
        ComboLabel.Visible = False

        Dim FilesChanged As Integer
        Dim FileIndex As Integer
        Dim FoundFirstMarker As Boolean
        Dim FileNumber As Integer
        Dim Lines As ArrayList
        Dim FoundSecondMarker As Boolean
        Dim RestoreBackup As Boolean
        Dim SkipFile As Boolean
        Dim DebugMarker As Integer
        Dim LineRead As String
        Dim BackupFile As String
        Dim BackupFile2 As String
        Dim GaugeCount As Integer
        Dim WindowLine As Integer
        Dim BlockStart As Integer
        Dim LineNumber As Integer
        Dim InsertLine As Integer
        Dim GaugeOffset As Integer
        Dim LastGaugeIndex As Integer
        Dim LastWindowIndex As Integer
        Dim HasSpecialGauge As Boolean
        Dim FirstHighGauge As Integer
        Dim LastGaugeLine As Integer
        Dim GapInNumbering As Boolean
        Dim CurrentLine As String
        Dim GaugeLines As ArrayList
        Dim GaugeIsLong As ArrayList
        Dim WindowLines As ArrayList
        Dim WindowIsLong As ArrayList
        Dim IsMarkerLine As Boolean
        Dim BackupPath As String
        Dim NumberShift As Integer
        Dim OutFileNumber As Integer
        Dim NewGaugeCount As Integer
        Dim NewIndex As Integer
        Dim NewWindowIndex As Integer
        Dim InsertGaugeAt As Integer
        Dim OutLine As String
        Dim TempPath As String
        Dim WindowIndex As Integer
        Dim WindowNumber As Integer
        Dim LineShift As Integer
        Dim WindowChanged As Boolean
        Dim StartGauge As Integer
        Dim EndGauge As Integer
        Dim EmptyLine As Boolean
        Dim GaugeIndex As Integer
        Dim NewGaugeNumber As Integer
        Dim GaugeText As String

        Try

            FilesChanged = 0

            If DataFiles IsNot Nothing Then

                ' Files are processed one at a time. A failure in one file shows a message box and
                ' moves on to the next, so FilesChanged counts only the files that got through.
                For FileIndex = 0 To UBound(DataFiles)

                    Try

                        If InStr(DataFiles(FileIndex), StringDecryptor.DecodeString(1256015656), CompareMethod.Binary) <> 0 Then
                            DebugMarker = 0
                        End If

                        FileNumber = FreeFile()
                        Lines = New ArrayList

                        FileOpen(FileNumber, DataFiles(FileIndex), OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                        SkipFile = False
                        FoundSecondMarker = False
                        FoundFirstMarker = False
                        RestoreBackup = False

                        ' Reads the whole file into Lines. A line containing the skip marker is
                        ' left out and flags the file to be skipped. Lines starting with the
                        ' string that screen 2 appends are dropped until a second section-start
                        ' line has been seen.
                        While Not EOF(FileNumber)

                            LineRead = LineInput(FileNumber)

                            If LineRead IsNot Nothing Then

                                ' A line with the restore marker, outside RemoveBlock mode, means
                                ' the backup is copied over the file before any edit. That also
                                ' clears the skip flag.
                                If InStr(LineRead, StringDecryptor.DecodeString(1256015655), CompareMethod.Binary) > 0 And FilterMethod <> SelectionMode.RemoveBlock Then
                                    RestoreBackup = True
                                End If

                                If InStr(LineRead, StringDecryptor.DecodeString(1256015707), CompareMethod.Binary) > 0 Then
                                    SkipFile = True
                                Else
                                    If LineRead.StartsWith(StringDecryptor.DecodeString(1256015966)) And Not FoundSecondMarker Then
                                    Else
                                        Lines.Add(LineRead)
                                    End If

                                    If LineRead.StartsWith(StringDecryptor.DecodeString(1256015715)) And Not FoundFirstMarker Then
                                        FoundFirstMarker = True
                                    ElseIf LineRead.StartsWith(StringDecryptor.DecodeString(1256015715)) And FoundFirstMarker Then
                                        FoundSecondMarker = True
                                    End If
                                End If

                            End If

                        End While

                        FileClose(FileNumber)

                        If RestoreBackup Then
                            ' The backup name replaces the last three characters of the path, such
                            ' as a three-letter extension, with a fixed suffix. Every backup and
                            ' temp path in this method is built the same way.
                            BackupFile = DataFiles(FileIndex).Substring(0, DataFiles(FileIndex).Length - 3) & StringDecryptor.DecodeString(1256015739)
                            If Dir(BackupFile, FileAttribute.Normal) <> String.Empty Then
                                FileCopy(BackupFile, DataFiles(FileIndex))
                            End If
                            SkipFile = False
                        End If

                        ' RemoveBlock just copies the backup back over the file, when one exists.
                        ' No parsing or rewriting happens in this mode.
                        If FilterMethod = SelectionMode.RemoveBlock Then
                            BackupFile2 = DataFiles(FileIndex).Substring(0, DataFiles(FileIndex).Length - 3) & StringDecryptor.DecodeString(1256015739)
                            If Dir(BackupFile2, FileAttribute.Normal) <> String.Empty Then
                                FileCopy(BackupFile2, DataFiles(FileIndex))
                            End If
                        End If

                        ' Files with fewer than 10 lines are treated as not worth editing and are
                        ' counted as unchanged.
                        If Lines.Count < 10 Then
                            SkipFile = True
                        End If

                        If Not SkipFile And FilterMethod <> SelectionMode.RemoveBlock Then

                            ' The count goes up before any edit is attempted. A file where no
                            ' insert line is found is still counted here, even though nothing is
                            ' written for it.
                            FilesChanged += 1

                            CurrentLine = Nothing
                            LastWindowIndex = 0
                            InsertLine = 0
                            LineNumber = 0
                            BlockStart = 0
                            WindowLines = New ArrayList
                            GaugeLines = New ArrayList
                            WindowIsLong = New ArrayList
                            GaugeIsLong = New ArrayList
                            HasSpecialGauge = False
                            LastGaugeIndex = 0
                            GaugeCount = 0
                            LastGaugeLine = 0
                            FirstHighGauge = 0
                            GaugeOffset = 0
                            WindowLine = 0

                            ' First pass: LineNumber is 1-based. For each gauge header it records
                            ' the line number, whether the header is the long or short form, and
                            ' its two-digit number. It also records the window header lines and
                            ' picks InsertLine, where the new window block will go.
                            For Each CurrentLine In Lines

                                IsMarkerLine = False
                                If CurrentLine IsNot Nothing AndAlso CurrentLine.StartsWith(StringDecryptor.DecodeString(1256015966)) Then
                                    IsMarkerLine = True
                                End If

                                LineNumber += 1

                                If CurrentLine.Length > 5 Then

                                    ' Long gauge header: the 6-character prefix matches, there is
                                    ' a marker at index 14 and the number is at 12 to 13. The
                                    ' short form below has its marker at 8 and its number at 6 to
                                    ' 7.
                                    If CurrentLine.Length > 14 AndAlso (UCase(CurrentLine.Substring(0, 6)) = StringDecryptor.DecodeString(1256014980) And CurrentLine.Substring(14, 1) = StringDecryptor.DecodeString(1256014993)) Then
                                        GaugeLines.Add(LineNumber)
                                        GaugeIsLong.Add(True)
                                        LastGaugeIndex = CInt(Val(CurrentLine.Substring(12, 2)))
                                        GaugeCount += 1
                                        ' Tracks numbers that run at or above the entry count. If
                                        ' the 4th entry is numbered 30, FirstHighGauge becomes 4
                                        ' and GaugeOffset becomes 4 + 1 - 30 = -25.
                                        If LastGaugeIndex >= GaugeCount Then
                                            LastGaugeLine = LineNumber
                                            If LastGaugeIndex >= 30 AndAlso FirstHighGauge = 0 Then
                                                FirstHighGauge = GaugeCount
                                            End If
                                            GaugeOffset = GaugeCount + 1 - LastGaugeIndex
                                        End If
                                        If CurrentLine.Contains(StringDecryptor.DecodeString(1256015017)) And CurrentLine.Contains(StringDecryptor.DecodeString(1256015014)) Then
                                            HasSpecialGauge = True
                                        End If
                                    End If

                                    If CurrentLine.Length > 9 Then

                                        If UCase(CurrentLine.Substring(0, 6)) = StringDecryptor.DecodeString(1256015029) And CurrentLine.Substring(8, 1) = StringDecryptor.DecodeString(1256014993) Then
                                            GaugeLines.Add(LineNumber)
                                            GaugeIsLong.Add(False)
                                            LastGaugeIndex = CInt(Val(CurrentLine.Substring(6, 2)))
                                            GaugeCount += 1
                                            If LastGaugeIndex >= GaugeCount Then
                                                LastGaugeLine = LineNumber
                                                If LastGaugeIndex >= 30 AndAlso FirstHighGauge = 0 Then
                                                    FirstHighGauge = GaugeCount
                                                End If
                                                GaugeOffset = GaugeCount + 1 - LastGaugeIndex
                                            End If
                                        End If

                                        If UCase(CurrentLine.Substring(0, 9)) = StringDecryptor.DecodeString(1256015046) Then
                                            WindowLine = LineNumber
                                        End If

                                        ' In ShowAll, every match of this prefix moves InsertLine,
                                        ' so the last match wins. In KeepLast only the first match
                                        ' counts, and a window whose number equals KeepEntries
                                        ' overrides it further down.
                                        If UCase(CurrentLine.Substring(0, 9)) = StringDecryptor.DecodeString(1256015062) Then
                                            If FilterMethod = SelectionMode.ShowAll Then
                                                InsertLine = LineNumber
                                            End If
                                            If FilterMethod = SelectionMode.KeepLast AndAlso InsertLine < 1 Then
                                                InsertLine = LineNumber
                                            End If
                                        End If

                                    End If

                                    ' These two shorter prefixes act only as fallbacks when no
                                    ' insert point has been found yet.
                                    If CurrentLine.Length > 6 AndAlso UCase(CurrentLine.Substring(0, 7)) = StringDecryptor.DecodeString(1256015078) AndAlso InsertLine = 0 Then
                                        If FilterMethod = SelectionMode.ShowAll Then
                                            InsertLine = LineNumber
                                        End If
                                        If FilterMethod = SelectionMode.KeepLast AndAlso InsertLine < 1 Then
                                            InsertLine = LineNumber
                                        End If
                                    End If

                                    If CurrentLine.Length > 7 AndAlso UCase(CurrentLine.Substring(0, 8)) = StringDecryptor.DecodeString(1256015088) AndAlso InsertLine = 0 Then
                                        If FilterMethod = SelectionMode.ShowAll Then
                                            InsertLine = LineNumber
                                        End If
                                        If FilterMethod = SelectionMode.KeepLast AndAlso InsertLine < 1 Then
                                            InsertLine = LineNumber
                                        End If
                                    End If

                                    ' Long window header: 7-character prefix, marker at index 15,
                                    ' number at 13 to 14. The short form checks its marker at 9
                                    ' and reads its number at 7 to 8.
                                    If CurrentLine.Length > 15 AndAlso (UCase(CurrentLine.Substring(0, 7)) = StringDecryptor.DecodeString(1256014851) And CurrentLine.Substring(15, 1) = StringDecryptor.DecodeString(1256014877)) Then
                                        WindowLines.Add(LineNumber)
                                        WindowIsLong.Add(True)
                                        LastWindowIndex = CInt(Val(CurrentLine.Substring(13, 2)))
                                        If FilterMethod = SelectionMode.KeepLast Then
                                            If Val(CurrentLine.Substring(13, 2)) = KeepEntries Then
                                                InsertLine = LineNumber
                                            End If
                                        End If
                                    End If

                                    If CurrentLine.Length > 9 AndAlso (UCase(CurrentLine.Substring(0, 7)) = StringDecryptor.DecodeString(1256014869) And CurrentLine.Substring(9, 1) = StringDecryptor.DecodeString(1256014877)) Then
                                        WindowLines.Add(LineNumber)
                                        WindowIsLong.Add(False)
                                        LastWindowIndex = CInt(Val(CurrentLine.Substring(7, 2)))
                                        If FilterMethod = SelectionMode.KeepLast Then
                                            If Val(CurrentLine.Substring(7, 2)) = KeepEntries Then
                                                InsertLine = LineNumber
                                            End If
                                        End If
                                    End If

                                End If

                            Next

                            ' A gap means the numbering jumps into the 30s partway through the
                            ' list. For example, with entries 00 to 03 followed by 30 and 31,
                            ' FirstHighGauge is 5, LastGaugeIndex is 31, and with KeepEntries 4
                            ' the gap is set.
                            GapInNumbering = False
                            If LastGaugeIndex > 30 And FirstHighGauge < 30 And FirstHighGauge > 0 And KeepEntries < FirstHighGauge Then
                                GapInNumbering = True
                            End If

                            ' Nothing is inserted or written when no insert point was found. The
                            ' file still counts in FilesChanged.
                            If InsertLine > 0 Then

                                ' This blank line pushes the original line at InsertLine down by
                                ' one. Recorded lines at or after InsertLine now sit at 0-based
                                ' index equal to their 1-based number; lines before it sit at
                                ' number minus one. The lookups below depend on this.
                                Lines.Insert(InsertLine - 1, String.Empty)

                                NewWindowIndex = 0
                                NewGaugeCount = 0

                                ' Numbers for the new entry. In ShowAll it follows the last one,
                                ' so a last gauge of 07 gives 8. In KeepLast it takes KeepEntries
                                ' once the windows reach that far.
                                If FilterMethod = SelectionMode.ShowAll Or LastWindowIndex <= KeepEntries Then
                                    NewGaugeCount = LastGaugeIndex + 1
                                End If
                                If FilterMethod = SelectionMode.KeepLast And LastWindowIndex >= KeepEntries Then
                                    NewGaugeCount = KeepEntries
                                End If
                                If FilterMethod = SelectionMode.ShowAll Or LastWindowIndex <= KeepEntries Then
                                    NewWindowIndex = LastWindowIndex + 1
                                End If
                                If FilterMethod = SelectionMode.KeepLast And LastWindowIndex >= KeepEntries Then
                                    NewWindowIndex = KeepEntries
                                End If

                                ' For KeepLast, every window numbered at or above the new slot
                                ' moves up by one to make room. Past FirstHighGauge in a gapped
                                ' list the number is kept as it is.
                                If WindowLines.Count > 0 And FilterMethod = SelectionMode.KeepLast AndAlso LastWindowIndex >= KeepEntries Then

                                    For WindowIndex = 1 To LastWindowIndex

                                        If WindowIndex <= WindowLines.Count - 1 Then

                                            WindowNumber = WindowIndex + 1
                                            LineShift = 0

                                            ' LineShift chooses between index n and n - 1 for a
                                            ' window header, depending on which one holds a gauge
                                            ' prefix. This accounts for the blank line inserted
                                            ' above.
                                            If Lines(WindowLines(WindowIndex) - 1) IsNot Nothing Then
                                                If InStr(Lines(WindowLines(WindowIndex)), StringDecryptor.DecodeString(1256014887), CompareMethod.Binary) Or InStr(Lines(WindowLines(WindowIndex)), StringDecryptor.DecodeString(1256014896), CompareMethod.Binary) > 0 Then
                                                    LineShift = 0
                                                ElseIf InStr(Lines(WindowLines(WindowIndex) - 1), StringDecryptor.DecodeString(1256014887), CompareMethod.Binary) > 0 Or InStr(Lines(WindowLines(WindowIndex) - 1), StringDecryptor.DecodeString(1256014896), CompareMethod.Binary) > 0 Then
                                                    LineShift = 1
                                                End If
                                            End If

                                            If Lines(WindowLines(WindowIndex) - LineShift).Length >= 9 Then

                                                If WindowIsLong(WindowIndex) Then
                                                    WindowNumber = CInt(Val(Lines(WindowLines(WindowIndex) - LineShift).Substring(13, 2)))
                                                Else
                                                    WindowNumber = CInt(Val(Lines(WindowLines(WindowIndex) - LineShift).Substring(7, 2)))
                                                End If

                                                If WindowNumber >= NewWindowIndex Then

                                                    WindowChanged = False

                                                    If Not GapInNumbering Or WindowIndex < FirstHighGauge - 1 Then
                                                        WindowNumber += 1
                                                    End If

                                                    If WindowIsLong(WindowIndex) Then
                                                        Lines(WindowLines(WindowIndex) - LineShift) = StringDecryptor.DecodeString(1256014958) & WindowNumber.ToString(StringDecryptor.DecodeString(1256014962)) & StringDecryptor.DecodeString(1256014877)
                                                    Else
                                                        Lines(WindowLines(WindowIndex) - LineShift) = StringDecryptor.DecodeString(1256015243) & WindowNumber.ToString(StringDecryptor.DecodeString(1256014962)) & StringDecryptor.DecodeString(1256014877)
                                                    End If

                                                End If

                                            End If

                                        End If

                                    Next

                                End If

                                ' Numbering that starts at 01 instead of 00 gives a shift. With
                                ' six entries numbered 01 to 06, LastGaugeIndex 6 is at least
                                ' GaugeCount 6, so NumberShift is 6 + 1 - 6 = 1. With 00 to 05 it
                                ' stays 0.
                                NumberShift = 0
                                If LastGaugeIndex >= GaugeCount And Not GapInNumbering Then
                                    NumberShift = GaugeCount + 1 - LastGaugeIndex
                                End If

                                ' KeepLast renumbers each gauge from the insert slot to the end.
                                ' With KeepEntries 4 and NumberShift 0, StartGauge is 3, and the
                                ' line read at GaugeLines(3) is rewritten with number 5.
                                If GaugeLines.Count > 0 And FilterMethod = SelectionMode.KeepLast AndAlso LastGaugeIndex >= KeepEntries Then

                                    StartGauge = NewGaugeCount - 1 - NumberShift
                                    EndGauge = LastGaugeIndex - 1 - NumberShift

                                    If GapInNumbering Then
                                        EndGauge = GaugeCount - 2
                                    End If

                                    For GaugeIndex = StartGauge To EndGauge

                                        GaugeText = Lines(GaugeLines(GaugeIndex))
                                        EmptyLine = False

                                        ' An empty line here is the blank inserted above. In that
                                        ' case the header is read and rewritten one line earlier,
                                        ' at the next entry's line number minus one.
                                        If GaugeText.Length < 1 Then
                                            EmptyLine = True
                                            GaugeText = Lines(GaugeLines(GaugeIndex + 1) - 1)
                                        End If

                                        ' The prefix to strip, 14 or 8 characters, is taken from
                                        ' the following entry's long flag, because the line read
                                        ' belongs to that entry. The last entry falls back to the
                                        ' short form.
                                        If GaugeIndex + 1 < GaugeIsLong.Count Then
                                            If GaugeIsLong(GaugeIndex + 1) Then
                                                GaugeText = GaugeText.Substring(14)
                                            Else
                                                GaugeText = GaugeText.Substring(8)
                                            End If
                                        Else
                                            GaugeText = GaugeText.Substring(8)
                                        End If

                                        NewGaugeNumber = GaugeIndex + 2

                                        If NumberShift > 0 Then
                                            NewGaugeNumber += NumberShift
                                        End If

                                        ' In a gapped list, entries near the high block are
                                        ' renumbered from 30 upward, offset from FirstHighGauge.
                                        ' An entry with the special marker, when one was seen,
                                        ' gets a fixed 37.
                                        If GapInNumbering AndAlso GaugeIndex > FirstHighGauge - 3 Then
                                            If HasSpecialGauge And GaugeText.Contains(StringDecryptor.DecodeString(1256015014)) Then
                                                NewGaugeNumber = 37
                                            Else
                                                NewGaugeNumber = 30 + (GaugeIndex - FirstHighGauge) + 2
                                            End If
                                        End If

                                        If EmptyLine Then
                                            If GaugeIndex + 1 < GaugeIsLong.Count Then
                                                If GaugeIsLong(GaugeIndex + 1) Then
                                                    Lines(GaugeLines(GaugeIndex + 1) - 1) = StringDecryptor.DecodeString(1256015237) & NewGaugeNumber.ToString(StringDecryptor.DecodeString(1256014962)) & GaugeText
                                                Else
                                                    Lines(GaugeLines(GaugeIndex + 1) - 1) = StringDecryptor.DecodeString(1256014887) & NewGaugeNumber.ToString(StringDecryptor.DecodeString(1256014962)) & GaugeText
                                                End If
                                            Else
                                                Lines(GaugeLines(GaugeIndex + 1) - 1) = StringDecryptor.DecodeString(1256014887) & NewGaugeNumber.ToString(StringDecryptor.DecodeString(1256014962)) & GaugeText
                                            End If
                                        ElseIf GaugeIndex + 1 < GaugeIsLong.Count Then
                                            If GaugeIsLong(GaugeIndex + 1) Then
                                                Lines(GaugeLines(GaugeIndex)) = StringDecryptor.DecodeString(1256015237) & NewGaugeNumber.ToString(StringDecryptor.DecodeString(1256014962)) & GaugeText
                                            Else
                                                Lines(GaugeLines(GaugeIndex)) = StringDecryptor.DecodeString(1256014887) & NewGaugeNumber.ToString(StringDecryptor.DecodeString(1256014962)) & GaugeText
                                            End If
                                        Else
                                            Lines(GaugeLines(GaugeIndex)) = StringDecryptor.DecodeString(1256014887) & NewGaugeNumber.ToString(StringDecryptor.DecodeString(1256014962)) & GaugeText
                                        End If

                                    Next

                                End If

                                ' Decides where the new gauge entry goes. With no gauges it goes
                                ' at the window line. Otherwise, in ShowAll, it goes after the
                                ' last gauge; in KeepLast it goes just above entry KeepEntries.
                                InsertGaugeAt = 0
                                NewIndex = KeepEntries

                                If GaugeLines Is Nothing Or GaugeLines.Count < 1 Then
                                    InsertGaugeAt = WindowLine
                                    If FilterMethod = SelectionMode.KeepLast Then
                                        NewIndex = KeepEntries
                                    End If
                                    If FilterMethod = SelectionMode.ShowAll Then
                                        NewIndex = 1
                                    End If
                                Else
                                    If FilterMethod = SelectionMode.ShowAll Or LastGaugeIndex <= KeepEntries Then
                                        InsertGaugeAt = GaugeLines(GaugeLines.Count - 1)
                                    End If
                                    If FilterMethod = SelectionMode.KeepLast And LastGaugeIndex > KeepEntries Then
                                        InsertGaugeAt = GaugeLines(KeepEntries) - 1
                                    End If
                                    If FilterMethod = SelectionMode.ShowAll Or LastGaugeIndex <= KeepEntries Then
                                        NewIndex = NewGaugeCount
                                    End If
                                    If FilterMethod = SelectionMode.KeepLast And LastGaugeIndex = KeepEntries Then
                                        InsertGaugeAt -= 1
                                    End If
                                    If FilterMethod = SelectionMode.KeepLast Then
                                        NewIndex = KeepEntries
                                    End If
                                End If

                                ' The gauge entry is inserted first, then the nine-line window
                                ' block at InsertLine onward: a blank, a header numbered NewIndex,
                                ' five body lines and two blank separators. The gauge and window
                                ' entries share the same number.
                                Lines.Insert(InsertGaugeAt - NumberShift, StringDecryptor.DecodeString(1256014887) & NewIndex.ToString(StringDecryptor.DecodeString(1256014962)) & StringDecryptor.DecodeString(1256015272))
                                Lines.Insert(InsertLine + 0, String.Empty)
                                NewWindowIndex = NewIndex
                                Lines.Insert(InsertLine + 1, StringDecryptor.DecodeString(1256015243) & NewWindowIndex.ToString(StringDecryptor.DecodeString(1256014962)) & StringDecryptor.DecodeString(1256014877))
                                Lines.Insert(InsertLine + 2, StringDecryptor.DecodeString(1256015290))
                                Lines.Insert(InsertLine + 3, StringDecryptor.DecodeString(1256015308))
                                Lines.Insert(InsertLine + 4, StringDecryptor.DecodeString(1256015315))
                                Lines.Insert(InsertLine + 5, StringDecryptor.DecodeString(1256015329))
                                Lines.Insert(InsertLine + 6, String.Empty)
                                Lines.Insert(InsertLine + 7, StringDecryptor.DecodeString(1256015349))
                                Lines.Insert(InsertLine + 8, String.Empty)

                                BackupPath = DataFiles(FileIndex).Substring(0, DataFiles(FileIndex).Length - 3) & StringDecryptor.DecodeString(1256015739)
                                TempPath = DataFiles(FileIndex).Substring(0, DataFiles(FileIndex).Length - 3) & StringDecryptor.DecodeString(1256015137)

                                ' The lines are written to a temp file first. The original is then
                                ' copied to the backup path, and only after that is the temp file
                                ' copied over the original, so the backup holds the file as it was
                                ' before this write.
                                OutFileNumber = FreeFile()
                                FileOpen(OutFileNumber, TempPath, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

                                OutLine = Nothing
                                For Each OutLine In Lines
                                    PrintLine(OutFileNumber, OutLine)
                                Next

                                FileClose(OutFileNumber)

                                FileCopy(DataFiles(FileIndex), BackupPath)
                                FileCopy(TempPath, DataFiles(FileIndex))

                            End If

                            Cursor.Current = Cursors.Default

                            ' The summary is rewritten for each processed file, so after the loop
                            ' it reflects the last file. Any files not changed are reported as
                            ' DataFiles.Length minus FilesChanged.
                            TitleLabel.Text = StringDecryptor.DecodeString(1256015176)
                            DetailLabel.Text = StringDecryptor.DecodeString(1256015192) & FilesChanged.ToString() & StringDecryptor.DecodeString(1256015218)

                            If DataFiles IsNot Nothing AndAlso FilesChanged < DataFiles.Length Then
                                DetailLabel.Text += StringDecryptor.DecodeString(1256028805) & (DataFiles.Length - FilesChanged).ToString(StringDecryptor.DecodeString(1256028829)) & StringDecryptor.DecodeString(1256028821)
                            End If

                            DetailLabel.Text += vbNewLine
                            DetailLabel.Text += vbNewLine
                            DetailLabel.Text += StringDecryptor.DecodeString(1256028914)

                            ' This caption is the one Button1_Click tests, so the next click
                            ' closes the form instead of advancing.
                            NextButton.Text = StringDecryptor.DecodeString(1256017865)

                        End If

                        If FilterMethod = SelectionMode.RemoveBlock Then

                            Cursor.Current = Cursors.Default

                            TitleLabel.Text = StringDecryptor.DecodeString(1256015176)
                            DetailLabel.Text = StringDecryptor.DecodeString(1256028760)
                            DetailLabel.Text += vbNewLine
                            DetailLabel.Text += vbNewLine
                            DetailLabel.Text += StringDecryptor.DecodeString(1256029085)

                            NextButton.Text = StringDecryptor.DecodeString(1256017865)

                        End If

                    Catch ex As Exception

                        MsgBox(StringDecryptor.DecodeString(1256029130) & DataFiles(FileIndex) & StringDecryptor.DecodeString(1256029140) & ex.Message & StringDecryptor.DecodeString(1256029165), MsgBoxStyle.Exclamation)

                    End Try

                Next

                ' No file was changed outside RemoveBlock mode: a separate message replaces the
                ' summary, and the method returns.
                If FilesChanged = 0 And FilterMethod <> SelectionMode.RemoveBlock Then

                    Cursor.Current = Cursors.Default

                    TitleLabel.Text = StringDecryptor.DecodeString(1256015176)
                    DetailLabel.Text = StringDecryptor.DecodeString(1256028373)
                    DetailLabel.Text += vbNewLine
                    DetailLabel.Text += vbNewLine
                    DetailLabel.Text += StringDecryptor.DecodeString(1256029085)

                    NextButton.Text = StringDecryptor.DecodeString(1256017865)

                    Exit Sub

                End If

            End If

        Catch ex As Exception

            Cursor.Current = Cursors.Default

            TitleLabel.Text = StringDecryptor.DecodeString(1256028283)
            DetailLabel.Text = StringDecryptor.DecodeString(1256028276) & ex.Message
            DetailLabel.Text += vbNewLine
            DetailLabel.Text += vbNewLine
            DetailLabel.Text += StringDecryptor.DecodeString(1256029085)

            NextButton.Text = StringDecryptor.DecodeString(1256017865)

        End Try

    End Sub


#End Region

#Region "Execution Button Overide"

    ' Hooked up in New. The offset is where the press was, so the form keeps that point under the
    ' mouse; only presses in the top 75 pixels start a drag (see MouseMove).
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Storing the press point negated lets MouseMove add it to the screen position. A press at
        ' (40, 20) with the cursor at screen (500, 300) places the form at (460, 280).
        mOffset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Setting -100 makes -mOffset.Y equal 100, which fails the under-75 test in MouseMove, so
        ' a held button moving over the form does not drag it after release.
        mOffset.Y = -100
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Only the left button drags, and only when the press was within 75 pixels of the top
        ' edge.
        If e.Button = Windows.Forms.MouseButtons.Left And -mOffset.Y < 75 Then
            Dim Pos As Point = MousePosition
            Pos.Offset(mOffset.X, mOffset.Y)
            Location = Pos
        End If
    End Sub

    Private Sub btn_minimise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinimiseButton.Click
        Me.WindowState = FormWindowState.Minimized ' We need to minimise
    End Sub

    Private Sub btn_exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close() ' close the form
    End Sub

#End Region

#Region "Execution Button Events"

    ''' <summary>
    ''' Next handler. When the button shows the closing caption set by an end screen, the click
    ''' closes the form; otherwise it advances the counter, capped at 10, and redraws.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click

        If NextButton.Text = StringDecryptor.DecodeString(1256017865) Then
            Me.Close()
            Exit Sub
        Else
            If CurrentWizardScreen < 10 Then
                CurrentWizardScreen += 1
            End If
        End If

        DisplayWizardScreen()

    End Sub

    ''' <summary>
    ''' Back never goes below screen 2, so screens 1 and 2 and the file copying on screen 2 cannot
    ''' be repeated. It also resets the caption and hides the screen 5 controls before redrawing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click

        If CurrentWizardScreen > 2 Then
            CurrentWizardScreen -= 1
        End If

        NextButton.Text = "Next"

        ModeRadioOne.Visible = False
        ModeRadioTwo.Visible = False
        ModeRadioThree.Visible = False

        ValueComboBox.Visible = False
        ComboLabel.Visible = False
        DisplayWizardScreen()

    End Sub

    ''' <summary>
    ''' Screens 1 to 5 only display text or collect input. Screen 6 does the file edits, with the
    ''' wait cursor shown until RunWizard05 resets it. Values above 6 match no case and leave the
    ''' screen as it is.
    ''' </summary>
    Private Sub DisplayWizardScreen()

        Select Case CurrentWizardScreen

            Case 1
                DisplayWizard01()

            Case 2
                DisplayWizard02()

            Case 3
                DisplayWizard03()

            Case 4
                DisplayWizard04()

            Case 5
                DisplayWizard05()

            Case 6
                Cursor.Current = Cursors.WaitCursor ' Set cursor as hourglass
                RunWizard05()

        End Select

    End Sub

    Private Sub SetDefaultDirectory()
        ExeLinkPath = StringDecryptor.DecodeString(1256016068)
    End Sub

    ''' <summary>
    ''' Runs during construction. The modal FSXOrP3D dialog comes first, and then the root and copy
    ''' folders are read from SimulationDefaults, so every later path starts from these values.
    ''' </summary>
    Private Sub DisplayForm()

        Dim Frm As New FSXOrP3D
        Frm.ShowDialog() ' Show the option
        Frm.Close()

        GlobalState.Label = SimulationDefaults.ConfigFilePath(True)
        GlobalState.Label = GlobalState.Label
        ConfigCopyPath = SimulationDefaults.FileBackupPath(True)

    End Sub

    ''' <summary>
    ''' Stores the DPI as a scale factor relative to the standard 96, using the dpiX read in New.
    ''' </summary>
    Private Sub GetMyDPI()

        OldDPI = dpiX / 96

    End Sub

#End Region

End Class
