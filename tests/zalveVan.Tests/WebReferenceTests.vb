' The ASMX proxy WebReference.OPENcontrol (URL from My.Settings) against the stand-in OSAI CNC, synchronously and
' asynchronously, in the same server collection as OpenSeriesTests.
Imports OpenControlCnc
Imports Xunit

<Collection("OpenControlCnc")>
Public Class WebReferenceTests

    Private ReadOnly cnc As CncState

    Public Sub New(fixture As OpenControlCncFixture)
        cnc = fixture.Fresh()
    End Sub

    <Fact>
    Public Sub SyncCalls_WriteAndReadThroughTheSettingsUrl()
        ' No URL is set here, so the proxy calls the URL from My.Settings, which must point at the
        ' stub on port 8080.
        Dim ws As New zalveVan.WebReference.OPENcontrol()
        Dim errClass, errNum As UInteger
        ' A return of 1 means success; the out-parameters carry the error class and number.
        Assert.Equal(1US, ws.WriteVarDouble(46, 1, 3, 1, New Double() {4.5}, errClass, errNum))
        Dim values() As Double = Nothing
        Assert.Equal(1US, ws.ReadVarDouble(46, 1, 3, 1, values, errClass, errNum))
        Assert.Equal(New Double() {4.5}, values)
        Dim level As UShort, main As String = Nothing, subName As String = Nothing
        Assert.Equal(1US, ws.GetActivePartProgram(1, level, main, subName, errClass, errNum))
        Assert.Equal(cnc.Processes(1).Main, main)
        Dim words() As UShort = Nothing
        ' An unknown area makes the call return 0 with error class 4 and number 9, the same pair
        ' as the undefined symbol in the Open_Series tests.
        Assert.Equal(0US, ws.ReadVarWord(99, 1, 0, 1, words, errClass, errNum))
        Assert.Equal({4UI, 9UI}, {errClass, errNum})
    End Sub

    <Fact>
    Public Async Function AsyncCall_CompletedEventCarriesResultAndOutputs() As Task
        cnc.Areas(50).Texts(4) = "ASYNC TEXT"
        Dim ws As New zalveVan.WebReference.OPENcontrol()
        ' The completion event is turned into an awaitable task. TrySetResult ignores any event
        ' after the first.
        Dim done As New TaskCompletionSource(Of CVCncLib.WebReference.ReadVarTextCompletedEventArgs)
        AddHandler ws.ReadVarTextCompleted, Sub(sender, e) done.TrySetResult(e)
        ws.ReadVarTextAsync(50, 1, 4, 5)
        ' WhenAny against a 10-second delay acts as a timeout. Assert.Same fails if the delay
        ' finishes first.
        Assert.Same(done.Task, Await Task.WhenAny(done.Task, Task.Delay(10000)))
        Dim args = done.Task.Result
        Assert.Null(args.Error)
        Assert.Equal(1US, args.Result)
        ' Reading 5 characters of "ASYNC TEXT" gives "ASYNC".
        Assert.Equal("ASYNC", args.Text)
        Assert.Equal(0UI, args.ErrNum)
    End Function

End Class
