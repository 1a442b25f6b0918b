''' <summary>
''' Panel codes passed to FSXE_Engine.HideControls and frmMain.EnableButtons. The HideControls loop
''' runs 0 to 10, so every code stays in that range.
''' </summary>
Public Enum Ctl
    Main = 0
    Options = 7
    SkyEdit = 8
    Selector = 9
    Edit = 10
End Enum

''' <summary>
''' Output formats stored in cloudOutput, wavesOutput and runwayOutput: 0 for 32-bit, 1 for DXT5.
''' </summary>
Public Enum eFSXEOutput
    ABGR8888 = 0
    DXT5 = 1
End Enum
