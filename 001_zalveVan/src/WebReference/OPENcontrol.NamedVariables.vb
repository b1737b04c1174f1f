' Partial SOAP client proxy over SoapHttpClientProtocol that reads and writes named, indexed
' variables and reads a warning message on a remote service, all in the urn:OPENcontrol namespace.
' Each operation is a synchronous function, an asynchronous pair and a private completion handler.
' The synchronous function packs its inputs into an object array for Invoke and unpacks the reply
' by position: the retval status first, then the outputs. The async overloads start InvokeAsync
' with a callback delegate kept in a per-operation field. That callback turns the framework's
' InvokeCompletedEventArgs into an operation-specific event and raises it only if a handler is
' attached.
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
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarDwordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            ' The callback delegate is created only on the first async call and stored in this
            ' field, so later calls pass the same delegate instance to InvokeAsync instead of
            ' allocating a new one.
            If (Me.ReadNamedVarDwordOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so completion always goes back to the proxy
                ' that started the call, whatever userState the caller supplied.
                Me.ReadNamedVarDwordOperationCompleted = AddressOf Me.OnReadNamedVarDwordOperationCompleted
            End If
            ' The request array must follow the declared parameter order of ReadNamedVarDword,
            ' because Invoke maps values to SOAP elements by position. userState is handed back
            ' unchanged in the completion event, so callers can tell concurrent requests apart.
            Me.InvokeAsync("ReadNamedVarDword", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarDwordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this once the reply, fault or cancellation is known. It runs on the
        ''' synchronization context captured when the call started, so UI handlers can touch
        ''' controls directly.
        ''' </summary>
        Private Sub OnReadNamedVarDwordOperationCompleted(ByVal arg As Object)
            ' ReadNamedVarDwordCompletedEvent is the hidden backing field Visual Basic creates for
            ' the event. It is Nothing while no handler is attached, and then the result is
            ' dropped without building event args.
            If (Not (Me.ReadNamedVarDwordCompletedEvent) Is Nothing) Then
                ' The framework always passes an InvokeCompletedEventArgs as the Object argument
                ' of a SendOrPostCallback from InvokeAsync, so this cast does not fail on that
                ' path.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged into the typed
                ' args. A SOAP fault or transport failure arrives through Error here rather than
                ' as a thrown exception.
                RaiseEvent ReadNamedVarDwordCompleted(Me, New ReadNamedVarDwordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarDouble-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarDouble(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Invoke sends the request and blocks until the reply arrives. It throws on a SOAP
            ' fault or transport error, so the ByRef outputs below are assigned only when a reply
            ' was parsed.
            Dim results() As Object = Me.Invoke("ReadNamedVarDouble", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3})
            ' Slot 0 holds the retval element and slots 1 to 3 hold the outputs in declared order.
            ' Value is declared as a nullable array of non-null "item" elements, so a nil array in
            ' the reply gives Nothing here rather than an empty array.
            Value = CType(results(1),Double())
            ' ErrClass and ErrNum come back separately from the UShort status. Callers need all
            ' three to judge the outcome, since the method itself does not check any of them.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The retval element becomes the function result. Reordering the slot reads or the
            ' ByRef parameters would assign values to the wrong outputs without any compile error.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarDoubleAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short)
            ' Convenience overload: passing Nothing as userState means the completion event's
            ' UserState is Nothing, so callers cannot use it to match overlapping requests.
            Me.ReadNamedVarDoubleAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarDoubleAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal userState As Object)
            ' Same lazy caching as the other operations, with a field of its own per operation so
            ' completions never cross to another operation's event.
            If (Me.ReadNamedVarDoubleOperationCompleted Is Nothing) Then
                Me.ReadNamedVarDoubleOperationCompleted = AddressOf Me.OnReadNamedVarDoubleOperationCompleted
            End If
            ' Only the six input values are sent. The Double array, ErrClass and ErrNum exist only
            ' in the reply, and the completion args read them from Results.
            Me.InvokeAsync("ReadNamedVarDouble", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3}, Me.ReadNamedVarDoubleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Dispatches the finished ReadNamedVarDouble call to subscribers on the context captured
        ''' at InvokeAsync time.
        ''' </summary>
        Private Sub OnReadNamedVarDoubleOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the reply or error is discarded silently.
            If (Not (Me.ReadNamedVarDoubleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed whole, so the typed args receive the same layout as the
                ' synchronous path: slot 0 is retval, then Value, ErrClass and ErrNum.
                RaiseEvent ReadNamedVarDoubleCompleted(Me, New ReadNamedVarDoubleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadNamedVarString-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadNamedVarString(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Length As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef Value As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Unlike the numeric reads, the string read sends no NumVar and sends Length after the
            ' three indices. The array order here must match that signature exactly.
            Dim results() As Object = Me.Invoke("ReadNamedVarString", New Object() {Process, pVarName, Index1, Index2, Index3, Length})
            ' The string comes back as a single nullable element, not an item array, so a nil
            ' reply yields Nothing rather than an empty string.
            Value = CType(results(1),String)
            ' The error outputs follow the value in slots 2 and 3, as in the other reads.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Status code from the retval element; it is returned exactly as received and not
            ' interpreted.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarStringAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Length As UShort)
            ' Forwards to the full overload with a Nothing userState, so the completion event
            ' carries no caller token.
            Me.ReadNamedVarStringAsync(Process, pVarName, Index1, Index2, Index3, Length, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadNamedVarStringAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Length As UShort, ByVal userState As Object)
            ' The delegate is built on first use only. Every later ReadNamedVarString call reuses
            ' the same one.
            If (Me.ReadNamedVarStringOperationCompleted Is Nothing) Then
                Me.ReadNamedVarStringOperationCompleted = AddressOf Me.OnReadNamedVarStringOperationCompleted
            End If
            ' Length is sent as an input alongside the indices. Value, ErrClass and ErrNum come
            ' back only through the completion event's Results.
            Me.InvokeAsync("ReadNamedVarString", New Object() {Process, pVarName, Index1, Index2, Index3, Length}, Me.ReadNamedVarStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async string read ends, whether it succeeded, faulted or was cancelled.
        ''' </summary>
        Private Sub OnReadNamedVarStringOperationCompleted(ByVal arg As Object)
            ' The backing field of the event is checked so that no args object is built when
            ' nobody listens.
            If (Not (Me.ReadNamedVarStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any error or cancellation is carried in the args instead of being thrown, so
                ' subscribers must check those before reading results.
                RaiseEvent ReadNamedVarStringCompleted(Me, New ReadNamedVarStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarBool-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarBool(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As Integer, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Value is an input here and is sent last, after the indices, as a nullable array of
            ' non-null "item" elements. A Nothing array is written as a nil element, not an empty
            ' one.
            Dim results() As Object = Me.Invoke("WriteNamedVarBool", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' A write has no value output, so ErrClass moves to slot 1 and ErrNum to slot 2, one
            ' place earlier than in the reads.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' The retval status is returned as received. The Value array passed in is not changed
            ' by this call.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarBoolAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Integer)
            ' Shorthand overload with no userState; the completion event will report UserState as
            ' Nothing.
            Me.WriteNamedVarBoolAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarBoolAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Integer, ByVal userState As Object)
            ' The callback is cached per operation, so the Bool write completions are raised only
            ' through WriteNamedVarBoolCompleted.
            If (Me.WriteNamedVarBoolOperationCompleted Is Nothing) Then
                Me.WriteNamedVarBoolOperationCompleted = AddressOf Me.OnWriteNamedVarBoolOperationCompleted
            End If
            ' The Integer array is packed seventh, matching the position of Value in
            ' WriteNamedVarBool, and userState travels alongside without being sent to the server.
            Me.InvokeAsync("WriteNamedVarBool", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarBoolOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the async Bool write, posted back on the caller's captured
        ''' synchronization context.
        ''' </summary>
        Private Sub OnWriteNamedVarBoolOperationCompleted(ByVal arg As Object)
            ' No handler means the status, error or cancellation flag of this write is never seen
            ' by anyone.
            If (Not (Me.WriteNamedVarBoolCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results here has three slots, retval, ErrClass and ErrNum, because writes return
                ' no value.
                RaiseEvent WriteNamedVarBoolCompleted(Me, New WriteNamedVarBoolCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarByte-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarByte(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal Value() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Value is declared as base64Binary, so the byte array goes out as one encoded element
            ' rather than a list of "item" elements like the other writes.
            Dim results() As Object = Me.Invoke("WriteNamedVarByte", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' Slot 1 is ErrClass, since a write has no value output ahead of it.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Status from retval; only the server assigns its meaning.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarByteAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Byte)
            ' Passes Nothing as userState and otherwise starts exactly the same request as the
            ' full overload.
            Me.WriteNamedVarByteAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarByteAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Byte, ByVal userState As Object)
            ' Lazily creates the Byte write callback once and keeps it for every later async Byte
            ' write on this proxy.
            If (Me.WriteNamedVarByteOperationCompleted Is Nothing) Then
                Me.WriteNamedVarByteOperationCompleted = AddressOf Me.OnWriteNamedVarByteOperationCompleted
            End If
            ' The byte array is serialized as base64 when the request is built, in the same slot
            ' order as the synchronous method.
            Me.InvokeAsync("WriteNamedVarByte", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarByteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised when the async Byte write completes, faults or is cancelled.
        ''' </summary>
        Private Sub OnWriteNamedVarByteOperationCompleted(ByVal arg As Object)
            ' Skips building event args entirely when no subscriber is attached to
            ' WriteNamedVarByteCompleted.
            If (Not (Me.WriteNamedVarByteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState go through unchanged, and Results keeps the
                ' three-slot write layout.
                RaiseEvent WriteNamedVarByteCompleted(Me, New WriteNamedVarByteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarShort-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarShort(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The Short array travels as a nullable list of "item" elements, in the same seventh
            ' position as in the other numeric writes.
            Dim results() As Object = Me.Invoke("WriteNamedVarShort", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' Output slots follow the write layout: ErrClass at 1 and ErrNum at 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Returns the retval status unconverted and uninterpreted.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarShortAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Short)
            ' Overload without a caller token; it forwards with userState set to Nothing.
            Me.WriteNamedVarShortAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarShortAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Short, ByVal userState As Object)
            ' Caches the Short write callback on first use, so repeated writes do not allocate new
            ' delegates.
            If (Me.WriteNamedVarShortOperationCompleted Is Nothing) Then
                Me.WriteNamedVarShortOperationCompleted = AddressOf Me.OnWriteNamedVarShortOperationCompleted
            End If
            ' Seven inputs in declared order, followed by the cached callback and the caller's
            ' userState.
            Me.InvokeAsync("WriteNamedVarShort", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarShortOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion dispatch for the async Short write.
        ''' </summary>
        Private Sub OnWriteNamedVarShortOperationCompleted(ByVal arg As Object)
            ' Nothing is raised and the outcome is dropped while no handler is attached.
            If (Not (Me.WriteNamedVarShortCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw invoke results, so the typed args expose the same retval, ErrClass
                ' and ErrNum as the synchronous call.
                RaiseEvent WriteNamedVarShortCompleted(Me, New WriteNamedVarShortCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarWord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarWord(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The UShort array is sent as "item" elements. Its unsigned range of 0 to 65535 is
            ' enforced by the .NET type before anything is serialized.
            Dim results() As Object = Me.Invoke("WriteNamedVarWord", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' ErrClass comes from slot 1 because the write returns no value ahead of it.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Returns the retval status from slot 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarWordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As UShort)
            ' Convenience overload that leaves UserState as Nothing in the completion event.
            Me.WriteNamedVarWordAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarWordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As UShort, ByVal userState As Object)
            ' The Word write callback field is filled on first use and reused from then on.
            If (Me.WriteNamedVarWordOperationCompleted Is Nothing) Then
                Me.WriteNamedVarWordOperationCompleted = AddressOf Me.OnWriteNamedVarWordOperationCompleted
            End If
            ' Same seven-value request as WriteNamedVarWord, sent without blocking the caller.
            Me.InvokeAsync("WriteNamedVarWord", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarWordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Reports the async Word write result through WriteNamedVarWordCompleted.
        ''' </summary>
        Private Sub OnWriteNamedVarWordOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field so the result is dropped when nobody listens.
            If (Not (Me.WriteNamedVarWordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any fault is delivered in the Error property of the args instead of being
                ' thrown.
                RaiseEvent WriteNamedVarWordCompleted(Me, New WriteNamedVarWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarLong-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarLong(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The Value array holds 64-bit Long elements, each serialized as one "item" element in
            ' the seventh request slot.
            Dim results() As Object = Me.Invoke("WriteNamedVarLong", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' Write layout applies: ErrClass in slot 1, ErrNum in slot 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Status from retval, returned as received.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarLongAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Long)
            ' Forwards to the userState overload with Nothing.
            Me.WriteNamedVarLongAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarLongAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Long, ByVal userState As Object)
            ' One cached callback per operation; this one serves every async Long write on this
            ' proxy.
            If (Me.WriteNamedVarLongOperationCompleted Is Nothing) Then
                Me.WriteNamedVarLongOperationCompleted = AddressOf Me.OnWriteNamedVarLongOperationCompleted
            End If
            ' The Long array is sent in the same position as in the synchronous call, so both
            ' paths produce the same request.
            Me.InvokeAsync("WriteNamedVarLong", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarLongOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion dispatch for the async Long write.
        ''' </summary>
        Private Sub OnWriteNamedVarLongOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event args are built and the outcome is lost.
            If (Not (Me.WriteNamedVarLongCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results keeps retval, ErrClass and ErrNum in that order for the typed args.
                RaiseEvent WriteNamedVarLongCompleted(Me, New WriteNamedVarLongCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarDword-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarDword(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As ULong, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Value is an array of unsigned 64-bit ULong, sent as "item" elements in slot seven
            ' like the other numeric writes.
            Dim results() As Object = Me.Invoke("WriteNamedVarDword", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' ErrClass is read from slot 1 of the write reply.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Returns the retval status without checking it.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarDwordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As ULong)
            ' Shorthand overload that starts the Dword write with no caller token.
            Me.WriteNamedVarDwordAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarDwordAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As ULong, ByVal userState As Object)
            ' The Dword write callback is created only the first time and then reused.
            If (Me.WriteNamedVarDwordOperationCompleted Is Nothing) Then
                Me.WriteNamedVarDwordOperationCompleted = AddressOf Me.OnWriteNamedVarDwordOperationCompleted
            End If
            ' Request order matches WriteNamedVarDword. The completion arrives later through the
            ' cached callback.
            Me.InvokeAsync("WriteNamedVarDword", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarDwordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises WriteNamedVarDwordCompleted once the async write ends.
        ''' </summary>
        Private Sub OnWriteNamedVarDwordOperationCompleted(ByVal arg As Object)
            ' The backing field is Nothing when no handler is attached, and then nothing is
            ' raised.
            If (Not (Me.WriteNamedVarDwordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and cancellation state pass through unchanged for subscribers to check
                ' first.
                RaiseEvent WriteNamedVarDwordCompleted(Me, New WriteNamedVarDwordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarDouble-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarDouble(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
                    System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Value() As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Value is a nullable Double array of non-null "item" elements, sent as the seventh
            ' request slot.
            Dim results() As Object = Me.Invoke("WriteNamedVarDouble", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value})
            ' Slot 1 holds ErrClass, since the write returns no value output.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Returns the status from slot 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarDoubleAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Double)
            ' Forwards with userState Nothing, so the completion event carries no token.
            Me.WriteNamedVarDoubleAsync(Process, pVarName, NumVar, Index1, Index2, Index3, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarDoubleAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal NumVar As UShort, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Value() As Double, ByVal userState As Object)
            ' Caches the Double write callback on first use for all later async Double writes.
            If (Me.WriteNamedVarDoubleOperationCompleted Is Nothing) Then
                Me.WriteNamedVarDoubleOperationCompleted = AddressOf Me.OnWriteNamedVarDoubleOperationCompleted
            End If
            ' Seven inputs in declared order are sent without blocking; the outputs arrive in the
            ' completion args.
            Me.InvokeAsync("WriteNamedVarDouble", New Object() {Process, pVarName, NumVar, Index1, Index2, Index3, Value}, Me.WriteNamedVarDoubleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion dispatch for the async Double write.
        ''' </summary>
        Private Sub OnWriteNamedVarDoubleOperationCompleted(ByVal arg As Object)
            ' Drops the outcome while no subscriber is attached to WriteNamedVarDoubleCompleted.
            If (Not (Me.WriteNamedVarDoubleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries retval, ErrClass and ErrNum in the write layout.
                RaiseEvent WriteNamedVarDoubleCompleted(Me, New WriteNamedVarDoubleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteNamedVarString-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteNamedVarString(ByVal Process As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pVarName As String, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Length As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Value As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The string write sends no NumVar, and Length sits between the indices and Value. A
            ' Nothing Value goes out as a nil element because it is declared nullable.
            Dim results() As Object = Me.Invoke("WriteNamedVarString", New Object() {Process, pVarName, Index1, Index2, Index3, Length, Value})
            ' As in the other writes, ErrClass is read from slot 1.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Status from retval is returned as is.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarStringAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Length As UShort, ByVal Value As String)
            ' Convenience overload that passes Nothing as userState.
            Me.WriteNamedVarStringAsync(Process, pVarName, Index1, Index2, Index3, Length, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteNamedVarStringAsync(ByVal Process As UShort, ByVal pVarName As String, ByVal Index1 As UShort, ByVal Index2 As Short, ByVal Index3 As Short, ByVal Length As UShort, ByVal Value As String, ByVal userState As Object)
            ' The String write callback is created lazily and reused afterwards.
            If (Me.WriteNamedVarStringOperationCompleted Is Nothing) Then
                Me.WriteNamedVarStringOperationCompleted = AddressOf Me.OnWriteNamedVarStringOperationCompleted
            End If
            ' Seven inputs, with Length before Value, in the same order as WriteNamedVarString.
            Me.InvokeAsync("WriteNamedVarString", New Object() {Process, pVarName, Index1, Index2, Index3, Length, Value}, Me.WriteNamedVarStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises WriteNamedVarStringCompleted when the async string write ends.
        ''' </summary>
        Private Sub OnWriteNamedVarStringOperationCompleted(ByVal arg As Object)
            ' No handler attached means the event is not raised and the outcome is discarded.
            If (Not (Me.WriteNamedVarStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass straight through from the framework args.
                RaiseEvent WriteNamedVarStringCompleted(Me, New WriteNamedVarStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadWarningMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadWarningMsg(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef WarningMsg As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is an empty array, so the request carries no parameters at all.
            ' Only the output elements come back.
            Dim results() As Object = Me.Invoke("ReadWarningMsg", New Object(-1) {})
            ' The message is a nullable element, so an absent or nil message gives Nothing here.
            WarningMsg = CType(results(1),String)
            ' ErrClass and ErrNum follow the message in slots 2 and 3, the same layout as the
            ' reads.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Status from retval, returned as received.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadWarningMsgAsync()
            ' Starts the warning-message read with no caller token.
            Me.ReadWarningMsgAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadWarningMsgAsync(ByVal userState As Object)
            ' Lazily binds OnReadWarningMsgOperationCompleted once and keeps it for later async
            ' reads of the message.
            If (Me.ReadWarningMsgOperationCompleted Is Nothing) Then
                Me.ReadWarningMsgOperationCompleted = AddressOf Me.OnReadWarningMsgOperationCompleted
            End If
            ' Sends an empty parameter array, as the synchronous call does, and passes the cached
            ' callback and userState to InvokeAsync.
            Me.InvokeAsync("ReadWarningMsg", New Object(-1) {}, Me.ReadWarningMsgOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
