' Example: Open_Series's purposes against the stand-in OSAI CNC (stubs/OpenControlCnc).
' mono OpenSeriesExample.exe           starts the stand-in in-process on http://127.0.0.1:8080/ first
' mono OpenSeriesExample.exe external  uses a stand-in already running there (mono OpenControlCnc.exe)
Imports System.IO
Imports OpenControlCnc
Imports zalveVan

Module Program

    Sub Main(args As String())
        Dim cnc As OpenControlServer = Nothing
        ' Any command-line argument, not only "external", skips starting the in-process server.
        If args.Length = 0 Then
            cnc = New OpenControlServer(CncState.Load(CncState.DefaultFile()))
            cnc.Start()
        End If
        ' Finally stops the in-process server even when Run throws; it is Nothing when an argument
        ' was given, so nothing is stopped then.
        Try
            Run(New Open_Series("127.0.0.1", False))
        Finally
            If cnc IsNot Nothing Then cnc.Stop()
        End Try
    End Sub

    Private Sub Run(os As Open_Series)
        Console.WriteLine("OpenSession (boot phase 4): {0}", os.OpenSession())

        Dim v As New ComCNOsai.stVAR With {.nAddress = 10}
        Dim b As New ComCNOsai.stVAR With {.nAddress = 11, .nBit = 2}
        os.WriteSCVar(2, 20, "HELLO CNC")
        Console.WriteLine("SC2 text      : {0}", os.ReadSCVar(2, 20))
        os.WriteShortVar(v, -5)
        Console.WriteLine("word 10       : {0}", os.ReadShortVar(v))
        os.WriteBoolVar(b, 1)
        Console.WriteLine("bit 11.2      : {0} (word 11 now {1})", os.ReadBoolVar(b), os.ReadShortVar(b))
        os.WriteDoubleVar(v, 42)
        os.WriteVarE(v, 1.5)
        os.WriteVarL(v, -7.25)
        Console.WriteLine("G/E/L 10      : {0} / {1} / {2}", os.ReadDoubleVar(v), os.ReadVarE(v), os.ReadVarL(v))

        Dim info As OpenControl.GetNcInfo1R = os.NcInfo1Open(Nothing)
        Console.WriteLine("NC info       : status {0}, mode {1}, main {2}", info.GetInfo.status, info.GetInfo.modeselect, info.GetInfo.mainprogrname)
        Console.WriteLine("overrides     : feed {0}%, rapid {1}%, speed {2}%", os.GetFeedOverride(), os.GetRapidOverride(), os.GetSpeedOverride())
        Console.WriteLine("SetAutoMode   : {0} (mode {1})", os.SetAutoMode(), os.GetModeSelected())

        ' Writes a three-block program to a temporary local file. That file is deleted once
        ' copied, before the program is activated.
        Dim src As String = Path.GetTempFileName()
        File.WriteAllText(src, "N10 (DIS,""EXAMPLE PART"")" & vbLf & "N20 G0 X0 Y0" & vbLf & "N30 M30")
        Console.WriteLine("CopyFileToNC  : {0}", os.CopyFileToNC("", src, "EXAMPLE.NC"))
        File.Delete(src)
        Console.WriteLine("ActivatePP    : {0}", os.ActivatePP("EXAMPLE.NC"))
        Console.WriteLine("active program: {0}", os.GetActivePP(1))
        Console.WriteLine("message       : {0}", os.ReadDisMsg())
        Dim lines(7) As String
        os.ReadPPLines(1, lines, 0, 0)
        Console.WriteLine("lines         : {0}", String.Join(" | ", lines.Where(Function(l) l <> "")))
        Console.WriteLine("offset 1      : length {0}, diameter {1} (change {2})", os.GetActualToolLen(1), os.GetActualToolDiam(1), os.GetActualToolDiam2(1))

        ' Area 999 is meant to make the write fail; ErrMsg's CRLFs are replaced so the message
        ' prints on one line.
        If Not os.WriteSCVar(999, 5, "X") Then Console.WriteLine("failed write  : {0}", os.ErrMsg.Replace(vbCrLf, " "))
    End Sub

End Module
