' Open_Series against the stand-in OSAI CNC (stubs/OpenControlCnc) serving OPENcontrol on http://127.0.0.1:8080
' (Open_Series always calls port 8080). The server runs once for the collection; each test starts from a freshly
' loaded state, and the collection keeps the tests that use the port serialised.
Imports System.IO
Imports OpenControlCnc
Imports Xunit
Imports zalveVan

''' <summary>
''' Every class marked with this collection shares one fixture, and therefore one server on port
''' 8080. xUnit runs the tests of one collection one after another.
''' </summary>
<CollectionDefinition("OpenControlCnc")>
Public Class OpenControlCncCollection
    Implements ICollectionFixture(Of OpenControlCncFixture)
End Class

Public Class OpenControlCncFixture
    Implements IDisposable

    ''' <summary>
    ''' The server is built and started once, when the fixture is created. Dispose stops it after
    ''' the last test in the collection.
    ''' </summary>
    Public ReadOnly Server As New OpenControlServer(CncState.Load(CncState.DefaultFile()))

    Public Sub New()
        Server.Start()
    End Sub

    ''' <summary>Puts the CNC back to the state of its file and returns it.</summary>
    Public Function Fresh() As CncState
        ' Reloading throws away whatever an earlier test wrote. The returned object is the one the
        ' server answers from, so tests can change it directly and read the change back through
        ' Open_Series.
        Server.State = CncState.Load(CncState.DefaultFile())
        Return Server.State
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
    End Sub
End Class

<Collection("OpenControlCnc")>
Public Class OpenSeriesTests

    Private ReadOnly cnc As CncState
    Private ReadOnly os As New Open_Series("127.0.0.1", False)

    ''' <summary>
    ''' xUnit constructs the class again for each test, so every test starts from reloaded state and
    ''' an already opened session.
    ''' </summary>
    Public Sub New(fixture As OpenControlCncFixture)
        cnc = fixture.Fresh()
        os.OpenSession()
    End Sub

    ''' <summary>
    ''' The bit defaults to 0, which whole-word reads and writes use.
    ''' </summary>
    Private Shared Function Var(address As Integer, Optional bit As Integer = 0) As ComCNOsai.stVAR
        Return New ComCNOsai.stVAR With {.nAddress = address, .nBit = bit}
    End Function

    <Fact>
    Public Sub OpenSession_ConnectsWhenBootPhaseIs4()
        ' A second instance is used so the test sees what OpenSession itself returns and how it
        ' sets Connected, independent of the constructor's session.
        Dim other As New Open_Series("127.0.0.1", False)
        Assert.True(other.OpenSession())
        Assert.True(other.Connected)
    End Sub

    <Fact>
    Public Sub OpenSession_AgainWithTheCncUnreachable_IsNotConnected()
        os.NomeCn = "127.0.0.2"
        ' the message boxes of the failed enquiry and of the boot phase are closed as they open
        Dim open As Boolean = True
        ' The failure path opens message boxes that would otherwise block the test. This
        ' background thread closes every open form every 100 ms. ToList takes a snapshot because
        ' closing forms changes OpenForms. BeginInvoke runs each Close on the form's own thread.
        Dim closer As New Threading.Thread(
            Sub()
                While open
                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                        f.BeginInvoke(New Action(AddressOf f.Close))
                    Next
                    Threading.Thread.Sleep(100)
                End While
            End Sub) With {.IsBackground = True}
        closer.Start()
        Try
            Assert.False(os.OpenSession())
        Finally
            ' This stops the closer loop whether the assertion passed or threw.
            open = False
        End Try
    End Sub

    <Fact>
    Public Sub TextVariable_WrittenIsReadBack()
        Assert.True(os.WriteSCVar(3, 5, "PIECE-42"))
        ' Reading back "PIECE" rather than "PIECE-42" shows that the 5 passed to the write limited
        ' the stored text to five characters, and the 20-character read returns no padding.
        Assert.Equal("PIECE", os.ReadSCVar(3, 20))
    End Sub

    <Fact>
    Public Sub WordAndBitVariables_WrittenAreReadBack()
        Assert.True(os.WriteShortVar(Var(100), -2))
        Assert.Equal(-2S, os.ReadShortVar(Var(100)))
        ' Setting bit 3 of word 101 makes the word read 2^3 = 8, while bit 2 stays 0.
        Assert.True(os.WriteBoolVar(Var(101, 3), 1))
        Assert.Equal(1S, os.ReadBoolVar(Var(101, 3)))
        Assert.Equal(0S, os.ReadBoolVar(Var(101, 2)))
        Assert.Equal(8S, os.ReadShortVar(Var(101)))
        ' The value is set straight in area 20 of the server's state, and ReadVarMW returns it as
        ' the unsigned 513.
        cnc.Areas(20).Numbers(7) = 513
        Assert.Equal(513US, os.ReadVarMW(Var(7)))
    End Sub

    <Fact>
    Public Sub DoubleEAndLVariables_WrittenAreReadBack()
        ' Address 5 is written as a double, an E and an L variable. Each reads back its own value,
        ' so the three kinds do not overwrite one another.
        Assert.True(os.WriteDoubleVar(Var(5), 12))
        Assert.True(os.WriteVarE(Var(5), 2.5))
        Assert.True(os.WriteVarL(Var(5), -3.25))
        Assert.Equal(12.0, os.ReadDoubleVar(Var(5)))
        Assert.Equal(2.5, os.ReadVarE(Var(5)))
        Assert.Equal(-3.25, os.ReadVarL(Var(5)))
        Assert.True(os.WriteDoubleVar(Var(6), -1.75))
        Assert.Equal(-1.75, os.ReadDoubleVar(Var(6)))
    End Sub

    <Fact>
    Public Sub NcInfo_GettersReadTheRecord()
        Dim p As CncState.Process = cnc.Processes(1)
        p.Main = "PROGRAMS\P1.NC"
        ' The stub keeps the info record as strings, and each getter converts its field.
        p.Info("status") = "2" : p.Info("feedov") = "12550" : p.Info("speedov") = "9000" : p.Info("rapfeedov") = "5000"
        p.Info("progrspeed") = "1500" : p.Info("realfeed") = "321.5" : p.Info("actualtooloff") = "3"
        p.Info("progrtool") = "7" : p.Info("actualtool") = "6"

        Assert.Equal("PROGRAMS\P1.NC", os.NcInfo1Open(Nothing).GetInfo.mainprogrname)
        Assert.Equal(2, os.GetMachineStatus())
        Assert.Equal(2, os.GetModeSelected())
        ' Overrides are held in hundredths of a percent: 12550 becomes 126 (125.5 rounded), 9000
        ' becomes 90, and 5000 becomes 50.
        Assert.Equal(126US, os.GetFeedOverride())
        Assert.Equal(90US, os.GetSpeedOverride())
        Assert.Equal(50US, os.GetRapidOverride())
        Assert.Equal(1500.0, os.GetProgrammedSpeed())
        Assert.Equal(321.5, os.GetActualFeed())
        ' The actual tool is 6 and the programmed tool is 7, so this checks that the getter reads
        ' actualtool.
        Assert.Equal(6.0, os.GetActualTool())
        Assert.Equal(3US, os.GetActualCorr())
        Dim data As New CndexLinkDotNet.Cndex.GETINFO1DATA
        Assert.True(os.NcInfo1(data))
        Assert.Equal("PROGRAMS\P1.NC", Text.Encoding.ASCII.GetString(data.main_progr_name))
        Assert.Equal(2, CInt(data.status))
    End Sub

    <Fact>
    Public Sub SetAutoMode_SelectsAuto()
        ' Starting from mode 1 makes the switch to AUTO visible.
        cnc.Processes(1).Mode = 1
        Assert.True(os.SetAutoMode())
        Assert.Equal(CByte(ComCNOsai.AUTO), os.GetModeSelected())
    End Sub

    <Fact>
    Public Sub ActivatePP_SelectsProgramFromDrive()
        Assert.True(os.ActivatePP("DEMO.NC") > 0)
        Assert.Equal("DEMO.NC", os.GetActivePP(1))
        Assert.Equal("DEMO PART", os.ReadDisMsg())
        ' A failed activation returns 0, fills ErrMsg and leaves DEMO.NC active.
        Assert.Equal(0S, os.ActivatePP("MISSING.NC"))
        Assert.StartsWith("Error on activating part-program", os.ErrMsg)
        Assert.Equal("DEMO.NC", os.GetActivePP(1))
    End Sub

    <Fact>
    Public Sub OffsetTable_ValuesOfRecord()
        cnc.Offsets(7) = New CncState.OffsetRecord With {.Len = 50.5, .Dia = 8, .DiaChange = 0.05}
        Assert.Equal(50.5, os.GetActualToolLen(7))
        Assert.Equal(8.0, os.GetActualToolDiam(7))
        Assert.Equal(0.05, os.GetActualToolDiam2(7))
    End Sub

    <Fact>
    Public Sub PutFile_GivesProgramWithLinesAndMessage()
        Dim src As String = Path.GetTempFileName()
        Try
            File.WriteAllText(src, "N10 (DIS,""HELLO"")" & vbLf & "N20 G0 X1" & vbLf & "N30 M30")
            ' With an empty first argument, the file is stored under PROGRAMS\ with its text
            ' unchanged.
            Assert.True(os.CopyFileToNC("", src, "T1.NC") > 0)
            Assert.Equal(File.ReadAllText(src), cnc.Files("PROGRAMS\T1.NC"))
        Finally
            File.Delete(src)
        End Try
        Assert.True(os.ActivatePP("T1.NC") > 0)
        Assert.Equal("HELLO", os.ReadDisMsg())
        ' The array has eight slots. The program has three lines, so the fourth slot comes back
        ' empty.
        Dim lines(7) As String
        Assert.True(os.ReadPPLines(1, lines, 0, 0))
        Assert.Equal({"N10 (DIS,""HELLO"")", "N20 G0 X1", "N30 M30", ""}, lines.Take(4))
    End Sub

    <Fact>
    Public Sub FailedWrite_FillsErrMsg()
        ' Address 500 is undefined on the stub, which answers with error class 4 and number 9.
        ' ErrMsg joins the operation's own text with the server's message.
        Assert.False(os.WriteSCVar(500, 5, "X"))
        Assert.Equal(4L, os.ErrClass)
        Assert.Equal(9L, os.ErrNum)
        Assert.Contains("Error on writing string variable", os.ErrMsg)
        Assert.Contains("Undefined symbol", os.ErrMsg)
    End Sub

End Class
