' ComCNOsai against the in-memory CNC of stubs/CndexLinkDotNet, each test from the state in CndexTest.ini.
' The CNC is one per process, so these tests run in one collection.
Imports System.IO
Imports CndexLinkDotNet
Imports Xunit
Imports zalveVan

''' <summary>
''' Cndex.Load replaces a single state that the whole process shares, so the tests in this
''' collection run one at a time. Run in parallel, one test's constructor would reset the CNC while
''' another test is using it.
''' </summary>
<CollectionDefinition("Cndex", DisableParallelization:=True)>
Public Class CndexCollection
End Class

<Collection("Cndex")>
Public Class ComCNOsaiTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own ComCNOsai and, through
    ''' the constructor, a freshly loaded CNC state. The name must be one that the loaded state
    ''' knows: "no-such-nc" fails to open with class 3, number 20.
    ''' </summary>
    Private ReadOnly cn As New ComCNOsai("cnc-test", False)
    ''' <summary>
    ''' This folder is unique to the instance and serves as the PC side of the file copies. Dispose
    ''' deletes it with its contents.
    ''' </summary>
    Private ReadOnly pc As String = Path.Combine(Path.GetTempPath(), "cndex-test-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Reloading first discards whatever an earlier test wrote, so every test starts from the
        ' values in CndexTest.ini. The session is opened only after that.
        Cndex.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CndexTest.ini"))
        Directory.CreateDirectory(pc)
        Assert.True(cn.OpenSession())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(pc, True)
    End Sub

    ''' <summary>
    ''' Every variable here is addressed on nNumCn 1. The bit matters only to the bool reads and
    ''' writes.
    ''' </summary>
    Private Shared Function Var(address As Integer, Optional bit As Integer = 0) As ComCNOsai.stVAR
        Return New ComCNOsai.stVAR With {.nAddress = address, .nBit = bit, .nNumCn = 1}
    End Function

    <Fact>
    Public Sub Session_OpensToTheNamedNcAndCloses()
        Assert.True(cn.Connected)
        Assert.True(cn.Is_NC_running())
        Assert.True(cn.CloseSession())
        Assert.False(cn.Connected)
        ' Once the session is closed, the read no longer reaches the CNC and returns the
        ' ERRORVALUE sentinel as a Short.
        Assert.Equal(CShort(ComCNOsai.ERRORVALUE), cn.ReadShortVar(Var(7)))
    End Sub

    <Fact>
    Public Sub FailedCall_FillsErrMsgThroughWhatHappened()
        Dim other As New ComCNOsai("no-such-nc", False)
        Assert.False(other.OpenSession())
        Assert.Equal({3L, 20L}, {other.ErrClass, other.ErrNum})
        Assert.Contains("Please verify connection", other.ErrMsg)
        ' Address 100 makes the read fail even though the session is open. The double read then
        ' gives -9999.0, and ErrMsg carries the class and number of that failure.
        Assert.Equal(-9999.0, cn.ReadDoubleVar(Var(100)))
        Assert.Contains("Invalid value for one or more parameters ( Class 10 err 4 )", cn.ErrMsg)
    End Sub

    <Fact>
    Public Sub BoolAndShortVariables_WrittenAreReadBack()
        Assert.Equal(1S, cn.ReadBoolVar(Var(7, 3)))
        Assert.Equal(0S, cn.ReadBoolVar(Var(7, 0)))
        Assert.True(cn.WriteBoolVar(Var(7, 0), 1))
        Assert.True(cn.WriteBoolVar(Var(7, 3), 0))
        ' Bit 3 read 1 and bit 0 read 0, and after setting bit 0 and clearing bit 3 the word is 3.
        ' So the word must start as 10 (bits 1 and 3), with no other bit set.
        Assert.Equal(3S, cn.ReadShortVar(Var(7)))
        Assert.True(cn.WriteShortVar(Var(8), -300))
        Assert.Equal(-300S, cn.ReadShortVar(Var(8)))
    End Sub

    <Fact>
    Public Sub DoubleAndEVariables_AreSeparateAreas()
        Assert.Equal(2.5, cn.ReadDoubleVar(Var(2)))
        Assert.True(cn.WriteDoubleVar(Var(5), 1.125))
        Assert.Equal(1.125, cn.ReadDoubleVar(Var(5)))
        ' Address 5 yields 7.25 as E while it reads 1.125 as double, and the E write then leaves
        ' the double untouched.
        Assert.Equal(7.25, cn.ReadVarE(Var(5)))
        Assert.True(cn.WriteVarE(Var(5), -4.5))
        Assert.Equal(-4.5, cn.ReadVarE(Var(5)))
        Assert.Equal(1.125, cn.ReadDoubleVar(Var(5)))
    End Sub

    <Theory>
    <InlineData(4, 1.0)>
    <InlineData(5, 2.0)>
    <InlineData(7, 4.0)>
    Public Sub LVariable_AddressPicksRecordAndField(address As Integer, expected As Double)
        Assert.Equal(expected, cn.ReadVarL(Var(address)))
        Assert.True(cn.WriteVarL(Var(address), 99.5))
        Assert.Equal(99.5, cn.ReadVarL(Var(address)))
        Dim sum As Double = 0
        For a As Integer = 4 To 7
            sum += cn.ReadVarL(Var(a))
        Next
        ' Addresses 4 to 7 start out summing to 10, so address 6 must hold 3, since the others are
        ' 1, 2 and 4. After one write of 99.5 the sum is 10 minus the old value plus 99.5, for
        ' example 107.5 for address 5. A write that changed any other field would break this sum.
        Assert.Equal(10.0 - expected + 99.5, sum)
    End Sub

    <Fact>
    Public Sub ScTextAndMwVariables()
        Assert.Equal("PART", cn.ReadSCVar(1, 4))
        Assert.True(cn.WriteSCVar(2, 5, "HELLO WORLD"))
        ' A 20-character read returns only HELLO, so the write kept just the first five
        ' characters.
        Assert.Equal("HELLO", cn.ReadSCVar(2, 20))
        Assert.Equal(1234US, cn.ReadVarMW(Var(3)))
        Assert.Equal(65534US, cn.ReadVarMW(Var(4)))
        Dim values(1) As Short
        Assert.True(cn.ReadMultipleVarMW(3, values, 2))
        ' 65534 and -2 are the same 16 bits (FFFE hex). ReadVarMW reads them unsigned and
        ' ReadMultipleVarMW reads them signed.
        Assert.Equal({1234S, -2S}, values)
    End Sub

    <Fact>
    Public Sub NcInfoStatusAndMode()
        Dim info As Cndex.GETINFO1DATA
        Assert.True(cn.NcInfo1(info))
        ' This Equal passes only if main_progr_name holds exactly these nine bytes, with no
        ' padding.
        Assert.Equal("START.PRG", Text.Encoding.ASCII.GetString(info.main_progr_name))
        Assert.Equal({90, 80, 70}, {CInt(info.feed_ov), CInt(info.speed_ov), CInt(info.rapid_override)})
        Assert.Equal(1200.5, info.real_feed)
        Dim info2 As Cndex.GETINFO2DATA
        Assert.True(cn.NcInfo2(info2))
        Dim proc As Cndex.PROCDATA
        Assert.True(cn.NcProcessStatus(proc))
        Assert.Equal(CShort(ComCNOsai.IDLE_), proc.Status)
        Assert.Equal(ComCNOsai.IDLE_, cn.GetMachineStatus())
        Assert.Equal(CByte(ComCNOsai.AUTO), cn.GetModeSelected())
        Assert.True(cn.SetMode(ComCNOsai.MANJOG))
        Assert.Equal(CByte(ComCNOsai.MANJOG), cn.GetModeSelected())
        Assert.True(cn.SetAutoMode())
        Assert.Equal(CByte(ComCNOsai.AUTO), cn.GetModeSelected())
        Assert.False(cn.IsResetStatus())
    End Sub

    <Fact>
    Public Sub MessagesOfThePartProgramAndWarning()
        Assert.Equal("CHECK TOOL", cn.ReadDisMsg())
        Dim warning As String = ""
        Assert.True(cn.ReadWarning(warning))
        Assert.Equal("LUBE LOW", warning)
    End Sub

    <Fact>
    Public Sub Files_CopiedToAndFromTheNcAndDeleted()
        File.WriteAllText(Path.Combine(pc, "P1.PRG"), "G0 X0" & vbCrLf & "M30" & vbCrLf)
        ' 12 is the length of the written text: "G0 X0" (5 characters) plus CR LF, then "M30" (3
        ' characters) plus CR LF.
        Assert.Equal(CShort(12), cn.CopyFileToNC(pc, "P1.PRG", "PROGRAMS\P1.PRG"))
        Assert.Equal(CShort(12), cn.CopyFileFromNc(pc, "PROGRAMS\P1.PRG", "BACK.PRG"))
        Assert.Equal(File.ReadAllText(Path.Combine(pc, "P1.PRG")), File.ReadAllText(Path.Combine(pc, "BACK.PRG")))
        Assert.Equal(1S, cn.DeleteFileOnNC("PROGRAMS", "P1.PRG"))
    End Sub

    <Fact>
    Public Sub Program_SelectedStartedAndMdi()
        File.WriteAllText(Path.Combine(pc, "JOB.PRG"), "M30" & vbCrLf)
        ' Likewise, 5 is "M30" plus CR LF.
        Assert.Equal(CShort(5), cn.CopyFileToNC(pc, "JOB.PRG", "JOB.PRG"))
        Assert.True(cn.ActivateProgramOnNC("JOB.PRG"))
        Assert.Equal("JOB.PRG", cn.GetActiveProgram(1))
        Assert.True(cn.StartPP())
        ' StartPP moves the status from IDLE_, which the NcInfo test sees at the start, to CYCLE_.
        Assert.Equal(ComCNOsai.CYCLE_, cn.GetMachineStatus())
        Assert.True(cn.SetMode(ComCNOsai.MDI))
        Assert.True(cn.SetMdiString("G1 X10 F100"))
    End Sub

    <Fact>
    Public Sub ToolOffsetsAndAxes()
        Assert.Equal(150.25, cn.GetActualToolLen(3))
        Assert.Equal(12.0, cn.GetActualToolDiam(3))
        Assert.Equal(12.5, cn.GetActualToolDiam2(3))
        Dim axes() As Cndex.GETINTDATA = Nothing
        Assert.True(cn.GetAxesValue(axes, CByte(Asc("X")), ComCNOsai.TRANSDPOS))
        ' axes starts as Nothing, so GetAxesValue must hand back a filled array. Element 0 holds
        ' the value of the requested axis for the requested position kind.
        Assert.Equal(10.3, axes(0).value)
        Assert.True(cn.GetAxesValue(axes, CByte(Asc("Y")), ComCNOsai.PROGPOS))
        Assert.Equal(-3.0, axes(0).value)
    End Sub

End Class
