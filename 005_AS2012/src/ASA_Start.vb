Imports System.Threading

''' <summary>
''' Program start (MyType WindowsFormsWithCustomSubMain). On an STA thread it takes the screen's
''' DPI, creates ASA_Engine (splash, licence check, start-up), runs the message loop until the
''' program asks to shut down, then lets ASA_Engine.CleanUp stop the threads, save the options and
''' restart when ASARestart is set.
''' Switches: /sp1 forces SimConnect SP1 mode, /ipclog logs the IPC traffic.
''' </summary>
Public Module ASA_Start

    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim dpi As Single = 96, dpiY As Single = 96
        Using gr As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            dpi = gr.DpiX
            dpiY = gr.DpiY
        End Using

        Dim engine As New ASA_Engine(dpi, HasSwitch("sp1"), HasSwitch("ipclog"), dpiY)

        ' The loop ends once shutdown is asked for (licence refused, Close from the tray menu or
        ' the main window, restart after a simulator switch).
        Dim ctx As New ApplicationContext
        Dim watch As New System.Windows.Forms.Timer With {.Interval = 250}
        AddHandler watch.Tick, Sub()
                                   If ASA_Data.ASA_ShuttingDown Then
                                       watch.Stop()
                                       ctx.ExitThread()
                                   End If
                               End Sub
        watch.Start()
        Application.Run(ctx)

        ASA_Engine.CleanUp()
        GC.KeepAlive(engine)
    End Sub

    Private Function HasSwitch(ByVal name As String) As Boolean
        For Each a As String In Environment.GetCommandLineArgs().Skip(1)
            If String.Equals(a.TrimStart("-"c, "/"c), name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
End Module
