' Reads a fixed set of aircraft and environment values through mFSUIPCFunctions in two phases,
' converts them into degrees, feet and plain counts in mStruct5, and passes the result to
' listeners through sendData. ProcessFSUIPC first calls the twelve queueing methods. Each one
' calls FSUIPC_Read and stores dwParam, as it stands after the call, in its own slot of
' offsetValues. One FSUIPC_Process call then performs the exchange, and each Main method passes
' the same slot to FSUIPC_Get and scales the raw value. All steps share mStatus, and any step that
' ends with a non-zero status hands it to FSUIPC_Err_Handler.procError, raising connectionClosed
' when that returns False.
Imports PeldaTo.DraroFen_Logging
Imports PeldaTo.DraroFen_Util
Imports AvMath.AvMath

''' <summary>
''' The values of a cycle live in fields, and every Main method updates its target only when
''' FSUIPC_Get returns True. A failed Get therefore leaves the previous cycle's value, and the
''' adjustments in ProcessFSUIPC use that old value.
''' </summary>
Public Class FSUIPC_Environment

#Region "--------------------------------------- Members ---------------------------------------"

    'Variables
    Private fsAlt As Double
    ''' <summary>
    ''' Height set by GetWindAltitudeMain as the raw Short times 3.28084. ProcessFSUIPC compares the
    ''' aircraft altitude with it to decide whether magVar is subtracted from the wind direction.
    ''' </summary>
    Private fsMinimumAltitudeForWindAboveGround As Single
    Private fsWindDirection As Single
    ''' <summary>
    ''' Wind direction in degrees, from 0 up to but not including 360. GetWindDirectionMain masks
    ''' the raw Short to 0..65535 before scaling. ProcessFSUIPC derives mStruct5.windDirection from
    ''' it.
    ''' </summary>
    Private trueWindDirection As Single
    ''' <summary>
    ''' Aircraft heading in degrees from GetHeadingMain, before magnetic variation is removed.
    ''' </summary>
    Private aircraftHeading As Single

    ' FSUIPC process
    Private mStatus As Integer

    ''' <summary>
    ''' Twelve slots, indices 0 to 11, with one slot per value. A queueing method writes into its
    ''' slot and the matching Main method reads the same slot. Slot numbers follow the values, not
    ''' the call order, so a new value needs index 12 and a larger array.
    ''' </summary>
    Private offsetValues(11) As Integer
#End Region

