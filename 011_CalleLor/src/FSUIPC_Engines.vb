''' <summary>
''' Reads twelve engine values on each pass, one value per step, into the shared
''' FSUIPC_Data.mStruct4, then raises sendData with that structure. Process runs processElement1
''' through processElement12 in fixed order. Each step asks FSUIPC_Data.mFSUIPCFunctions to queue a
''' read with FSUIPC_Read, run it with FSUIPC_Process, and fetch it with FSUIPC_Get, then scales the
''' value into one field. The only state passed between steps is _state. As soon as a step leaves it
''' nonzero, Process raises connectionClosed and stops. Values stored earlier in that pass stay in
''' mStruct4.
''' </summary>
Public Class FSUIPC_Engines
    ''' <summary>
    ''' Raised at most once per Process call, and only when all twelve steps leave _state at 0.
    ''' </summary>
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct4)
    ''' <summary>
    ''' Raised at most once per Process call, right before Process returns early or in place of
    ''' sendData.
    ''' </summary>
    Public Event connectionClosed()
    ''' <summary>
    ''' Starts at 0. A step sets it to the code left in fsuipcDataCode, or to -1 after an exception.
    ''' If mFSUIPCFunctions is Nothing, a step leaves it unchanged, so a nonzero value from an
    ''' earlier pass can carry over.
    ''' </summary>
    Dim _state As Integer


    ''' <summary>
    ''' Drives one polling pass. Each check tests the _state left by the step just run, so a failure
    ''' in step n means step n+1 and the rest never run.
    ''' </summary>
    Friend Sub Process()
        processElement1()

        ' This test covers processElement1. Each later If guards the next step the same way.
        If _state = 0 Then
            processElement2()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement3()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement4()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement5()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement6()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement7()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement8()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement9()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement10()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement11()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        If _state = 0 Then
            processElement12()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        ' The last test covers processElement12. Only a pass where all twelve checks saw 0
        ' publishes mStruct4.
        If _state = 0 Then
            RaiseEvent sendData(FSUIPC_Data.mStruct4)
        Else
            RaiseEvent connectionClosed()
        End If
    End Sub

    ''' <summary>
    ''' Reads a 2-byte value into engine1Running. CBool turns any nonzero Short into True and zero
    ''' into False.
    ''' </summary>
    Private Sub processElement1()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        ' The address is the offset handed to FSUIPC_Read, and dataSize is the byte count to
        ' fetch. returnValue is a Short to match the 2 bytes.
        returnCode = False : address = &H894 : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                ' FSUIPC_Read fills FSUIPCMemory, which FSUIPC_Get uses below to locate the
                ' fetched bytes. It also fills fsuipcDataCode, which is handed to FSUIPC_Process.
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                ' Each call runs only if the one before returned True. If any of them returns
                ' False, the field keeps its previous value.
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engine1Running = CBool(returnValue)
                ' _state is set here whether or not the chain succeeded, so the code decides
                ' whether Process goes on, not returnCode.
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            ' An exception from any of the three calls becomes -1. That is nonzero, so Process
            ' raises connectionClosed.
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as processElement1, for offset &amp;H92C into engine2Running. It runs only if
    ''' step 1 left _state at 0.
    ''' </summary>
    Private Sub processElement2()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H92C : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engine2Running = CBool(returnValue)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, for offset &amp;H9C4 into engine3Running.
    ''' </summary>
    Private Sub processElement3()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H9C4 : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engine3Running = CBool(returnValue)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, for offset &amp;HA5C into engine4Running.
    ''' </summary>
    Private Sub processElement4()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &HA5C : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engine4Running = CBool(returnValue)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Reads a 4-byte value, so returnValue is an Integer here, and stores a quarter of it as
    ''' hydraulic1pressure.
    ''' </summary>
    Private Sub processElement5()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Integer
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H8D8 : dataSize = 4 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                ' The / operator divides as Double, and CInt rounds half to even. For example,
                ' 4098 becomes 1024.5 and then 1024, while 4102 becomes 1025.5 and then 1026.
                If returnCode Then FSUIPC_Data.mStruct4.hydraulic1pressure = CInt(returnValue / 4)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 4-byte read and divide-by-4 scaling as processElement5, from offset &amp;H970 into
    ''' hydraulic2pressure.
    ''' </summary>
    Private Sub processElement6()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Integer
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H970 : dataSize = 4 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.hydraulic2pressure = CInt(returnValue / 4)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 4-byte read and divide-by-4 scaling, from offset &amp;HA08 into hydraulic3pressure.
    ''' </summary>
    Private Sub processElement7()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Integer
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &HA08 : dataSize = 4 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.hydraulic3pressure = CInt(returnValue / 4)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 4-byte read and divide-by-4 scaling, from offset &amp;HAA0 into hydraulic4pressure.
    ''' </summary>
    Private Sub processElement8()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Integer
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &HAA0 : dataSize = 4 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.hydraulic4pressure = CInt(returnValue / 4)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Reads a 2-byte signed value and rescales it so that 16384 maps to 100.
    ''' </summary>
    Private Sub processElement9()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H88C : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                ' Short times an Integer literal multiplies as Integer, so 32767 * 100 cannot
                ' overflow a Short. Worked values: 16384 gives 100, 8192 gives 50, 12000 gives
                ' 73.24 and then 73, -4096 gives -25, and 32767 gives 200.
                If returnCode Then FSUIPC_Data.mStruct4.engineThrottleLeverPosn1 = CInt(returnValue * 100 / 16384)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 2-byte read and 16384-to-100 scaling as processElement9, from offset &amp;H924.
    ''' </summary>
    Private Sub processElement10()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H924 : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engineThrottleLeverPosn2 = CInt(returnValue * 100 / 16384)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 2-byte read and 16384-to-100 scaling, from offset &amp;H9BC.
    ''' </summary>
    Private Sub processElement11()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &H9BC : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engineThrottleLeverPosn3 = CInt(returnValue * 100 / 16384)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 2-byte read and 16384-to-100 scaling, from offset &amp;HA54. This is the last step
    ''' before Process publishes mStruct4.
    ''' </summary>
    Private Sub processElement12()
        Dim address As Integer
        Dim dataSize As Integer
        Dim fsuipcDataCode As Integer
        Dim returnCode As Boolean
        Dim returnValue As Short
        Dim FSUIPCMemory As Integer
        Dim dwResult As Integer

        returnCode = False : address = &HA54 : dataSize = 2 : dwResult = 0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(address, dataSize, FSUIPCMemory, fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(fsuipcDataCode)
                If returnCode Then returnCode = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCMemory, returnValue)
                If returnCode Then FSUIPC_Data.mStruct4.engineThrottleLeverPosn4 = CInt(returnValue * 100 / 16384)
                _state = fsuipcDataCode
            End If
        Catch ex As System.Exception
            _state = -1
        End Try
    End Sub

End Class
