' Stand-in for an OSAI CNC's OPENcontrol SOAP service (SOAP 1.1, document/literal, namespace urn:OPENcontrol).
' It answers, over the state kept in CncState, the operations Open_Series (OpenControl client) and the ASMX proxy
' WebReference.OPENcontrol call: BootPhaseEnquiry, ReadVarText, WriteVarText, ReadVarWord, ReadVarDouble,
' WriteVarWordBit, WriteVarWord, WriteVarDouble, SetProcessMode, GetNcInfo1, SelectPartProgramFromDrive,
' GetActivePartProgram, GetOffsetTabRecordII, PutFile, ReadPartProgramMsg, GetPartProgramLines.
' The request's root element (by local name) names the operation; the reply is <Op>-R with retval first
' (1 = done, 0 = failed with ErrClass/ErrNum set), then the outputs in the order the ASMX proxy reads them.
'
' How a run starts it and sets its state:
'   standalone: mono stubs/OpenControlCnc/bin/Debug/net48/OpenControlCnc.exe [state-file] [url]
'               (defaults: OpenControlCnc.state.xml next to the exe, http://127.0.0.1:8080/; runs until killed)
'   in-process: Dim cnc As New OpenControlCnc.OpenControlServer(OpenControlCnc.CncState.Load(file)) : cnc.Start()
'               ... cnc.State (the live state: read or change it under SyncLock cnc.State, or assign a freshly
'               loaded one) ... cnc.Stop()
'   The initial state is the XML file (format at the top of OpenControlCnc.state.xml): boot phase, variables,
'   processes with mode/main program/message/NC info, drive files (part programs) and offset table records.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class OpenControlServer
    Implements IDisposable

    Public Const DEFAULT_URL As String = "http://127.0.0.1:8080/"
    Private Const SOAP_NS As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const OC_NS As String = "urn:OPENcontrol"

    ''' <summary>The live CNC state; a run may hand in another one between requests.</summary>
    Public Property State As CncState
    Public ReadOnly Property Url As String
    ''' <summary>When set, one line per request (operation and retval).</summary>
    Public Property Log As TextWriter

    Private listener As HttpListener
    Private worker As Thread

    Public Sub New(state As CncState, Optional url As String = DEFAULT_URL)
        Me.State = state
        Me.Url = url
    End Sub

    ''' <summary>Starts listening.</summary>
    Public Sub Start()
        listener = New HttpListener
        listener.Prefixes.Add(Url)
        listener.Start()
        worker = New Thread(AddressOf Serve) With {.IsBackground = True, .Name = "OpenControlCnc"}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        If listener Is Nothing Then Return
        listener.Close()
        worker.Join(2000)
        listener = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub

    Private Sub Serve()
        Dim l As HttpListener = listener
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = l.GetContext()
            Catch
                Return
            End Try
            Dim status As Integer = 200
            Dim answer As String
            Try
                Dim body As String
                Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                    body = r.ReadToEnd()
                End Using
                answer = Handle(body)
            Catch ex As Exception
                status = 500
                answer = Fault(ex.Message)
            End Try
            Try
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(answer)
                ctx.Response.StatusCode = status
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.ContentLength64 = bytes.Length
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            Catch
            End Try
        Loop
    End Sub

    ''' <summary>Answers one SOAP request envelope with the reply envelope.</summary>
    Public Function Handle(requestXml As String) As String
        Dim doc As New XmlDocument
        doc.LoadXml(requestXml)
        Dim body As XmlElement = Nothing
        For Each n As XmlNode In doc.DocumentElement.ChildNodes
            If n.NodeType = XmlNodeType.Element AndAlso n.LocalName = "Body" Then body = n
        Next
        Dim req As XmlElement = Nothing
        For Each n As XmlNode In body.ChildNodes
            If n.NodeType = XmlNodeType.Element Then req = n : Exit For
        Next
        Dim reply As New Reply
        SyncLock State
            Dispatch(req.LocalName, New Request(req), reply)
        End SyncLock
        If Log IsNot Nothing Then Log.WriteLine("{0:HH:mm:ss} {1} -> retval {2}", Date.Now, req.LocalName, reply.Retval)
        Return reply.ToEnvelope(req.LocalName & "-R")
    End Function

    Private Sub Dispatch(op As String, q As Request, r As Reply)
        Select Case op
            Case "BootPhaseEnquiry"
                r.Ok()
                r.Add("Phase", State.Phase)

            Case "ReadVarText"
                Dim a As CncState.Area = TextArea(q, r)
                r.Add("Text", If(a Is Nothing, Nothing, Left(Get1(a.Texts, q.Int("Index"), ""), q.Int("Size"))))
            Case "WriteVarText"
                Dim a As CncState.Area = TextArea(q, r)
                If a IsNot Nothing Then
                    Dim t As String = If(q.Str("Text"), "")
                    a.Texts(q.Int("Index")) = If(q.Int("Len") > 0, Left(t, q.Int("Len")), t)
                End If

            Case "ReadVarWord", "ReadVarDouble"
                Dim a As CncState.Area = NumberArea(q, r, q.Int("NumVar"))
                Dim items As New List(Of Object)
                If a IsNot Nothing Then
                    For i As Integer = 0 To q.Int("NumVar") - 1
                        Dim v As Double = Get1(a.Numbers, q.Int("Index") + i, 0.0)
                        items.Add(If(op = "ReadVarWord", CObj(CUShort(CLng(Math.Round(v)) And &HFFFF)), CObj(v)))
                    Next
                End If
                r.Add("Value", If(a Is Nothing, Nothing, items))
            Case "WriteVarWord", "WriteVarDouble"
                Dim values As List(Of String) = q.Items("Value")
                Dim a As CncState.Area = NumberArea(q, r, values.Count)
                If a IsNot Nothing Then
                    For i As Integer = 0 To values.Count - 1
                        a.Numbers(q.Int("Index") + i) = Double.Parse(values(i), CultureInfo.InvariantCulture)
                    Next
                End If
            Case "WriteVarWordBit"
                Dim bit As Integer = q.Int("BitIndex")
                Dim a As CncState.Area = NumberArea(q, r, 1)
                If a IsNot Nothing AndAlso (bit < 0 OrElse bit > 15) Then
                    r.Fail(CncState.ERR_FORMAT)
                ElseIf a IsNot Nothing Then
                    Dim w As Long = CLng(Math.Round(Get1(a.Numbers, q.Int("Index"), 0.0))) And &HFFFF
                    w = If(q.Int("BitValue") <> 0, w Or (1L << bit), w And Not (1L << bit))
                    a.Numbers(q.Int("Index")) = w
                End If

            Case "SetProcessMode"
                Dim p As CncState.Process = Proc(q, r)
                If p IsNot Nothing AndAlso (q.Int("Mode") < 1 OrElse q.Int("Mode") > 7) Then
                    r.Fail(CncState.ERR_FORMAT)
                ElseIf p IsNot Nothing Then
                    p.Mode = CUShort(q.Int("Mode"))
                End If
            Case "GetNcInfo1"
                Dim p As CncState.Process = Proc(q, r)
                Dim info As Reply = Nothing
                If p IsNot Nothing Then
                    info = New Reply
                    For Each f As String In CncState.InfoFields
                        Select Case f
                            Case "modeselect" : info.Add(f, p.Mode)
                            Case "mainprogrname" : info.Add(f, p.Main)
                            Case Else : info.Add(f, Get1(p.Info, f, "0"))
                        End Select
                    Next
                End If
                r.Add("GetInfo", info)
            Case "SelectPartProgramFromDrive"
                Dim p As CncState.Process = Proc(q, r)
                If p IsNot Nothing Then
                    Dim name As String = If(q.Str("PPName"), "").Trim()
                    If State.FindProgram(name) Is Nothing Then
                        r.Fail(CncState.ERR_PP_NOT_FOUND)
                    Else
                        p.Main = name
                        p.Message = State.ProgramMessage(name)
                    End If
                End If
            Case "GetActivePartProgram"
                Dim p As CncState.Process = Proc(q, r)
                r.Add("Level", 0)
                r.Add("Main", If(p Is Nothing, Nothing, p.Main))
                r.Add("Sub", If(p Is Nothing, Nothing, ""))
            Case "ReadPartProgramMsg"
                Dim p As CncState.Process = Proc(q, r)
                r.Add("PartProgramMsg", If(p Is Nothing, Nothing, p.Message))
            Case "GetPartProgramLines"
                Dim p As CncState.Process = Proc(q, r)
                Dim lines As String() = If(p Is Nothing, New String() {}, State.ProgramLines(p.Main))
                For i As Integer = 0 To 7
                    r.Add("PPLine" & (i + 1), If(p Is Nothing, Nothing, If(i < lines.Length, lines(i), "")))
                Next

            Case "GetOffsetTabRecordII"
                Dim rec As CncState.OffsetRecord = Nothing
                If State.Offsets.TryGetValue(CUInt(q.Int("RecordNum")), rec) Then
                    r.Ok()
                    Dim lenVal As New Reply, diaVal As New Reply, buff As New Reply
                    lenVal.Add("ValOrig", rec.Len) : lenVal.Add("ActChangeVal", rec.LenChange)
                    diaVal.Add("ValOrig", rec.Dia) : diaVal.Add("ActChangeVal", rec.DiaChange)
                    buff.Add("LenVal", New List(Of Object) From {lenVal})
                    buff.Add("DiaVal", New List(Of Object) From {diaVal})
                    r.Add("RecordBuff", buff)
                Else
                    r.Fail(CncState.ERR_UNDEFINED_SYMBOL)
                    r.Add("RecordBuff", Nothing)
                End If
            Case "PutFile"
                Dim p As String = CncState.NormalPath(q.Str("PathName"))
                If p = "" Then
                    r.Fail(CncState.ERR_FORMAT)
                Else
                    State.Files(p) = If(q.Str("Data"), "")
                    r.Ok()
                End If

            Case Else
                Throw New NotSupportedException("Operation " & op & " is not served by this CNC")
        End Select
        r.Add("ErrClass", r.ErrClass)
        r.Add("ErrNum", r.ErrNum)
    End Sub

    Private Function Proc(q As Request, r As Reply) As CncState.Process
        Dim p As CncState.Process = Nothing
        If State.Processes.TryGetValue(q.Int("ProcNum"), p) Then r.Ok() Else r.Fail(CncState.ERR_FORMAT)
        Return p
    End Function

    ''' <summary>The area of Code when Process exists and Index..Index+count-1 lie in it (else the failure is set).</summary>
    Private Function VarArea(q As Request, r As Reply, count As Integer, text As Boolean) As CncState.Area
        Dim a As CncState.Area = Nothing
        If Not State.Processes.ContainsKey(q.Int("Process")) Then
            r.Fail(CncState.ERR_FORMAT)
        ElseIf Not State.Areas.TryGetValue(q.Int("Code"), a) OrElse a.IsText <> text OrElse
               q.Int("Index") < 0 OrElse count < 1 OrElse q.Int("Index") + count > a.Size Then
            r.Fail(CncState.ERR_UNDEFINED_SYMBOL)
            a = Nothing
        Else
            r.Ok()
        End If
        Return a
    End Function

    Private Function NumberArea(q As Request, r As Reply, count As Integer) As CncState.Area
        Return VarArea(q, r, count, False)
    End Function

    Private Function TextArea(q As Request, r As Reply) As CncState.Area
        Return VarArea(q, r, 1, True)
    End Function

    Private Shared Function Get1(Of TKey, TValue)(d As Dictionary(Of TKey, TValue), key As TKey, otherwise As TValue) As TValue
        Dim v As TValue = Nothing
        Return If(d.TryGetValue(key, v), v, otherwise)
    End Function

    Private Shared Function Fault(message As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SOAP_NS & """><soap:Body>" &
               "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & SecurityElementEscape(message) &
               "</faultstring></soap:Fault></soap:Body></soap:Envelope>"
    End Function

    Private Shared Function SecurityElementEscape(s As String) As String
        Return System.Security.SecurityElement.Escape(If(s, ""))
    End Function

    ''' <summary>The fields of a request element by local name.</summary>
    Private Class Request
        Private ReadOnly e As XmlElement
        Public Sub New(e As XmlElement)
            Me.e = e
        End Sub
        Private Function Child(name As String) As XmlElement
            For Each n As XmlNode In e.ChildNodes
                If n.NodeType = XmlNodeType.Element AndAlso n.LocalName = name Then Return n
            Next
            Return Nothing
        End Function
        Public Function Str(name As String) As String
            Dim c As XmlElement = Child(name)
            Return If(c Is Nothing, Nothing, c.InnerText)
        End Function
        Public Function Int(name As String) As Integer
            Dim s As String = Str(name)
            Return If(String.IsNullOrEmpty(s), 0, Integer.Parse(s, CultureInfo.InvariantCulture))
        End Function
        Public Function Items(name As String) As List(Of String)
            Dim list As New List(Of String)
            Dim c As XmlElement = Child(name)
            If c IsNot Nothing Then
                For Each n As XmlNode In c.ChildNodes
                    If n.NodeType = XmlNodeType.Element Then list.Add(n.InnerText)
                Next
            End If
            Return list
        End Function
    End Class

    ''' <summary>The reply's elements in order; a value is text, a number, a nested Reply or a list (items).</summary>
    Private Class Reply
        Public Retval As Integer
        Public ErrClass, ErrNum As UInteger
        Private ReadOnly fields As New List(Of KeyValuePair(Of String, Object))

        Public Sub Ok()
            Retval = 1 : ErrClass = 0 : ErrNum = 0
        End Sub
        Public Sub Fail(num As UInteger)
            Retval = 0 : ErrClass = CncState.CNC_ERROR_CLASS : ErrNum = num
        End Sub
        Public Sub Add(name As String, value As Object)
            fields.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        Public Function ToEnvelope(root As String) As String
            Dim sb As New StringBuilder
            Using w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
                w.WriteStartElement("soap", "Envelope", SOAP_NS)
                w.WriteStartElement("soap", "Body", SOAP_NS)
                w.WriteStartElement(root, OC_NS)
                w.WriteElementString("retval", OC_NS, Retval.ToString(CultureInfo.InvariantCulture))
                WriteFields(w)
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            Return "<?xml version=""1.0"" encoding=""utf-8""?>" & sb.ToString()
        End Function

        Private Sub WriteFields(w As XmlWriter)
            For Each f As KeyValuePair(Of String, Object) In fields
                If f.Value Is Nothing Then Continue For
                w.WriteStartElement(f.Key, OC_NS)
                WriteValue(w, f.Value)
                w.WriteEndElement()
            Next
        End Sub

        Private Shared Sub WriteValue(w As XmlWriter, v As Object)
            If TypeOf v Is Reply Then
                DirectCast(v, Reply).WriteFields(w)
            ElseIf TypeOf v Is List(Of Object) Then
                For Each item As Object In DirectCast(v, List(Of Object))
                    w.WriteStartElement("item", OC_NS)
                    WriteValue(w, item)
                    w.WriteEndElement()
                Next
            ElseIf TypeOf v Is Double Then
                w.WriteString(XmlConvert.ToString(DirectCast(v, Double)))
            Else
                w.WriteString(Convert.ToString(v, CultureInfo.InvariantCulture))
            End If
        End Sub
    End Class

End Class