#Region "------------------------------------ ProcessFSUIPC ------------------------------------"
    ''' <summary>
    ''' Returns the code of a failed exchange, sending nothing, or else the last status written.
    ''' Every step overwrites mStatus, so an early failure is reported through procError when it
    ''' happens but is not returned unless a later step also fails.
    ''' </summary>
    Friend Function ProcessFSUIPC() As Integer

        ' Queue phase: these calls only register reads, and no values arrive until the
        ' FSUIPC_Process call below runs the exchange. If that call returns False, ProcessFSUIPC
        ' returns its status at once. No Main method runs and sendData is not raised.
        GetLatitudeSubscript()
        GetLongitudeSubscript()
        GetAltitudeSub()
        GetGroundAltitudeSub()
        GetHeadingSub()
        GetPitchSub()
        GetBankSub()
        GetWindAltitudeSub()
        GetWindSpeedSub()
        GetWindDirectionSub()
        GetMagVarSub()
        GetTimeOfDay()

        ' Actually get data and place in FSUIPC = APP
        If Not mFSUIPCFunctions.FSUIPC_Process(mStatus) Then Return mStatus

        ' Fill in windspeed, etc...
        GetLatitudeMain()
        ' Unpack phase: GetAltitudeMain must stay ahead of GetGroundAltitudeMain, which subtracts
        ' ground height from the altitude just stored. The wind and magVar steps must finish
        ' before the adjustments below read their fields.
        GetLongitudeMain()
        GetAltitudeMain()
        GetGroundAltitudeMain()
        GetHeadingMain()
        GetPitchMain()
        GetBankMain()
        GetWindAltitudeMain()
        GetWindSpeedMain()
        GetWindDirectionMain()
        GetMagVarMain()
        GetTimeOfDayMain()

        ' fsAlt and fsMinimumAltitudeForWindAboveGround are both raw values scaled by 3.28084, so
        ' the comparison is in one unit. At or below that height the wind direction passes through
        ' unchanged; above it, magVar is subtracted.
        fsAlt = mStruct5.altitude
        If fsAlt <= fsMinimumAltitudeForWindAboveGround Then
            mStruct5.windDirection = trueWindDirection
        Else
            mStruct5.windDirection = trueWindDirection - mStruct5.magVar
        End If
        ' One correction is enough here: trueWindDirection lies in [0, 360) and magVar in [-180,
        ' 180), so the difference lies between -180 and 540. Example: 350 minus -20 gives 370,
        ' which becomes 10, and 5 minus 30 gives -25, which becomes 335.
        If mStruct5.windDirection >= 360.0 Then
            mStruct5.windDirection -= 360
        ElseIf mStruct5.windDirection < 0.0 Then
            mStruct5.windDirection += 360
        End If

        ' Magnetic heading from aircraftHeading. Example: a heading of 5 and magVar 10 give -5,
        ' which wraps to 355.
        mStruct5.heading = aircraftHeading - mStruct5.magVar
        ' Only one turn of 360 is added or removed, so a difference at or above 720 or below -360
        ' would stay outside the range.
        If mStruct5.heading >= 360.0 Then
            mStruct5.heading -= 360
        ElseIf mStruct5.heading < 0.0 Then
            mStruct5.heading += 360
        End If

        ' The struct's trueheading is the aircraft heading, not the wind direction.
        mStruct5.trueheading = aircraftHeading
        ' The same single-turn correction: exactly 360 becomes 0, and any value from 0 up to 360
        ' passes unchanged.
        If mStruct5.trueheading >= 360.0 Then
            mStruct5.trueheading -= 360
        ElseIf mStruct5.trueheading < 0.0 Then
            mStruct5.trueheading += 360
        End If

        ' Sending data...
        RaiseEvent sendData(mStruct5)

        ' lpNdx is never assigned in the Main methods, so a Main step that runs without an
        ' exception sets mStatus to 0. A clean GetTimeOfDayMain therefore makes this return 0.
        Return mStatus
    End Function
#End Region

#Region "----------------------------------------- Events ----------------------------------------"

    ' Notify receiver to send data.
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct5)
    ''' <summary>
    ''' Raised by any step whose procError call returns False. ProcessFSUIPC keeps running after it,
    ''' so later steps can raise it again in the same cycle.
    ''' </summary>
    Public Event connectionClosed()

#End Region

#Region "---------------------------------- FSUIPC = Application ---------------------------------"

    ''' <summary>
    ''' Queues an 8-byte read at &amp;H568 into slot 1 for GetLongitudeMain. If mFSUIPCFunctions is
    ''' Nothing, nothing is queued and mStatus keeps the previous step's value. The check at the end
    ''' then reports that value again.
    ''' </summary>
    Private Sub GetLongitudeSubscript()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H568
        Dim dwSize As Integer = 8

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(1) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            ' An exception with a clean status is turned into -1 so it still reaches procError. A
            ' status that is already non-zero is kept and reported together with the exception
            ' message.
            If mStatus = 0 Then mStatus = -1
        End Try

        ' procError decides whether the failure is tolerated, and only a False result raises
        ' connectionClosed. This method returns normally either way.
        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
                "Unable to ProcessFSUIPC. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' Reads the 64-bit value from slot 1 and scales it into degrees as raw * 360 / 2^64. A raw
    ''' value of 2^62 gives 90 and -2^62 gives -90. recvdlon is set on any non-zero raw value and is
    ''' not cleared here.
    ''' </summary>
    Private Sub GetLongitudeMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mLongitude As Long

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(1), mLongitude)
                If mLongitude <> 0 And mLongitude <> 0.0F Then recvdlon = True
                ' The Long is turned into Decimal before the multiply, so raw * 360 cannot
                ' overflow the 64-bit type. Building the divisor from four 65536D factors keeps it
                ' an exact Decimal.
                If dwResult = True Then mStruct5.longitude = CDbl(CDec(mLongitude) * 360 / (65536D * 65536D * 65536D * 65536D))
                ' lpNdx is never assigned in this method, so this resets mStatus to 0 even if
                ' dwResult is False. Any status left by an earlier step is cleared.
                mStatus = lpNdx

            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            ' If the exception came before the reset above, mStatus still holds the earlier step's
            ' value. procError then receives that value, not -1.
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetLongitudeMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' Queues an 8-byte read at &amp;H560 into slot 0 for GetLatitudeMain, using the same pattern
    ''' as GetLongitudeSubscript.
    ''' </summary>
    Private Sub GetLatitudeSubscript()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H560
        Dim dwSize As Integer = 8

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(0) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetLatitudeSubscript. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Turns the 64-bit raw value in slot 0 into degrees as raw * 90 / (10001750 * 2^32). A raw
    ''' value of 10001750 * 2^32 gives exactly 90, half of it gives 45, and negative raw values give
    ''' negative degrees.
    ''' </summary>
    Private Sub GetLatitudeMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mLatitude As Long

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(0), mLatitude)
                If mLatitude <> 0 And mLatitude <> 0.0F Then recvdlat = True
                '                90            / 10001750 /  65536 /  65536
                If dwResult = True Then mStruct5.latitude = CDbl(CDec(mLatitude) * 90 / (10001750D * 65536D * 65536D))
                mStatus = lpNdx

            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetLatitudeMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues an 8-byte read at &amp;H570 into slot 2. GetAltitudeMain reads it back into a Long.
    ''' </summary>
    Private Sub GetAltitudeSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H570
        Dim dwSize As Integer = 8

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(2) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetAltitudeSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Scales the 64-bit raw value as raw * 3.28084 / 2^32. Example: a raw value of 1000 * 2^32
    ''' gives 3280.84. The result feeds GetGroundAltitudeMain in the same cycle and the wind test in
    ''' ProcessFSUIPC.
    ''' </summary>
    Private Sub GetAltitudeMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mAlt As Long

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(2), mAlt)
                ' This arithmetic runs in Double, unlike the Decimal paths, so it cannot overflow.
                ' Raw values wider than 53 bits lose their lowest bits.
                If dwResult = True Then mStruct5.altitude = mAlt * 3.28084 / 4294967296.0
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try
        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
                "Unable to GetAltitudeMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at &amp;HB4C into slot 3. GetGroundAltitudeMain reads it back into a
    ''' Short, which matches dwSize 2.
    ''' </summary>
    Private Sub GetGroundAltitudeSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &HB4C
        Dim dwSize As Integer = 2

        Dim lpNdx As Short = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(3) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetGroundAltitudeSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' Queues the 4 bytes of the heading at &amp;H580 into slot 4, read back as a Long for
    ''' aircraftHeading.
    ''' </summary>
    Private Sub GetHeadingSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H580
        Dim dwSize As Integer = 4

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(4) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetHeadingSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' Queues a 4-byte read at &amp;H578 into slot 5. GetPitchMain reads it back into an Integer.
    ''' </summary>
    Private Sub GetPitchSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H578
        Dim dwSize As Integer = 4

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(5) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetPitchSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' The result goes to aircraftHeading, not mStruct5. ProcessFSUIPC later builds both heading
    ''' and trueheading from it, once magVar is known.
    ''' </summary>
    Private Sub GetHeadingMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mHeading As Long

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(4), mHeading)
                ' Raw * 360 / 2^32. Example: 2^30 gives 90 degrees. aircraftHeading is wrapped into
                ' range only later, in ProcessFSUIPC.
                If dwResult = True Then aircraftHeading = CSng(CDec(mHeading) * 360 / (65536D * 65536D))
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetHeadingMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' If FSUIPC_Get fails, altitudeAboveGround keeps its previous value even when altitude changed
    ''' this cycle.
    ''' </summary>
    Private Sub GetGroundAltitudeMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Short = Nothing
        Dim mGroundAltitude As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(3), mGroundAltitude)
                ' Ground height in metres is converted to feet and subtracted from this cycle's
                ' altitude. Example: altitude 3280.84 and 100 give 2952.756, stored as 2953.
                If dwResult = True Then mStruct5.altitudeAboveGround = CInt(mStruct5.altitude - mGroundAltitude * 3.28084)
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetGroundAltitudeMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub
    ''' <summary>
    ''' Scales the signed 32-bit raw value as raw * 360 / 2^32, so the result lies in [-180, 180).
    ''' Example: -2^29 gives -45 and 2^30 gives 90. The sign is kept as read.
    ''' </summary>
    Private Sub GetPitchMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mPitch As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(5), mPitch)
                If dwResult = True Then mStruct5.pitch = CSng(CDec(mPitch) * 360 / (65536D * 65536D))
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetPitchMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read at &amp;H57C into slot 6 for GetBankMain.
    ''' </summary>
    Private Sub GetBankSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H57C
        Dim dwSize As Integer = 4

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(6) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetBankSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Same scaling as pitch, raw * 360 / 2^32 from a signed Integer, giving [-180, 180). Example:
    ''' 2^28 gives 22.5.
    ''' </summary>
    Private Sub GetBankMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mBank As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(6), mBank)
                If dwResult = True Then mStruct5.bank = CSng(CDec(mBank) * 360 / (65536D * 65536D))
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetBankMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at &amp;HE90 into slot 7 for GetWindSpeedMain.
    ''' </summary>
    Private Sub GetWindSpeedSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &HE90
        Dim dwSize As Integer = 2

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(7) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetWindSpeedSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Copies the raw Short into mStruct5.windSpeed with no scaling. The value keeps the unit of
    ''' the source and is negative if the top bit is set.
    ''' </summary>
    Private Sub GetWindSpeedMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mSpeed As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(7), mSpeed)
                If dwResult = True Then mStruct5.windSpeed = mSpeed
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetWindSpeedMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues 2 bytes at &amp;HE92 into slot 8, read back as a Short.
    ''' </summary>
    Private Sub GetWindDirectionSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &HE92
        Dim dwSize As Integer = 2

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(8) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetWindDirectionSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Masking with &amp;HFFFF reads the Short as unsigned, so raw values map onto [0, 360) before
    ''' ProcessFSUIPC applies magVar. Example: -16384 becomes 49152, which gives 270, and 16384
    ''' gives 90. Without the mask, negative raw values would give negative degrees.
    ''' </summary>
    Private Sub GetWindDirectionMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mDirection As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(8), mDirection)
                If dwResult = True Then trueWindDirection = CSng(CDec(CInt(mDirection) And &HFFFF) * 360 / 65536D)
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetWindDirectionMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at &amp;HEEE into slot 9. ProcessFSUIPC calls it before the wind speed
    ''' and direction reads, even though its slot number follows theirs.
    ''' </summary>
    Private Sub GetWindAltitudeSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &HEEE
        Dim dwSize As Integer = 2

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(9) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetWindAltitudeSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same 3.28084 factor as GetAltitudeMain, so ProcessFSUIPC compares values in one
    ''' unit. Example: 600 gives 1968.504. The product is computed in Double and then narrowed to
    ''' Single.
    ''' </summary>
    Private Sub GetWindAltitudeMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mWindAlt As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(9), mWindAlt)
                If dwResult = True Then fsMinimumAltitudeForWindAboveGround = CSng(mWindAlt * 3.28084)
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetWindAltitudeMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at &amp;H2A0 into slot 10 for GetMagVarMain.
    ''' </summary>
    Private Sub GetMagVarSub()

        Dim dwParam As Integer = Nothing
        Dim dwOffset As Integer = &H2A0
        Dim dwSize As Integer = 2

        Dim lpNdx As Integer = Nothing
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean = Nothing

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(10) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetMagVarSub. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Scales the signed Short as raw * 360 / 65536 without masking, so the result lies in [-180,
    ''' 180) and keeps its sign. This bounded range is why one 360 correction suffices in
    ''' ProcessFSUIPC. Example: -2048 gives -11.25.
    ''' </summary>
    Private Sub GetMagVarMain()

        Dim dwResult As Boolean = Nothing
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer = Nothing
        Dim mMagVar As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(10), mMagVar)
                If dwResult = True Then mStruct5.magVar = CSng(CDec(mMagVar) * 360 / 65536D)
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetMagVarMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a single-byte read at &amp;H115E into slot 11, the last slot. Its locals start at the
    ''' Integer and Boolean defaults, 0 and False, the same as the Nothing used in the other
    ''' methods.
    ''' </summary>
    Private Sub GetTimeOfDay()

        Dim dwParam As Integer
        Dim dwOffset As Integer = &H115E
        Dim dwSize As Integer = 1

        Dim lpNdx As Integer
        Dim errorMsg As String = Nothing
        Dim dwResult As Boolean

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwParam, lpNdx)
                offsetValues(11) = dwParam
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If (mStatus) <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetTimeOfDay. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Reads one Byte and stores it unchanged, so mStruct5.timeOfDay ranges from 0 to 255.
    ''' </summary>
    Private Sub GetTimeOfDayMain()
        Dim dwResult As Boolean
        Dim errorMsg As String = Nothing
        Dim lpNdx As Integer
        Dim mT As Byte

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwResult = mFSUIPCFunctions.FSUIPC_Get(offsetValues(11), mT)
                If dwResult = True Then mStruct5.timeOfDay = mT
                mStatus = lpNdx
            End If
        Catch ex As System.Exception
            errorMsg = ex.Message
            If mStatus = 0 Then mStatus = -1
        End Try

        If mStatus <> 0 Then
            If FSUIPC_Err_Handler.procError(mStatus,
               "Unable to GetTimeOfDayMain. " & errorMsg) = False Then RaiseEvent connectionClosed()
        End If
    End Sub
#End Region

End Class
