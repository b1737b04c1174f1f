' Stand-in for an OSAI CNC reached over its OPENcontrol SOAP service: the in-memory state of the CNC
' (boot phase, variable areas, processes with mode, active program, message and NC info, the drive's files and
' the offset table). The initial state is read from an XML file (OpenControlCnc.state.xml documents the format).
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Public Class CncState

    ''' <summary>Error class of the CNC's own errors and the numbers the stand-in reports.</summary>
    Public Const CNC_ERROR_CLASS As UInteger = 4
    Public Const ERR_FORMAT As UInteger = 8
    Public Const ERR_UNDEFINED_SYMBOL As UInteger = 9
    Public Const ERR_PP_NOT_FOUND As UInteger = 66

    ''' <summary>GetNcInfo1 fields in the order the record carries them.</summary>
    Public Shared ReadOnly InfoFields As String() = {"status", "substatus", "modeselect", "lastncerror", "mainprogrname",
        "feedov", "rapfeedov", "speedov", "manfeedov", "rapidoverride", "progrfeed", "realfeed", "rapidfeed", "progrspeed",
        "realspeed", "progrtool", "actualtool", "progrtooloff", "actualtooloff", "axsel", "numaxsel", "autojogret",
        "blockretrace", "disableslashedblk", "dryrun", "feedmisunit", "forcerapidfeed", "jogdir", "jogincr", "optionalstop"}

    Public Class Area
        Public Size As Integer
        Public IsText As Boolean
        Public ReadOnly Numbers As New Dictionary(Of Integer, Double)
        Public ReadOnly Texts As New Dictionary(Of Integer, String)
    End Class

    Public Class Process
        Public Mode As UShort
        Public Main As String = ""
        Public Message As String = ""
        ''' <summary>The other GetNcInfo1 fields by name (modeselect and mainprogrname come from Mode and Main).</summary>
        Public ReadOnly Info As New Dictionary(Of String, String)
    End Class

    Public Class OffsetRecord
        Public Len, LenChange, Dia, DiaChange As Double
    End Class

    Public Phase As UShort
    Public ReadOnly Areas As New Dictionary(Of Integer, Area)
    Public ReadOnly Processes As New Dictionary(Of Integer, Process)
    Public ReadOnly Files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Offsets As New Dictionary(Of UInteger, OffsetRecord)

    ''' <summary>Path of OpenControlCnc.state.xml in the program's folder (the build copies it there).</summary>
    Public Shared Function DefaultFile() As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OpenControlCnc.state.xml")
    End Function

    Public Shared Function Load(fileName As String) As CncState
        Dim doc As New XmlDocument
        doc.Load(fileName)
        Dim s As New CncState
        Dim root As XmlElement = doc.DocumentElement
        s.Phase = UShort.Parse(root.GetAttribute("phase"), CultureInfo.InvariantCulture)
        For Each e As XmlElement In root.SelectNodes("area")
            s.Areas(Integer.Parse(e.GetAttribute("code"))) = New Area With {
                .Size = Integer.Parse(e.GetAttribute("size")), .IsText = e.GetAttribute("text") = "true"}
        Next
        For Each e As XmlElement In root.SelectNodes("var")
            Dim a As Area = s.Areas(Integer.Parse(e.GetAttribute("code")))
            Dim index As Integer = Integer.Parse(e.GetAttribute("index"))
            If a.IsText Then a.Texts(index) = e.GetAttribute("text") Else a.Numbers(index) = Num(e.GetAttribute("value"))
        Next
        For Each e As XmlElement In root.SelectNodes("process")
            Dim p As New Process With {.Mode = UShort.Parse(e.GetAttribute("mode")), .Main = e.GetAttribute("main"),
                                       .Message = e.GetAttribute("msg")}
            Dim info As XmlElement = e.SelectSingleNode("info")
            If info IsNot Nothing Then
                For Each att As XmlAttribute In info.Attributes
                    p.Info(att.Name) = att.Value
                Next
            End If
            s.Processes(Integer.Parse(e.GetAttribute("num"))) = p
        Next
        For Each e As XmlElement In root.SelectNodes("file")
            s.Files(NormalPath(e.GetAttribute("path"))) = e.InnerText
        Next
        For Each e As XmlElement In root.SelectNodes("offset")
            s.Offsets(UInteger.Parse(e.GetAttribute("record"))) = New OffsetRecord With {
                .Len = Num(e.GetAttribute("len")), .LenChange = Num(e.GetAttribute("lenchange")),
                .Dia = Num(e.GetAttribute("dia")), .DiaChange = Num(e.GetAttribute("diachange"))}
        Next
        Return s
    End Function

    Private Shared Function Num(text As String) As Double
        If text = "" Then Return 0
        Return Double.Parse(text, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A drive path with single backslashes ("PROGRAMS\\X", "PROGRAMS/X" and "PROGRAMS\X" are one file).</summary>
    Public Shared Function NormalPath(p As String) As String
        Return Regex.Replace(If(p, "").Trim(), "[\\/]+", "\")
    End Function

    ''' <summary>The file a part-program name stands for: the path itself or a file of that name under any folder.</summary>
    Public Function FindProgram(name As String) As String
        Dim p As String = NormalPath(name)
        If Files.ContainsKey(p) Then Return p
        For Each f As String In Files.Keys
            If String.Equals(Path.GetFileName(f.Replace("\", "/")), p, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Return Nothing
    End Function

    ''' <summary>The blocks of a program file, one a line.</summary>
    Public Function ProgramLines(name As String) As String()
        Dim f As String = FindProgram(name)
        If f Is Nothing Then Return New String() {}
        Return Files(f).Replace(vbCr, "").Split(ControlChars.Lf)
    End Function

    ''' <summary>The message a program shows: the text of its first (DIS,"...") block, or "".</summary>
    Public Function ProgramMessage(name As String) As String
        Dim m As Match = Regex.Match(String.Join(vbLf, ProgramLines(name)), "\(DIS,""([^""]*)""\)")
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

End Class
