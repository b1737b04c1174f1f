' Proxy calls that read and write controller variables over SOAP, offered as blocking calls and as
' event-based asynchronous calls. A blocking method passes the operation name and its inputs, in
' parameter order, to the protocol base's Invoke. It then unpacks the returned object array:
' element 0 is the retval and the later elements are the ByRef outputs in parameter order. An
' asynchronous method creates its completion delegate on first use, stores it in a field, and
' starts InvokeAsync with it. The matching On...Completed handler wraps the raw results in a typed
' event-args object and raises the public event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the asynchronous word read. InvokeAsync calls it once the
        ''' response or error has arrived, passing the outcome typed as Object so that it fits the
        ''' SendOrPostCallback signature.
        ''' </summary>
        Private Sub OnReadVarWordOperationCompleted(ByVal arg As Object)
            ' ReadVarWordCompletedEvent is the hidden delegate field that VB creates behind the
            ' ReadVarWordCompleted event. It is Nothing while no handler is attached, so with no
            ' subscribers the reply is dropped without building event args.
            If (Not (Me.ReadVarWordCompletedEvent) Is Nothing) Then
                ' For calls started through InvokeAsync, the protocol base hands this callback an
                ' InvokeCompletedEventArgs, so the narrowing cast matches the real type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the same object array the blocking call receives, with the retval
                ' first. A SOAP fault or transport failure arrives in Error instead of being
                ' thrown, so handlers should check Error and Cancelled before using the values.
                RaiseEvent ReadVarWordCompleted(Me, New ReadVarWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadVarDouble-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadVarDouble(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The inputs are boxed in the order the request element lists them, and the serializer
            ' maps array positions to the wrapped request parts. Reordering this array would send
            ' values under the wrong names. If the server answers with a fault, Invoke throws and
            ' none of the ByRef outputs below are assigned.
            Dim results() As Object = Me.Invoke("ReadVarDouble", New Object() {Code, Process, Index, NumVar})
            ' results(1) is the deserialized Value array. Its element is nillable, so a nil reply
            ' leaves Value as Nothing. Its length is whatever the server sent, because NumVar is
            ' only forwarded and never checked here.
            Value = CType(results(1),Double())
            ' ErrClass and ErrNum follow Value in the response at indexes 2 and 3. For example, a
            ' reply with retval 0, three doubles, ErrClass 1 and ErrNum 7 arrives as {0US, array
            ' of 3, 1UI, 7UI}.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The retval element comes first in the results array, so it is read from index 0 even
            ' though it is assigned last.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadVarDoubleAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort)
            ' This shorter overload passes Nothing as userState, so a handler cannot tell this
            ' call apart from other calls started the same way.
            Me.ReadVarDoubleAsync(Code, Process, Index, NumVar, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadVarDoubleAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, ByVal userState As Object)
            ' The delegate is created on first use and reused by later calls. Every asynchronous
            ' double read on this instance therefore completes through the same handler.
            If (Me.ReadVarDoubleOperationCompleted Is Nothing) Then
                Me.ReadVarDoubleOperationCompleted = AddressOf Me.OnReadVarDoubleOperationCompleted
            End If
            ' InvokeAsync returns at once. The handler runs later through the synchronization
            ' context captured at this call, so on a UI thread the completed event fires on that
            ' thread. userState is handed back unchanged in the event args, which lets callers
            ' match replies to requests.
            Me.InvokeAsync("ReadVarDouble", New Object() {Code, Process, Index, NumVar}, Me.ReadVarDoubleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Works like the word-read handler but builds ReadVarDoubleCompletedEventArgs, whose
        ''' results array carries the doubles at index 1.
        ''' </summary>
        Private Sub OnReadVarDoubleOperationCompleted(ByVal arg As Object)
            ' Checking the backing field first avoids allocating event args when nothing is
            ' listening.
            If (Not (Me.ReadVarDoubleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadVarDoubleCompleted(Me, New ReadVarDoubleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteVarWord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteVarWord(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Value is sent as an input only, so the response holds no array and the output
            ' indexes shift down by one compared with the reads.
            Dim results() As Object = Me.Invoke("WriteVarWord", New Object() {Code, Process, Index, NumVar, Value})
            ' ErrClass therefore sits at index 1 and ErrNum at index 2. A reply of {0US, 0UI, 0UI}
            ' yields a retval, class and number of zero.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteVarWordAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, ByVal Value() As UShort)
            ' NumVar and the length of Value are sent independently. No code here compares them,
            ' so a count of 4 with a two-element array goes out exactly as given.
            Me.WriteVarWordAsync(Code, Process, Index, NumVar, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteVarWordAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, ByVal Value() As UShort, ByVal userState As Object)
            ' The delegate field is shared by every asynchronous word write on this instance.
            If (Me.WriteVarWordOperationCompleted Is Nothing) Then
                Me.WriteVarWordOperationCompleted = AddressOf Me.OnWriteVarWordOperationCompleted
            End If
            ' The argument array matches the blocking call position for position, so the
            ' asynchronous request serializes identically.
            Me.InvokeAsync("WriteVarWord", New Object() {Code, Process, Index, NumVar, Value}, Me.WriteVarWordOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteVarWordOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteVarWordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the results array, which holds only the retval and the
                ' two error values for a write.
                RaiseEvent WriteVarWordCompleted(Me, New WriteVarWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteVarWordBit-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteVarWordBit(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal BitIndex As UShort, ByVal BitValue As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Sends a single bit change. BitIndex and BitValue go out unchanged with no range
            ' check here, so any limits on them come only from the server's reply.
            Dim results() As Object = Me.Invoke("WriteVarWordBit", New Object() {Code, Process, Index, BitIndex, BitValue})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' The retval again comes from index 0, and the error values come from indexes 1 and 2,
            ' because the bit write returns no data array.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteVarWordBitAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal BitIndex As UShort, ByVal BitValue As UShort)
            ' Forwards with a Nothing userState, as the other short overloads do.
            Me.WriteVarWordBitAsync(Code, Process, Index, BitIndex, BitValue, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteVarWordBitAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal BitIndex As UShort, ByVal BitValue As UShort, ByVal userState As Object)
            If (Me.WriteVarWordBitOperationCompleted Is Nothing) Then
                Me.WriteVarWordBitOperationCompleted = AddressOf Me.OnWriteVarWordBitOperationCompleted
            End If
            ' The five inputs are boxed in the same order as in WriteVarWordBit, so both paths
            ' build the same request.
            Me.InvokeAsync("WriteVarWordBit", New Object() {Code, Process, Index, BitIndex, BitValue}, Me.WriteVarWordBitOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteVarWordBitOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteVarWordBitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' WriteVarWordBitCompletedEventArgs wraps the three-element results of the bit
                ' write.
                RaiseEvent WriteVarWordBitCompleted(Me, New WriteVarWordBitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteVarDouble-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteVarDouble(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The doubles are serialized as repeated "item" elements inside the Value element, as
            ' XmlArrayItemAttribute declares. A Nothing array is written as nil because the array
            ' attribute is nullable.
            Dim results() As Object = Me.Invoke("WriteVarDouble", New Object() {Code, Process, Index, NumVar, Value})
            ' Like the other writes, only the retval and two error values come back, at indexes 0
            ' to 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteVarDoubleAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, ByVal Value() As Double)
            ' Passing Nothing as userState means completions of overlapping calls through this
            ' overload carry no distinguishing token.
            Me.WriteVarDoubleAsync(Code, Process, Index, NumVar, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteVarDoubleAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, ByVal Value() As Double, ByVal userState As Object)
            If (Me.WriteVarDoubleOperationCompleted Is Nothing) Then
                Me.WriteVarDoubleOperationCompleted = AddressOf Me.OnWriteVarDoubleOperationCompleted
            End If
            ' The double array is passed as one boxed element of the argument array and is
            ' expanded into items only during serialization.
            Me.InvokeAsync("WriteVarDouble", New Object() {Code, Process, Index, NumVar, Value}, Me.WriteVarDoubleOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteVarDoubleOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteVarDoubleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler only repackages the results; it does not inspect Error, which
                ' reaches subscribers unchanged.
                RaiseEvent WriteVarDoubleCompleted(Me, New WriteVarDoubleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadVarText-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadVarText(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal Size As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef Text As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Size goes out as a request parameter and Text comes back as a string. The proxy
            ' neither pads nor trims the string to Size.
            Dim results() As Object = Me.Invoke("ReadVarText", New Object() {Code, Process, Index, Size})
            ' A nil Text element yields Nothing rather than an empty string, because the element
            ' is declared nullable.
            Text = CType(results(1),String)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Output positions follow the read pattern: the retval at 0, Text at 1, then ErrClass
            ' and ErrNum.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadVarTextAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal Size As UShort)
            ' Forwards to the full overload with Nothing as userState.
            Me.ReadVarTextAsync(Code, Process, Index, Size, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadVarTextAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal Size As UShort, ByVal userState As Object)
            If (Me.ReadVarTextOperationCompleted Is Nothing) Then
                Me.ReadVarTextOperationCompleted = AddressOf Me.OnReadVarTextOperationCompleted
            End If
            ' Size is boxed as a UShort, so values above 65535 cannot be expressed by callers of
            ' this proxy.
            Me.InvokeAsync("ReadVarText", New Object() {Code, Process, Index, Size}, Me.ReadVarTextOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadVarTextOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadVarTextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' ReadVarTextCompletedEventArgs wraps the array in which the text sits at index 1.
                RaiseEvent ReadVarTextCompleted(Me, New ReadVarTextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteVarText-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteVarText(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal Len As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Text As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Len and Text are sent side by side and are not compared here. A caller passing Len 5
            ' with a three-character text sends exactly those values.
            Dim results() As Object = Me.Invoke("WriteVarText", New Object() {Code, Process, Index, Len, Text})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Only the retval and the error pair come back, so the write returns no text.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteVarTextAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal Len As UShort, ByVal Text As String)
            Me.WriteVarTextAsync(Code, Process, Index, Len, Text, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteVarTextAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal Len As UShort, ByVal Text As String, ByVal userState As Object)
            If (Me.WriteVarTextOperationCompleted Is Nothing) Then
                Me.WriteVarTextOperationCompleted = AddressOf Me.OnWriteVarTextOperationCompleted
            End If
            ' Text may be Nothing; its element is nullable, so it is sent as nil rather than
            ' causing a local error.
            Me.InvokeAsync("WriteVarText", New Object() {Code, Process, Index, Len, Text}, Me.WriteVarTextOperationCompleted, userState)
        End Sub
        
        Private Sub OnWriteVarTextOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteVarTextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the synchronization context captured when WriteVarTextAsync
                ' started.
                RaiseEvent WriteVarTextCompleted(Me, New WriteVarTextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarBool-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarBool(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As Integer, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The named reads address a variable by pVarName and up to three indices. Index2 and
            ' Index3 are signed Short while Index1 is UShort, so negative values can be sent only
            ' in the last two.
            Dim results() As Object = Me.Invoke("ReadNamedVarBool", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            ' Despite the operation name, the values arrive as an Integer array, one Integer per
            ' requested element.
            Value = CType(results(1),Integer())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarBoolAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            ' Keeps the same parameter order as the blocking call, with Nothing added as
            ' userState.
            Me.ReadNamedVarBoolAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarBoolAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            If (Me.ReadNamedVarBoolOperationCompleted Is Nothing) Then
                Me.ReadNamedVarBoolOperationCompleted = AddressOf Me.OnReadNamedVarBoolOperationCompleted
            End If
            ' The six inputs go in declaration order, with pVarName second, matching the request
            ' element layout.
            Me.InvokeAsync("ReadNamedVarBool", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarBoolOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadNamedVarBoolOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadNamedVarBoolCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer array reaches subscribers at index 1 of the wrapped results.
                RaiseEvent ReadNamedVarBoolCompleted(Me, New ReadNamedVarBoolCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarByte-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarByte(ByVal Process As UShort, <System.Xml.Serialization.XmlElement(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlElement(DataType:="base64Binary", IsNullable:=true)> ByRef Value() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElement("retval")> UShort
            ' Value is declared as a base64Binary element rather than an item array. The bytes
            ' therefore travel as one encoded text element and come back as a single Byte array.
            Dim results() As Object = Me.Invoke("ReadNamedVarByte", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            ' A nil element leaves Value as Nothing. Otherwise the array length is the number of
            ' decoded bytes.
            Value = CType(results(1),Byte())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarByteAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            Me.ReadNamedVarByteAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarByteAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            If (Me.ReadNamedVarByteOperationCompleted Is Nothing) Then
                Me.ReadNamedVarByteOperationCompleted = AddressOf Me.OnReadNamedVarByteOperationCompleted
            End If
            ' Same argument layout as the other named reads; only the operation name differs.
            Me.InvokeAsync("ReadNamedVarByte", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarByteOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadNamedVarByteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadNamedVarByteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadNamedVarByteCompleted(Me, New ReadNamedVarByteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarShort-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarShort(ByVal Process As UShort, <System.Xml.Serialization.XmlElement(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Returns the values as signed 16-bit Short items, at index 1 of the results.
            Dim results() As Object = Me.Invoke("ReadNamedVarShort", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            Value = CType(results(1),Short())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The retval stays at index 0 in every named read, whatever element type Value has.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarShortAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            Me.ReadNamedVarShortAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarShortAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            If (Me.ReadNamedVarShortOperationCompleted Is Nothing) Then
                Me.ReadNamedVarShortOperationCompleted = AddressOf Me.OnReadNamedVarShortOperationCompleted
            End If
            ' Starts the asynchronous Short read; its delegate field is separate from the other
            ' operations' fields.
            Me.InvokeAsync("ReadNamedVarShort", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarShortOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadNamedVarShortOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadNamedVarShortCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadNamedVarShortCompleted(Me, New ReadNamedVarShortCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarWord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarWord(ByVal Process As UShort, <System.Xml.Serialization.XmlElement(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElement("retval")> UShort
            Dim results() As Object = Me.Invoke("ReadNamedVarWord", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            ' The values are unsigned 16-bit UShort items, the same type the word writes send.
            Value = CType(results(1),UShort())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarWordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            Me.ReadNamedVarWordAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarWordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            If (Me.ReadNamedVarWordOperationCompleted Is Nothing) Then
                Me.ReadNamedVarWordOperationCompleted = AddressOf Me.OnReadNamedVarWordOperationCompleted
            End If
            ' Starts the asynchronous word read by name and returns before the reply arrives.
            Me.InvokeAsync("ReadNamedVarWord", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarWordOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadNamedVarWordOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadNamedVarWordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadNamedVarWordCompleted(Me, New ReadNamedVarWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarLong-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarLong(ByVal Process As UShort, <System.Xml.Serialization.XmlElement(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElement("retval")> UShort
            Dim results() As Object = Me.Invoke("ReadNamedVarLong", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            ' Long is 64-bit signed in VB, so each item deserializes into an Int64.
            Value = CType(results(1),Long())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarLongAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            Me.ReadNamedVarLongAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarLongAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            If (Me.ReadNamedVarLongOperationCompleted Is Nothing) Then
                Me.ReadNamedVarLongOperationCompleted = AddressOf Me.OnReadNamedVarLongOperationCompleted
            End If
            ' The completion of this call arrives through OnReadNamedVarLongOperationCompleted.
            Me.InvokeAsync("ReadNamedVarLong", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarLongOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadNamedVarLongOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadNamedVarLongCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' ReadNamedVarLongCompletedEventArgs wraps the results that carry the Long array
                ' at index 1.
                RaiseEvent ReadNamedVarLongCompleted(Me, New ReadNamedVarLongCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarDword-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarDword(ByVal Process As UShort, <System.Xml.Serialization.XmlElement(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As ULong, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElement("retval")> UShort
            Dim results() As Object = Me.Invoke("ReadNamedVarDword", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            ' ULong is 64-bit unsigned, so items holding negative text fail to deserialize, and
            ' Invoke throws before any output is set.
            Value = CType(results(1),ULong())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The retval is read last but comes from position 0, as in every blocking call here.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarDwordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            ' Only forwards, supplying Nothing as userState to the overload that takes one.
            Me.ReadNamedVarDwordAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
    End Class
    
End Namespace
