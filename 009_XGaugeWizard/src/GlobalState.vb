''' <summary>
''' State shared by the wizard's forms: Index is the simulator picked in FSXOrP3D (0 FSX, 1 Prepar3D)
''' and Label is the simulator's folder that Form1 puts in front of every simulator path.
''' </summary>
Public Module GlobalState
    Public Index As Integer = 0
    Public Label As String = Nothing
End Module

''' <summary>
''' How RunWizard05 edits the panel files: append after the last entry, insert and keep the last N,
''' or put the backup back.
''' </summary>
Public Enum SelectionMode
    ShowAll
    KeepLast
    RemoveBlock
End Enum
