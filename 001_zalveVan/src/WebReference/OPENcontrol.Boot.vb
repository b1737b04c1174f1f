' Client-side SOAP proxy methods that send boot-control, hardware-key and word-read requests to a
' remote service and hand back its replies. Each synchronous function passes its inputs, in order,
' to the inherited Invoke and unpacks the returned object array. In that array, index 0 is retval
' and the later indices are the ByRef outputs in declaration order. Each asynchronous pair
' forwards to an overload that creates a per-operation completion delegate once, starts
' InvokeAsync, and on completion raises the matching Completed event with typed event args. The
' delegate fields are the only state the operations keep between calls.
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
        ''' Document/literal wrapped binding: the request goes out as a BootPhaseEnquiry element in
        ''' urn:OPENcontrol. The reply is read from a BootPhaseEnquiry-R element, whose children map
        ''' by name to retval and the ByRef parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="BootPhaseEnquiry-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BootPhaseEnquiry(ByRef Phase As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is a zero-length array, so no inputs are sent. Invoke blocks until
            ' the reply arrives and throws on a SOAP fault or transport error, so in that case the
            ' ByRef outputs below are never assigned.
            Dim results() As Object = Me.Invoke("BootPhaseEnquiry", New Object(-1) {})
            ' results(0) is retval and results(1) to results(3) are Phase, ErrClass and ErrNum in
            ' declaration order. Reordering the ByRef parameters without changing these indices
            ' would swap the values. A slot that is Nothing converts to 0 through CType.
            Phase = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Starts the call with Nothing as user state, so overlapping calls started this way cannot
        ''' be told apart by UserState in the completed event.
        ''' </summary>
        Public Overloads Sub BootPhaseEnquiryAsync()
            Me.BootPhaseEnquiryAsync(Nothing)
        End Sub
        
        Public Overloads Sub BootPhaseEnquiryAsync(ByVal userState As Object)
            ' The completion delegate is created on first use and kept in the field, so later
            ' calls reuse the same callback instead of allocating a new one.
            If (Me.BootPhaseEnquiryOperationCompleted Is Nothing) Then
                Me.BootPhaseEnquiryOperationCompleted = AddressOf Me.OnBootPhaseEnquiryOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply or an error arrives, the stored delegate
            ' is invoked with an InvokeCompletedEventArgs on the synchronization context captured
            ' at this call.
            Me.InvokeAsync("BootPhaseEnquiry", New Object(-1) {}, Me.BootPhaseEnquiryOperationCompleted, userState)
        End Sub
        
        Private Sub OnBootPhaseEnquiryOperationCompleted(ByVal arg As Object)
            ' BootPhaseEnquiryCompletedEvent is the event's backing delegate. When nobody has
            ' subscribed it is Nothing, and the result, including any error, is dropped without
            ' building event args.
            If (Not (Me.BootPhaseEnquiryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has the same layout as the synchronous result array. Errors and
                ' cancellation are passed through rather than thrown here, so a failed call
                ' surfaces only through Error in the event args.
                RaiseEvent BootPhaseEnquiryCompleted(Me, New BootPhaseEnquiryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="BootReboot-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BootReboot(ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Same layout as BootPhaseEnquiry without the phase: results(0) is retval, results(1)
            ' is ErrClass and results(2) is ErrNum.
            Dim results() As Object = Me.Invoke("BootReboot", New Object(-1) {})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub BootRebootAsync()
            Me.BootRebootAsync(Nothing)
        End Sub
        
        Public Overloads Sub BootRebootAsync(ByVal userState As Object)
            If (Me.BootRebootOperationCompleted Is Nothing) Then
                Me.BootRebootOperationCompleted = AddressOf Me.OnBootRebootOperationCompleted
            End If
            ' Each operation keeps its own delegate field, so this completion is routed to
            ' OnBootRebootOperationCompleted and never to another operation's event.
            Me.InvokeAsync("BootReboot", New Object(-1) {}, Me.BootRebootOperationCompleted, userState)
        End Sub
        
        Private Sub OnBootRebootOperationCompleted(ByVal arg As Object)
            If (Not (Me.BootRebootCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BootRebootCompleted(Me, New BootRebootCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="BootShutDown-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BootShutDown(ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Uses the same three-slot result layout as BootReboot, and no inputs are sent.
            Dim results() As Object = Me.Invoke("BootShutDown", New Object(-1) {})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub BootShutDownAsync()
            Me.BootShutDownAsync(Nothing)
        End Sub
        
        Public Overloads Sub BootShutDownAsync(ByVal userState As Object)
            If (Me.BootShutDownOperationCompleted Is Nothing) Then
                Me.BootShutDownOperationCompleted = AddressOf Me.OnBootShutDownOperationCompleted
            End If
            Me.InvokeAsync("BootShutDown", New Object(-1) {}, Me.BootShutDownOperationCompleted, userState)
        End Sub
        
        Private Sub OnBootShutDownOperationCompleted(ByVal arg As Object)
            If (Not (Me.BootShutDownCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BootShutDownCompleted(Me, New BootShutDownCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="BootMode-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BootMode(ByVal Mode As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Mode is the only request child. It is boxed into a one-element parameter array whose
            ' order must follow the method's input parameters.
            Dim results() As Object = Me.Invoke("BootMode", New Object() {Mode})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub BootModeAsync(ByVal Mode As UShort)
            Me.BootModeAsync(Mode, Nothing)
        End Sub
        
        Public Overloads Sub BootModeAsync(ByVal Mode As UShort, ByVal userState As Object)
            If (Me.BootModeOperationCompleted Is Nothing) Then
                Me.BootModeOperationCompleted = AddressOf Me.OnBootModeOperationCompleted
            End If
            ' Sends Mode exactly as the synchronous call does, so both paths build identical
            ' requests.
            Me.InvokeAsync("BootMode", New Object() {Mode}, Me.BootModeOperationCompleted, userState)
        End Sub
        
        Private Sub OnBootModeOperationCompleted(ByVal arg As Object)
            If (Not (Me.BootModeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BootModeCompleted(Me, New BootModeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' HwKey and SecurLevel travel as base64Binary text and are decoded to Byte arrays.
        ''' IsNullable lets the service send an explicit nil for them and for Release.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetHWKey-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHWKey(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef HwKey() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef SecurLevel() As Byte, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef Release As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Six result slots come back: retval, HwKey, SecurLevel, Release, ErrClass and ErrNum.
            ' For a nil HwKey, results(1) is Nothing and CType passes it through, so callers must
            ' test HwKey for Nothing before reading its length.
            Dim results() As Object = Me.Invoke("GetHWKey", New Object(-1) {})
            HwKey = CType(results(1),Byte())
            SecurLevel = CType(results(2),Byte())
            Release = CType(results(3),String)
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetHWKeyAsync()
            Me.GetHWKeyAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetHWKeyAsync(ByVal userState As Object)
            If (Me.GetHWKeyOperationCompleted Is Nothing) Then
                Me.GetHWKeyOperationCompleted = AddressOf Me.OnGetHWKeyOperationCompleted
            End If
            Me.InvokeAsync("GetHWKey", New Object(-1) {}, Me.GetHWKeyOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetHWKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetHWKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results keeps the six-slot layout of the synchronous call for the typed event
                ' args to read.
                RaiseEvent GetHWKeyCompleted(Me, New GetHWKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Value is an XML array whose elements are named item. The service may send it as nil, in
        ''' which case Value comes back as Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadVarWord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadVarWord(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Inputs are sent in the order Code, Process, Index, NumVar. Array position, not
            ' variable name, decides which request element receives each value, so it must match
            ' the parameter list.
            Dim results() As Object = Me.Invoke("ReadVarWord", New Object() {Code, Process, Index, NumVar})
            ' results(1) is the UShort array decoded from the reply's item elements, so its length
            ' comes from the reply, not from NumVar.
            Value = CType(results(1),UShort())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub ReadVarWordAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort)
            ' Forwards all four inputs with Nothing as user state.
            Me.ReadVarWordAsync(Code, Process, Index, NumVar, Nothing)
        End Sub
        
        Public Overloads Sub ReadVarWordAsync(ByVal Code As UShort, ByVal Process As UShort, ByVal Index As UShort, ByVal NumVar As UShort, ByVal userState As Object)
            If (Me.ReadVarWordOperationCompleted Is Nothing) Then
                Me.ReadVarWordOperationCompleted = AddressOf Me.OnReadVarWordOperationCompleted
            End If
            ' Builds the same four-input request as the synchronous call and routes completion
            ' through OnReadVarWordOperationCompleted.
            Me.InvokeAsync("ReadVarWord", New Object() {Code, Process, Index, NumVar}, Me.ReadVarWordOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
