' Stand-in for the CNC link library that zalveVan's ComCNOsai calls (the maker's library is not to be
' had): an in-memory CNC that keeps the state the *_C functions read and change.
'
' How a run sets the initial state: the first New Cndex (or Cndex.Load) reads an INI text file,
'   - the file named by the environment variable CNDEX_STATE, or else
'   - Cndex.ini beside CndexLinkDotNet.dll (stubs/CndexLinkDotNet/Cndex.ini, copied to the output).
' Cndex.Load(path) reloads the state from another file (all sessions are dropped).
' Format (keys are case-insensitive, numbers use "." as decimal point, ';' starts a comment line):
'   [NC]       Name = the NC name OpenSession_C accepts (the address the client is given, e.g. 127.0.0.1)
'              BootPhase (4 = system up), Processes (count), Warning (warning text),
'              Drive = folder holding the NC's files (relative to the INI's folder; created if missing)
'   [Areas]    21, 20 (word), 41, 46 (double), 50 (text) = number of variables in that area;
'              UserRecords, OffsetRecords = records in the user and offset tables
'   [21] [20] [41] [46] [50]   address = initial value
'   [User]     record = user1,user2,user3,user4          (records count from 1)
'   [Offset]   record = tactl1,tdiameter,tcacdiam
'   [Axes]     axis letter = programmed,interpolated,transducer,following error position
'   [Process1] ... [ProcessN]  any GETINFO1DATA field = value (main_progr_name as text), Message = text
' Every *_C function returns 1 on success, 0 on failure (bytes copied for LogFSTransferFileW_C) and
' sets ErrClass/ErrNum: 0/0 on success; 3/20 unknown NC name or session not open; 10/4 invalid
' parameter (area, address, record, process, mode, axis); 4/66 part program or file not found.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace CndexLinkDotNet

    Public Class Cndex

        Public Structure GETINFO1DATA
            Public status As UShort
            Public substatus As UShort
            Public mode_select As UShort
            Public last_nc_error As Integer
            Public main_progr_name() As Byte
            Public feed_ov As UShort
            Public speed_ov As UShort
            Public rapid_override As UShort
            Public man_feed_ov As UShort
            Public rap_feed_ov As UShort
            Public progr_feed As Double
            Public progr_speed As Double
            Public real_feed As Double
            Public real_speed As Double
            Public rapid_feed As Double
            Public actual_tool As Integer
            Public actual_tool_off As Integer
            Public progr_tool As Integer
            Public progr_tool_off As Integer
            Public ax_sel As Short
            Public num_ax_sel As Short
            Public auto_jog_ret As Short
            Public block_retrace As Short
            Public disable_slashed_blk As Short
            Public dry_run As Short
            Public feed_mis_unit As Short
            Public force_rapid_feed As Short
            Public jog_dir As Short
            Public jog_incr As Short
            Public optional_stop As Short
        End Structure

        Public Structure GETINFO2DATA
            Public proc_num As Short
            Public num_proc As Short
            Public boot_phase As Short
        End Structure

        Public Structure GETINTDATA
            Public ax_name As Byte
            Public value As Double
        End Structure

        Public Structure PROCDATA
            Public Status As Short
            Public SubStatus As Short
        End Structure

        Public Structure USER_TABLE
            Public user1 As Double
            Public user2 As Double
            Public user3 As Double
            Public user4 As Double
        End Structure

        Public Structure OFFSET_TABLE
            Public tactl1 As Double
            Public tdiameter As Double
            Public tcacdiam As Double
        End Structure

        Const MDI_MODE As Integer = 1
        Const CYCLE_STATUS As Integer = 2

        ''' <summary>The one CNC every Cndex talks to.</summary>
        Private Class Device
            Public Name As String = ""
            Public BootPhase As Short
            Public Warning As String = ""
            Public Drive As String = ""
            Public Words As New Dictionary(Of Integer, Short())
            Public Doubles As New Dictionary(Of Integer, Double())
            Public Texts As New Dictionary(Of Integer, String())
            Public User() As USER_TABLE = {}
            Public Offset() As OFFSET_TABLE = {}
            Public Axes As New Dictionary(Of Byte, Double())
            Public Info() As GETINFO1DATA = {}
            Public Msg() As String = {}
            Public Mdi() As String = {}
            Public Sessions As New HashSet(Of Short)
            Public NextSession As Short = 1
        End Class

        Private Shared Dev As Device
        Private Shared ReadOnly Lock As New Object

        Public Sub New()
            SyncLock Lock
                If Dev Is Nothing Then
                    Dim f As String = Environment.GetEnvironmentVariable("CNDEX_STATE")
                    If String.IsNullOrEmpty(f) Then f = Path.Combine(Path.GetDirectoryName(GetType(Cndex).Assembly.Location), "Cndex.ini")
                    Load(f)
                End If
            End SyncLock
        End Sub

        ''' <summary>(Re)loads the CNC's state from an INI file (format at the top of this file).</summary>
        Public Shared Sub Load(ByVal iniPath As String)
            Dim d As New Device
            Dim ini As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
            Dim sec As Dictionary(Of String, String) = Nothing
            Dim folder As String = Environment.CurrentDirectory
            If File.Exists(iniPath) Then
                folder = Path.GetDirectoryName(Path.GetFullPath(iniPath))
                For Each raw As String In File.ReadAllLines(iniPath)
                    Dim l As String = raw.Trim()
                    If l = "" OrElse l.StartsWith(";") Then Continue For
                    If l.StartsWith("[") AndAlso l.EndsWith("]") Then
                        sec = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        ini(l.Substring(1, l.Length - 2).Trim()) = sec
                    ElseIf sec IsNot Nothing AndAlso l.Contains("=") Then
                        sec(l.Substring(0, l.IndexOf("=")).Trim()) = l.Substring(l.IndexOf("=") + 1).Trim()
                    End If
                Next
            End If
            Dim nc As Dictionary(Of String, String) = Section(ini, "NC")
            Dim areas As Dictionary(Of String, String) = Section(ini, "Areas")
            d.Name = Value(nc, "Name", "")
            d.BootPhase = CShort(Value(nc, "BootPhase", "0"))
            d.Warning = Value(nc, "Warning", "")
            d.Drive = Path.Combine(folder, Value(nc, "Drive", "nc_drive"))
            Directory.CreateDirectory(d.Drive)
            For Each code As Integer In {21, 20}
                d.Words(code) = New Short(CInt(Value(areas, code.ToString(), "0")) - 1) {}
                For Each kv In Section(ini, code.ToString())
                    d.Words(code)(CInt(kv.Key)) = CShort(kv.Value)
                Next
            Next
            For Each code As Integer In {41, 46}
                d.Doubles(code) = New Double(CInt(Value(areas, code.ToString(), "0")) - 1) {}
                For Each kv In Section(ini, code.ToString())
                    d.Doubles(code)(CInt(kv.Key)) = Num(kv.Value)
                Next
            Next
            d.Texts(50) = New String(CInt(Value(areas, "50", "0")) - 1) {}
            For i As Integer = 0 To d.Texts(50).Length - 1
                d.Texts(50)(i) = ""
            Next
            For Each kv In Section(ini, "50")
                d.Texts(50)(CInt(kv.Key)) = kv.Value
            Next
            ReDim d.User(CInt(Value(areas, "UserRecords", "0")) - 1)
            For Each kv In Section(ini, "User")
                Dim v() As String = kv.Value.Split(","c)
                d.User(CInt(kv.Key) - 1) = New USER_TABLE With {.user1 = Num(v(0)), .user2 = Num(v(1)), .user3 = Num(v(2)), .user4 = Num(v(3))}
            Next
            ReDim d.Offset(CInt(Value(areas, "OffsetRecords", "0")) - 1)
            For Each kv In Section(ini, "Offset")
                Dim v() As String = kv.Value.Split(","c)
                d.Offset(CInt(kv.Key) - 1) = New OFFSET_TABLE With {.tactl1 = Num(v(0)), .tdiameter = Num(v(1)), .tcacdiam = Num(v(2))}
            Next
            For Each kv In Section(ini, "Axes")
                Dim v() As String = kv.Value.Split(","c)
                Dim pos(3) As Double
                For i As Integer = 0 To Math.Min(3, v.Length - 1)
                    pos(i) = Num(v(i))
                Next
                d.Axes(CByte(AscW(kv.Key.ToUpperInvariant()(0)))) = pos
            Next
            Dim procs As Integer = CInt(Value(nc, "Processes", "1"))
            ReDim d.Info(procs - 1) : ReDim d.Msg(procs - 1) : ReDim d.Mdi(procs - 1)
            For p As Integer = 0 To procs - 1
                Dim boxed As ValueType = New GETINFO1DATA With {.main_progr_name = New Byte() {}}
                d.Msg(p) = ""
                For Each kv In Section(ini, "Process" & (p + 1).ToString())
                    If String.Equals(kv.Key, "Message", StringComparison.OrdinalIgnoreCase) Then
                        d.Msg(p) = kv.Value
                        Continue For
                    End If
                    Dim fld As Reflection.FieldInfo = GetType(GETINFO1DATA).GetField(kv.Key.ToLowerInvariant())
                    If fld Is Nothing Then Continue For
                    If fld.FieldType Is GetType(Byte()) Then
                        fld.SetValue(boxed, Encoding.ASCII.GetBytes(kv.Value))
                    Else
                        fld.SetValue(boxed, Convert.ChangeType(Num(kv.Value), fld.FieldType, CultureInfo.InvariantCulture))
                    End If
                Next
                d.Info(p) = CType(boxed, GETINFO1DATA)
            Next
            SyncLock Lock
                Dev = d
            End SyncLock
        End Sub

        Private Shared Function Section(ByVal ini As Dictionary(Of String, Dictionary(Of String, String)), ByVal name As String) As Dictionary(Of String, String)
            If ini.ContainsKey(name) Then Return ini(name)
            Return New Dictionary(Of String, String)
        End Function

        Private Shared Function Value(ByVal sec As Dictionary(Of String, String), ByVal key As String, ByVal def As String) As String
            If sec.ContainsKey(key) Then Return sec(key)
            Return def
        End Function

        Private Shared Function Num(ByVal s As String) As Double
            Return Double.Parse(s.Trim(), CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Fail(ByVal cls As Long, ByVal num As Long, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            ErrClass = cls
            ErrNum = num
            Return 0
        End Function

        Private Shared Function Ok(ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            ErrClass = 0
            ErrNum = 0
            Return 1
        End Function

        ''' <summary>0 when session s is open (and process p, when given, exists); else the error code.</summary>
        Private Shared Function Bad(ByVal s As Short, ByVal p As Integer, ByRef ErrClass As Long, ByRef ErrNum As Long) As Boolean
            If Not Dev.Sessions.Contains(s) Then
                Fail(3, 20, ErrClass, ErrNum)
                Return True
            End If
            If p < 1 OrElse p > Dev.Info.Length Then
                Fail(10, 4, ErrClass, ErrNum)
                Return True
            End If
            Return False
        End Function

        ''' <summary>A file on the NC's drive: backslashes and a leading drive or separator are dropped.</summary>
        Private Shared Function NcFile(ByVal name As String) As String
            name = name.Replace("\"c, "/"c)
            If name.Length > 1 AndAlso name(1) = ":"c Then name = name.Substring(2)
            Return Path.Combine(Dev.Drive, name.TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar))
        End Function

        Private Shared Function PcFile(ByVal folder As String, ByVal name As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then
                folder = folder.Replace("\"c, "/"c)
                name = name.Replace("\"c, "/"c)
            End If
            Return Path.Combine(folder, name)
        End Function

        Private Shared Function IsNc(ByVal name As String) As Boolean
            Return String.Equals(name, Dev.Name, StringComparison.OrdinalIgnoreCase)
        End Function

#Region "Session and boot"
        Public Function OpenSession_C(ByVal NomeCn As String, ByRef s As Short, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Not IsNc(NomeCn) Then Return Fail(3, 20, ErrClass, ErrNum)
                s = Dev.NextSession
                Dev.NextSession += 1S
                Dev.Sessions.Add(s)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function CloseSession_C(ByVal s As Short, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Not Dev.Sessions.Remove(s) Then Return Fail(3, 20, ErrClass, ErrNum)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function BootPhaseEnquiry_C(ByVal s As Short, ByRef phase As Short, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                phase = Dev.BootPhase
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function
#End Region

#Region "Variables"
        Private Shared Function Range(ByVal length As Integer, ByVal addr As Integer, ByVal count As Integer) As Boolean
            Return addr >= 0 AndAlso count >= 1 AndAlso addr + count <= length
        End Function

        Public Function ReadVarWord_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal addr As Integer, ByVal count As Integer, ByVal values() As Short, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Words.ContainsKey(type) OrElse Not Range(Dev.Words(type).Length, addr, count) OrElse values.Length < count Then Return Fail(10, 4, ErrClass, ErrNum)
                Array.Copy(Dev.Words(type), addr, values, 0, count)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function WriteVarWord_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal addr As Integer, ByVal count As Integer, ByVal values() As Short, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Words.ContainsKey(type) OrElse Not Range(Dev.Words(type).Length, addr, count) OrElse values.Length < count Then Return Fail(10, 4, ErrClass, ErrNum)
                Array.Copy(values, 0, Dev.Words(type), addr, count)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function WriteVarWordBit_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal addr As Integer, ByVal nBit As Integer, ByVal value As Short, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Words.ContainsKey(type) OrElse Not Range(Dev.Words(type).Length, addr, 1) OrElse nBit < 0 OrElse nBit > 15 Then Return Fail(10, 4, ErrClass, ErrNum)
                Dim w As Integer = Dev.Words(type)(addr) And &HFFFF
                If value <> 0 Then w = w Or (1 << nBit) Else w = w And Not (1 << nBit)
                Dev.Words(type)(addr) = CShort(If(w > 32767, w - 65536, w))
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function ReadVarDouble_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal addr As Integer, ByVal count As Integer, ByVal values() As Double, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Doubles.ContainsKey(type) OrElse Not Range(Dev.Doubles(type).Length, addr, count) OrElse values.Length < count Then Return Fail(10, 4, ErrClass, ErrNum)
                Array.Copy(Dev.Doubles(type), addr, values, 0, count)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function WriteVarDouble_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal addr As Integer, ByVal count As Integer, ByVal values() As Double, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Doubles.ContainsKey(type) OrElse Not Range(Dev.Doubles(type).Length, addr, count) OrElse values.Length < count Then Return Fail(10, 4, ErrClass, ErrNum)
                Array.Copy(values, 0, Dev.Doubles(type), addr, count)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function ReadVarText_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal index As Integer, ByVal nChar As Integer, ByRef text As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Texts.ContainsKey(type) OrElse Not Range(Dev.Texts(type).Length, index, 1) OrElse nChar < 1 Then Return Fail(10, 4, ErrClass, ErrNum)
                Dim t As String = Dev.Texts(type)(index)
                text = t.Substring(0, Math.Min(nChar, t.Length))
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function WriteVarText_C(ByVal s As Short, ByVal type As Integer, ByVal p As Integer, ByVal index As Integer, ByVal nChar As Integer, ByVal text As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Not Dev.Texts.ContainsKey(type) OrElse Not Range(Dev.Texts(type).Length, index, 1) OrElse nChar < 1 OrElse text Is Nothing Then Return Fail(10, 4, ErrClass, ErrNum)
                Dev.Texts(type)(index) = text.Substring(0, Math.Min(nChar, text.Length))
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function GetUserTabRecord_C(ByVal s As Short, ByVal record As Short, ByRef data As USER_TABLE, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                If record < 1 OrElse record > Dev.User.Length Then Return Fail(10, 4, ErrClass, ErrNum)
                data = Dev.User(record - 1)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function SetUserTabRecord_C(ByVal s As Short, ByVal record As Short, ByRef data As USER_TABLE, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                If record < 1 OrElse record > Dev.User.Length Then Return Fail(10, 4, ErrClass, ErrNum)
                Dev.User(record - 1) = data
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function GetOffsetTabRecord_C(ByVal s As Short, ByVal record As UInteger, ByRef data As OFFSET_TABLE, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                If record < 1 OrElse record > Dev.Offset.Length Then Return Fail(10, 4, ErrClass, ErrNum)
                data = Dev.Offset(CInt(record) - 1)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function
#End Region

#Region "NC info, status, mode and programs"
        Public Function GetNcInfo1_C(ByVal s As Short, ByVal p As Integer, ByRef info As GETINFO1DATA, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                info = Dev.Info(p - 1)
                info.main_progr_name = CType(Dev.Info(p - 1).main_progr_name.Clone(), Byte())
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function GetNcInfo2_C(ByVal s As Short, ByVal p As Integer, ByRef info As GETINFO2DATA, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                info.proc_num = CShort(p)
                info.num_proc = CShort(Dev.Info.Length)
                info.boot_phase = Dev.BootPhase
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function GetProcessStatus_C(ByVal s As Short, ByVal p As Integer, ByRef data As PROCDATA, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                data.Status = CShort(Dev.Info(p - 1).status)
                data.SubStatus = CShort(Dev.Info(p - 1).substatus)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        ''' <summary>Mode 1 (MDI) to 7 (home).</summary>
        Public Function SetProcessMode_C(ByVal s As Short, ByVal p As Integer, ByVal mode As Integer, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If mode < 1 OrElse mode > 7 Then Return Fail(10, 4, ErrClass, ErrNum)
                Dev.Info(p - 1).mode_select = CUShort(mode)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        ''' <summary>Selects a program file held on the NC's drive.</summary>
        Public Function SelectPartProgram_C(ByVal s As Short, ByVal p As Integer, ByRef name As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If String.IsNullOrEmpty(name) OrElse Not File.Exists(NcFile(name)) Then Return Fail(4, 66, ErrClass, ErrNum)
                Dev.Info(p - 1).main_progr_name = Encoding.ASCII.GetBytes(name)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        ''' <summary>The selected program name (NUL-terminated, as the NC sends it) and the drive folder.</summary>
        Public Function GetActivePartProgram_C(ByVal s As Short, ByVal p As Integer, ByVal func As Short, ByRef prog As String, ByRef progPath As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                prog = Encoding.ASCII.GetString(Dev.Info(p - 1).main_progr_name) & vbNullChar
                progPath = Dev.Drive
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        ''' <summary>Command 1 starts the selected program: the process goes to cycle.</summary>
        Public Function Cycle_C(ByVal s As Short, ByVal p As Integer, ByVal mode As Integer, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If mode <> 1 Then Return Fail(10, 4, ErrClass, ErrNum)
                If Dev.Info(p - 1).main_progr_name.Length = 0 Then Return Fail(4, 66, ErrClass, ErrNum)
                Dev.Info(p - 1).status = CYCLE_STATUS
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        ''' <summary>Takes an MDI block; the process must be in MDI mode.</summary>
        Public Function SetMdiString_C(ByVal s As Short, ByVal p As Integer, ByRef block As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If Dev.Info(p - 1).mode_select <> MDI_MODE OrElse block Is Nothing Then Return Fail(10, 4, ErrClass, ErrNum)
                Dev.Mdi(p - 1) = block
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function ReadPartProgramMsg_C(ByVal s As Short, ByVal p As Integer, ByRef text As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                text = Dev.Msg(p - 1)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function ReadWarningMsg_C(ByVal s As Short, ByRef text As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                text = Dev.Warning
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        ''' <summary>n axes from the one named by its ASCII code; typ 1 programmed, 2 interpolated,
        ''' 3 transducer, 4 following error.</summary>
        Public Function GetAxesPosition_C(ByVal s As Short, ByVal p As Integer, ByVal axis As Byte, ByVal typ As Integer, ByVal n As Short, ByRef data() As GETINTDATA, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, p, ErrClass, ErrNum) Then Return 0
                If typ < 1 OrElse typ > 4 OrElse n < 1 Then Return Fail(10, 4, ErrClass, ErrNum)
                If data Is Nothing OrElse data.Length < n Then ReDim Preserve data(n - 1)
                For i As Integer = 0 To n - 1
                    Dim name As Byte = CByte(axis + i)
                    If Not Dev.Axes.ContainsKey(name) Then Return Fail(10, 4, ErrClass, ErrNum)
                    data(i).ax_name = name
                    data(i).value = Dev.Axes(name)(typ - 1)
                Next
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function
#End Region

#Region "Files"
        ''' <summary>Copies a file between this PC and the NC's drive: the side named like the NC is the
        ''' NC's drive, the other a folder of the PC. Returns the bytes copied, 0 on failure.</summary>
        Public Function LogFSTransferFileW_C(ByVal srcDrive As String, ByVal srcFile As String, ByVal dstDrive As String, ByVal dstFile As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Integer
            SyncLock Lock
                If Not IsNc(srcDrive) AndAlso Not IsNc(dstDrive) Then Return Fail(3, 20, ErrClass, ErrNum)
                Dim src As String = If(IsNc(srcDrive), NcFile(srcFile), PcFile(srcDrive, srcFile))
                Dim dst As String = If(IsNc(dstDrive), NcFile(dstFile), PcFile(dstDrive, dstFile))
                If Not File.Exists(src) Then Return Fail(4, 66, ErrClass, ErrNum)
                Try
                    Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(dst)))
                    File.Copy(src, dst, True)
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                    Return Fail(4, 65, ErrClass, ErrNum)
                End Try
                Ok(ErrClass, ErrNum)
                Return CInt(New FileInfo(dst).Length)
            End SyncLock
        End Function

        Public Function LogFSGetNumDrive_C(ByVal s As Short, ByRef numDrive As Long, ByRef ppDrive As Long, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                numDrive = 1
                ppDrive = 0
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function

        Public Function LogFSRemoveFile_C(ByVal s As Short, ByVal folder As String, ByVal name As String, ByRef ErrClass As Long, ByRef ErrNum As Long) As Short
            SyncLock Lock
                If Bad(s, 1, ErrClass, ErrNum) Then Return 0
                Dim f As String = NcFile(If(String.IsNullOrEmpty(folder), "", folder & "/") & name)
                If Not File.Exists(f) Then Return Fail(4, 66, ErrClass, ErrNum)
                File.Delete(f)
                Return Ok(ErrClass, ErrNum)
            End SyncLock
        End Function
#End Region

    End Class

End Namespace
