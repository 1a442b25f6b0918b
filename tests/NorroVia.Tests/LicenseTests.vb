Imports System.IO
Imports NorroVia

' The licence check stays in force: these tests use no valid key and none is made here.
Public Class LicenseTests
    Implements IDisposable

    Private ReadOnly appData As String = Path.Combine(Path.GetTempPath(), "norrovia_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(appData)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(appData, True)
    End Sub

    ''' <summary>
    ''' Closes every open modal dialog from a timer, so the modal dialogs the call shows do not wait.
    ''' </summary>
    Private Shared Function WithDialogsClosed(Of T)(ByVal call1 As Func(Of T), ByRef seen As List(Of String)) As T
        ' Collects both the type names of the dialogs closed and the exception type names in
        ' parentheses. It is handed to the caller through seen in the Finally, so the caller gets
        ' it even when call1 throws.
        Dim names As New List(Of String)
        ' The message dialogs load their icons from the program's folder, which the test runner's
        ' folder is not: let the failed icon load pass instead of raising an error dialog.
        Dim iconMissing As Threading.ThreadExceptionEventHandler = Sub(s, e) names.Add("(" & e.Exception.GetType().Name & ")")
        ' Added before the call and removed in the Finally, so later code in the same process no
        ' longer has its thread exceptions swallowed here.
        AddHandler Application.ThreadException, iconMissing
        ' A Windows Forms timer ticks on the message loop that the blocked call's modal dialog
        ' runs, so the closer works while call1 has not returned.
        Using closer As New Timer With {.Interval = 500}
            AddHandler closer.Tick, Sub()
                                        ' OpenForms is copied to a list first, because closing a
                                        ' form changes the collection while it is being walked.
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If f.Modal AndAlso f.Visible Then
                                                names.Add(f.GetType().Name)
                                                f.Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            Try
                Return call1()
            Finally
                RemoveHandler Application.ThreadException, iconMissing
                seen = names
            End Try
        End Using
    End Function

    <Fact>
    Public Sub KeysOfTheWrongFormAreRefused()
        Dim check As New DraroFen_LicenseCheck
        For Each key As String In {Nothing, "", "ABCDEF-ABCDEF-ABCDEF", "ABCDEFGHIJKLMNOPQRSTUVWXYZ0", "AAAAAA-BBBBBB-CCCCCC-DDDDDD",
                                   "123456-ABCDEF-234567-1A2B3C", "ABCDEF+ABCDEF+ABCDEF+ABCDEF"}
            ' Each malformed key must be refused for both products. The second argument labels a
            ' failure with the key, or "(Nothing)" when the key is Nothing.
            Assert.False(check.Verify_License(key, DraroFen_LicenseCheck.Product_Name.AS2012), If(key, "(Nothing)"))
            Assert.False(check.Verify_License(key, DraroFen_LicenseCheck.Product_Name.ASA), If(key, "(Nothing)"))
        Next
    End Sub

    <Fact>
    Public Sub MachineCodeHas16CharactersAndIsStable()
        ' Both calls use the same folder, so the code is expected to come out the same, 16
        ' characters long.
        Dim first As String = HiFi_License.LC.Generate_MachineCode(appData)
        Dim second As String = HiFi_License.LC.Generate_MachineCode(appData)
        Assert.Equal(16, first.Length)
        Assert.Equal(first, second)
    End Sub

    <Fact>
    Public Sub RefusedOnlineActivationReturnsFalse()
        LicenseServerStandIn.Start()
        ' The count is taken before the call, so the assertions below can require exactly one new
        ' request to LicenseServerStandIn, and that the last one carries this folder's machine
        ' code.
        Dim before As Integer = LicenseServerStandIn.Requests.Count
        Dim seen As List(Of String) = Nothing
        Dim activated As Boolean = WithDialogsClosed(Function() HiFi_License.Perform_Online_Activation(1.0!, appData), seen)
        Assert.False(activated)
        Assert.Equal(before + 1, LicenseServerStandIn.Requests.Count)
        Assert.Contains(HiFi_License.LC.Generate_MachineCode(appData), LicenseServerStandIn.Requests.Last())
    End Sub

    <Fact>
    Public Sub CancellingTheKeyEntryMakesVerifyReturnFalse()
        Dim seen As List(Of String) = Nothing
        ' The test expects the key entry dialog, whose type name is LicenseEntry, to appear and be
        ' closed by the timer without a key. Verify must then return False.
        Dim valid As Boolean = WithDialogsClosed(Function() DraroFen_License.Verify(appData, "YOUR_LICENSE_KEY", 1.0!, True), seen)
        Assert.False(valid)
        Assert.Contains("LicenseEntry", seen)
    End Sub

End Class
