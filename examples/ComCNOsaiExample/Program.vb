' Short example: zalveVan's ComCNOsai against the in-memory CNC of stubs/CndexLinkDotNet (its state comes
' from Cndex.ini beside the program, or the file named by CNDEX_STATE). Loads the messages (Message.init)
' and the log file (Log.init) as a host program does, then runs each purpose once and prints the result.
' Run: MONO_IOMAP=all mono ComCNOsaiExample.exe [NC name, default 127.0.0.1]
Imports System.IO
Imports CndexLinkDotNet
Imports zalveVan

''' <summary>
''' Runs a ComCNOsai connection through its main uses in order: it opens a session, writes and reads
''' back several kinds of variable, checks status and modes, copies a program file to and from the
''' NC, reads tool and axis values, and closes the session. Every step goes through Show, which
''' prints one line, writes it to the log and counts failures. Log.init comes before the first Show
''' because Show writes to the log. Log.finish comes only after the last Show.
''' </summary>
Module Program

    ''' <summary>
    ''' Count of failed steps. Show increments it, and Main reads it at the end to pick the exit
    ''' code.
    ''' </summary>
    Private failures As Integer

    Private Sub Show(ByVal purpose As String, ByVal ok As Boolean, ByVal result As Object, ByVal cn As ComCNOsai)
        Dim line As String = purpose & ": " & If(ok, "ok", "FAILED") & " " & Convert.ToString(result)
        If Not ok Then
            failures += 1
            ' The error text is read only when the step failed. Its CRLFs become spaces so that
            ' the console and log entry stays on one line.
            line &= " (" & cn.ErrMsg.Replace(vbCrLf, " ") & ")"
        End If
        Console.WriteLine(line)
        Log.write(line)
    End Sub

    ''' <summary>
    ''' Whole-word variables use the default bit 0. nNumCn is always 1 here.
    ''' </summary>
    Private Function Var(ByVal address As Integer, Optional ByVal bit As Integer = 0) As ComCNOsai.stVAR
        Return New ComCNOsai.stVAR With {.nAddress = address, .nBit = bit, .nNumCn = 1}
    End Function

    Function Main(ByVal args() As String) As Integer
        Dim here As String = System.Windows.Forms.Application.StartupPath
        zalveVan.Message.init()
        Log.init(Path.Combine(here, "ComCNOsaiExample.log"))
        Dim cn As New ComCNOsai(If(args.Length > 0, args(0), "127.0.0.1"), False)

        Show("open session", cn.OpenSession(), "NC running: " & cn.Is_NC_running().ToString(), cn)

        Show("write bool 10.3", cn.WriteBoolVar(Var(10, 3), 1), "", cn)
        Dim b As Short = cn.ReadBoolVar(Var(10, 3))
        ' Each read is checked against the value written just before it, so a step passes only if
        ' the round trip keeps the value. For example, bit 10.3 is written as 1 and must read back
        ' as 1.
        Show("read bool 10.3", b = 1, b, cn)
        Show("write short 11", cn.WriteShortVar(Var(11), -1234), "", cn)
        Dim w As Short = cn.ReadShortVar(Var(11))
        Show("read short 11", w = -1234, w, cn)
        Show("write double 12", cn.WriteDoubleVar(Var(12), 3.5), "", cn)
        Dim d As Double = cn.ReadDoubleVar(Var(12))
        Show("read double 12", d = 3.5, d, cn)
        Show("write E 13", cn.WriteVarE(Var(13), 42.25), "", cn)
        Dim e As Double = cn.ReadVarE(Var(13))
        Show("read E 13", e = 42.25, e, cn)
        Show("write L 14", cn.WriteVarL(Var(14), 7.75), "", cn)
        Dim l As Double = cn.ReadVarL(Var(14))
        Show("read L 14", l = 7.75, l, cn)
        Show("write SC 3", cn.WriteSCVar(3, 8, "EXAMPLE1"), "", cn)
        Dim sc As String = cn.ReadSCVar(3, 8)
        Show("read SC 3", sc = "EXAMPLE1", sc, cn)
        Dim mw As UShort = cn.ReadVarMW(Var(15))
        ' MW 15 is never written here, so this step passes for any value except 9999.
        Show("read MW 15", mw <> 9999, mw, cn)

        Dim info As Cndex.GETINFO1DATA
        Dim okInfo As Boolean = cn.NcInfo1(info)
        Show("NC info", okInfo, "status " & info.status & ", mode " & info.mode_select & ", feed override " & info.feed_ov, cn)
        Dim proc As Cndex.PROCDATA
        Show("process status", cn.NcProcessStatus(proc), proc.Status & "/" & proc.SubStatus, cn)
        Dim status As Byte = cn.GetMachineStatus()
        Show("machine status", status <> 0, status, cn)
        Show("set mode MDI", cn.SetMode(ComCNOsai.MDI), "", cn)
        Show("MDI string", cn.SetMdiString("G0 X0 Y0"), "", cn)
        Show("set auto mode", cn.SetAutoMode(), "", cn)
        Dim mode As Byte = cn.GetModeSelected()
        Show("mode", mode = ComCNOsai.AUTO, mode, cn)

        Dim pcFolder As String = Path.Combine(here, "pc_files")
        Directory.CreateDirectory(pcFolder)
        File.WriteAllText(Path.Combine(pcFolder, "EXAMPLE.PRG"), "G0 X10" & vbCrLf & "M30" & vbCrLf)
        Dim sent As Short = cn.CopyFileToNC(pcFolder, "EXAMPLE.PRG", "EXAMPLE.PRG")
        Show("copy file to NC", sent > 0, sent & " bytes", cn)
        ' The missing program is selected first on purpose. The next step combines it with And
        ' Not, so "select program" fails if the missing file was accepted. VB's And does not
        ' short-circuit, so EXAMPLE.PRG is still selected.
        Dim wrong As Boolean = cn.ActivateProgramOnNC("MISSING.PRG")
        Console.WriteLine("select missing program (meant to fail): " & cn.ErrMsg.Replace(vbCrLf, " "))
        Show("select program", cn.ActivateProgramOnNC("EXAMPLE.PRG") And Not wrong, "", cn)
        Dim active As String = cn.GetActiveProgram(1)
        Show("active program", active = "EXAMPLE.PRG", active, cn)
        Show("start cycle", cn.StartPP(), "status " & cn.GetMachineStatus(), cn)
        Dim back As Short = cn.CopyFileFromNc(pcFolder, "EXAMPLE.PRG", "EXAMPLE_BACK.PRG")
        ' The copy back passes only if it returns the same byte count that was sent.
        Show("copy file from NC", back = sent, back & " bytes", cn)
        Show("delete file on NC", cn.DeleteFileOnNC("", "EXAMPLE.PRG") > 0, "", cn)

        Dim len As Double = cn.GetActualToolLen(1)
        Show("tool length 1", len > -999998, len, cn)
        Dim diam As Double = cn.GetActualToolDiam(1)
        Show("tool diameter 1", diam > -999997, diam, cn)
        Dim axes() As Cndex.GETINTDATA = Nothing
        ' The axis letter is passed as its character code, 88 for X. axes starts as Nothing, so
        ' axes(0) is read only when the call succeeded.
        Dim okAxes As Boolean = cn.GetAxesValue(axes, CByte(AscW("X"c)), ComCNOsai.PROGPOS)
        Show("axis X", okAxes, If(okAxes, axes(0).value, ""), cn)

        Show("close session", cn.CloseSession(), "", cn)
        Log.finish()
        Console.WriteLine(If(failures = 0, "all purposes ok", failures & " failed") & "; log: " & Path.Combine(here, "ComCNOsaiExample.log"))
        ' The exit code is 0 when every step passed and 1 otherwise.
        Return If(failures = 0, 0, 1)
    End Function

End Module
