Option Strict On
Option Explicit On 
Imports System.Runtime.InteropServices

''' <summary>
''' Reads the CofG value with one read, one process and one get per tick.
''' </summary>
Public Class FSUIPC_CofG

    Public Event sendData(ByVal value As FSUIPC_Structs.Struct8)
    Public Event connectionClosed()

    Private mReturnCode As Integer

    Friend Sub Timer_tick()

        Read_CofG()

        ' sendData fires only on a zero code. If mFSUIPCFunctions is Nothing, the code keeps its
        ' last value, so after a clean earlier tick the unchanged structure is sent again.
        If mReturnCode = 0 Then
            RaiseEvent sendData(FSUIPC_Data.mStruct8)
        Else
            RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub Read_CofG()
        'read the COfG with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H2EF8    'CofG percentage
        ' Matches the 8-byte Double that receives the value.
        Dim size As Integer = 8 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer
        Dim result As Double
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    ' Each step runs only if the one before it succeeded. Any failure leaves
                    ' CofGPerc at its previous value.
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                ' A False SDK_success only skips the store. mReturnCode below still comes from
                ' processResult alone, so the tick counts as an error only if that value is
                ' nonzero.
                If SDK_success = True Then
                    FSUIPC_Data.mStruct8.CofGPerc = result
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            ' No event is raised here. Timer_tick raises connectionClosed once it sees -1.
            mReturnCode = -1 'set to error
        End Try

    End Sub

End Class
