' Part of a SOAP client proxy for the urn:OPENcontrol service. It covers process selection,
' process variables, MDI strings, part program selection and axis position queries. Each operation
' has a blocking function that calls the inherited Invoke and unpacks the returned object array
' into a return code plus ByRef outputs. Each also has a pair of Async overloads that send the
' same request through InvokeAsync. The async path uses one lazily created callback delegate per
' operation, which wraps the completion data in a typed event-args object and raises the matching
' Completed event. Results arrive by position, with the return value at index 0 and the ByRef
' outputs after it in declaration order, so every unpacking index must match the parameter list
' exactly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub SetProcVarDoubleAsync(ByVal ProcNum As UShort, ByVal VarType As PROCDOUBLEVARTYPE, ByVal Value As Double, ByVal userState As Object)
            ' The delegate is built only on the first async SetProcVarDouble call and then kept in
            ' the field. Every later request for this operation completes through the same handler
            ' without another AddressOf allocation.
            If (Me.SetProcVarDoubleOperationCompleted Is Nothing) Then
                Me.SetProcVarDoubleOperationCompleted = AddressOf Me.OnSetProcVarDoubleOperationCompleted
            End If
            ' InvokeAsync returns at once and the response is handled later on the callback. The
            ' three inputs are serialized in this array order. userState is handed back unchanged
            ' in the completion so callers can tell concurrent requests apart, and a non-Nothing
            ' value is also the key CancelAsync uses to cancel this request.
            Me.InvokeAsync("SetProcVarDouble", New Object() {ProcNum, VarType, Value}, Me.SetProcVarDoubleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this when the request ends, whether it succeeded, faulted or was
        ''' cancelled. arg carries the outcome as InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnSetProcVarDoubleOperationCompleted(ByVal arg As Object)
            ' Checking the compiler-generated backing delegate skips building event args when
            ' nobody has subscribed. In that case the outcome, including any error, goes nowhere.
            If (Not (Me.SetProcVarDoubleCompletedEvent) Is Nothing) Then
                ' The cast is a direct CType, so an argument of any other type would raise
                ' InvalidCastException here instead of reaching subscribers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed on unchanged together with Error, Cancelled and
                ' UserState. Reading the positional outputs is left to the event-args class.
                RaiseEvent SetProcVarDoubleCompleted(Me, New SetProcVarDoubleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetMdiString-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetMdiString(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal MdiString As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Invoke blocks until the response arrives and throws on a SOAP fault or transport
            ' failure. Because of the IsNullable attribute, a Nothing MdiString is sent as an
            ' explicit nil element rather than being omitted. The array comes back as retval at 0,
            ' ErrClass at 1 and ErrNum at 2.
            Dim results() As Object = Me.Invoke("SetMdiString", New Object() {ProcNum, MdiString})
            ' Service-level errors come back in these two fields rather than as exceptions, so a
            ' normal return does not mean the command was accepted; callers must inspect them.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' CType on an Object that is Nothing yields 0 for a numeric target, so an absent
            ' return value reads as 0 instead of failing.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetMdiStringAsync(ByVal ProcNum As UShort, ByVal MdiString As String)
            ' This overload passes Nothing as userState, so the request cannot be cancelled
            ' individually or told apart in the completion event.
            Me.SetMdiStringAsync(ProcNum, MdiString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetMdiStringAsync(ByVal ProcNum As UShort, ByVal MdiString As String, ByVal userState As Object)
            ' Each operation has its own callback field, so SetMdiString completions never go
            ' through another operation's handler even when several requests are in flight.
            If (Me.SetMdiStringOperationCompleted Is Nothing) Then
                Me.SetMdiStringOperationCompleted = AddressOf Me.OnSetMdiStringOperationCompleted
            End If
            ' The argument order here must stay identical to the synchronous SetMdiString call,
            ' because the service reads the wrapped request elements by the same layout.
            Me.InvokeAsync("SetMdiString", New Object() {ProcNum, MdiString}, Me.SetMdiStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetMdiStringOperationCompleted(ByVal arg As Object)
            ' The completion runs on the context the base class captured for the asynchronous
            ' operation, so handlers attached from a UI thread are normally raised back on that
            ' thread.
            If (Not (Me.SetMdiStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetMdiStringCompleted(Me, New SetMdiStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetProcessMode-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetProcessMode(ByVal ProcNum As UShort, ByVal Mode As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' No range check happens on the client: any UShort Mode is serialized as given, and
            ' rejection by the service can only show up through the error fields or an exception
            ' from Invoke. Slots are retval 0, ErrClass 1, ErrNum 2.
            Dim results() As Object = Me.Invoke("SetProcessMode", New Object() {ProcNum, Mode})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetProcessModeAsync(ByVal ProcNum As UShort, ByVal Mode As UShort)
            ' Forwards with Nothing as userState, like the other short overloads.
            Me.SetProcessModeAsync(ProcNum, Mode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetProcessModeAsync(ByVal ProcNum As UShort, ByVal Mode As UShort, ByVal userState As Object)
            If (Me.SetProcessModeOperationCompleted Is Nothing) Then
                Me.SetProcessModeOperationCompleted = AddressOf Me.OnSetProcessModeOperationCompleted
            End If
            ' ProcNum and Mode are sent in the same order the synchronous SetProcessMode uses.
            Me.InvokeAsync("SetProcessMode", New Object() {ProcNum, Mode}, Me.SetProcessModeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetProcessModeOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetProcessModeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SetProcessModeCompletedEventArgs receives the untouched Results array, so its
                ' reading of slot 0 as the return code must match the layout used in
                ' SetProcessMode.
                RaiseEvent SetProcessModeCompleted(Me, New SetProcessModeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SelectProcess-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectProcess(ByVal ProcNum As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The request carries only ProcNum. The three-slot response layout is the same as in
            ' the setter calls above.
            Dim results() As Object = Me.Invoke("SelectProcess", New Object() {ProcNum})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectProcessAsync(ByVal ProcNum As UShort)
            ' A Nothing userState means completions from overlapping SelectProcess calls cannot be
            ' distinguished in the event.
            Me.SelectProcessAsync(ProcNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectProcessAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.SelectProcessOperationCompleted Is Nothing) Then
                Me.SelectProcessOperationCompleted = AddressOf Me.OnSelectProcessOperationCompleted
            End If
            ' The single-element array means the request body holds just the ProcNum element
            ' inside the wrapper.
            Me.InvokeAsync("SelectProcess", New Object() {ProcNum}, Me.SelectProcessOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectProcessOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectProcessCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectProcessCompleted(Me, New SelectProcessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetSelectedProcess-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSelectedProcess(ByRef ProcNum As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is an empty array, so the request carries no parameters and
            ' ProcNum is filled only from the response. The layout is retval 0, ProcNum 1,
            ' ErrClass 2, ErrNum 3, which puts the error fields one slot later than in the setter
            ' calls.
            Dim results() As Object = Me.Invoke("GetSelectedProcess", New Object(-1) {})
            ' Any value the caller passed in ProcNum is overwritten and never sent, so the ByRef
            ' parameter works as an output only.
            ProcNum = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSelectedProcessAsync()
            Me.GetSelectedProcessAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSelectedProcessAsync(ByVal userState As Object)
            If (Me.GetSelectedProcessOperationCompleted Is Nothing) Then
                Me.GetSelectedProcessOperationCompleted = AddressOf Me.OnGetSelectedProcessOperationCompleted
            End If
            ' The async form also sends no inputs, so the selected process number is available
            ' only through the completion event args.
            Me.InvokeAsync("GetSelectedProcess", New Object(-1) {}, Me.GetSelectedProcessOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSelectedProcessOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSelectedProcessCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSelectedProcessCompleted(Me, New GetSelectedProcessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SelectProcAxis-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectProcAxis(ByVal ProcNum As UShort, ByVal AxisName As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' AxisName is typed Byte and is serialized as a single numeric value, not as a
            ' character or string.
            Dim results() As Object = Me.Invoke("SelectProcAxis", New Object() {ProcNum, AxisName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectProcAxisAsync(ByVal ProcNum As UShort, ByVal AxisName As Byte)
            ' Forwards to the full overload with no userState.
            Me.SelectProcAxisAsync(ProcNum, AxisName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectProcAxisAsync(ByVal ProcNum As UShort, ByVal AxisName As Byte, ByVal userState As Object)
            If (Me.SelectProcAxisOperationCompleted Is Nothing) Then
                Me.SelectProcAxisOperationCompleted = AddressOf Me.OnSelectProcAxisOperationCompleted
            End If
            ' Inputs travel in the same order as in SelectProcAxis, first ProcNum and then
            ' AxisName.
            Me.InvokeAsync("SelectProcAxis", New Object() {ProcNum, AxisName}, Me.SelectProcAxisOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectProcAxisOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectProcAxisCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectProcAxisCompleted(Me, New SelectProcAxisCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SelectPartProgram-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectPartProgram(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PPName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' A Nothing PPName is sent as a nil element because of IsNullable. The response
            ' follows the usual three-slot layout of retval, ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("SelectPartProgram", New Object() {ProcNum, PPName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectPartProgramAsync(ByVal ProcNum As UShort, ByVal PPName As String)
            ' Without userState, a SelectPartProgram request cannot be cancelled on its own.
            Me.SelectPartProgramAsync(ProcNum, PPName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectPartProgramAsync(ByVal ProcNum As UShort, ByVal PPName As String, ByVal userState As Object)
            If (Me.SelectPartProgramOperationCompleted Is Nothing) Then
                Me.SelectPartProgramOperationCompleted = AddressOf Me.OnSelectPartProgramOperationCompleted
            End If
            ' The async request carries the same two elements as the blocking call, and the
            ' outcome is reported only through SelectPartProgramCompleted.
            Me.InvokeAsync("SelectPartProgram", New Object() {ProcNum, PPName}, Me.SelectPartProgramOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectPartProgramOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectPartProgramCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectPartProgramCompleted(Me, New SelectPartProgramCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SelectPartProgramFromDrive-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectPartProgramFromDrive(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PPName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The parameters and unpacking match SelectPartProgram exactly; only the operation
            ' name sent to the service differs, so any difference in effect comes from the
            ' service.
            Dim results() As Object = Me.Invoke("SelectPartProgramFromDrive", New Object() {ProcNum, PPName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SelectPartProgramFromDriveAsync(ByVal ProcNum As UShort, ByVal PPName As String)
            ' Forwards with Nothing as userState.
            Me.SelectPartProgramFromDriveAsync(ProcNum, PPName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SelectPartProgramFromDriveAsync(ByVal ProcNum As UShort, ByVal PPName As String, ByVal userState As Object)
            If (Me.SelectPartProgramFromDriveOperationCompleted Is Nothing) Then
                Me.SelectPartProgramFromDriveOperationCompleted = AddressOf Me.OnSelectPartProgramFromDriveOperationCompleted
            End If
            ' Uses its own callback field, separate from the one used by SelectPartProgram.
            Me.InvokeAsync("SelectPartProgramFromDrive", New Object() {ProcNum, PPName}, Me.SelectPartProgramFromDriveOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectPartProgramFromDriveOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectPartProgramFromDriveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectPartProgramFromDriveCompleted(Me, New SelectPartProgramFromDriveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetActivePartProgram-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetActivePartProgram(ByVal ProcNum As UShort, ByRef Level As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef Main As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef [Sub] As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The response has six slots: retval, Level, Main, Sub, ErrClass, ErrNum. For example,
            ' an array {0, 2, m, s, 0, 0} leaves Level = 2, Main = m and Sub = s, with both error
            ' fields 0 and a return of 0.
            Dim results() As Object = Me.Invoke("GetActivePartProgram", New Object() {ProcNum})
            Level = CType(results(1),UShort)
            ' A String cast keeps Nothing as Nothing, so a nil element from the service reaches
            ' the caller as Nothing, not as an empty string.
            Main = CType(results(2),String)
            ' Sub is a VB keyword and needs brackets here; the brackets do not change the element
            ' name the serializer uses.
            [Sub] = CType(results(3),String)
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetActivePartProgramAsync(ByVal ProcNum As UShort)
            ' Forwards to the full overload with no userState.
            Me.GetActivePartProgramAsync(ProcNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetActivePartProgramAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetActivePartProgramOperationCompleted Is Nothing) Then
                Me.GetActivePartProgramOperationCompleted = AddressOf Me.OnGetActivePartProgramOperationCompleted
            End If
            ' Only ProcNum is sent; Level, Main and Sub come back later through the event args,
            ' not through any parameter.
            Me.InvokeAsync("GetActivePartProgram", New Object() {ProcNum}, Me.GetActivePartProgramOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetActivePartProgramOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetActivePartProgramCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetActivePartProgramCompleted(Me, New GetActivePartProgramCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetActivePartProgramFullPath-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetActivePartProgramFullPath(ByVal ProcNum As UShort, ByRef Level As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef Main As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef [Sub] As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Unpacks exactly as GetActivePartProgram, with the same six slots in the same order;
            ' only the operation name sent differs.
            Dim results() As Object = Me.Invoke("GetActivePartProgramFullPath", New Object() {ProcNum})
            Level = CType(results(1),UShort)
            Main = CType(results(2),String)
            [Sub] = CType(results(3),String)
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetActivePartProgramFullPathAsync(ByVal ProcNum As UShort)
            ' Forwards with Nothing as userState.
            Me.GetActivePartProgramFullPathAsync(ProcNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetActivePartProgramFullPathAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetActivePartProgramFullPathOperationCompleted Is Nothing) Then
                Me.GetActivePartProgramFullPathOperationCompleted = AddressOf Me.OnGetActivePartProgramFullPathOperationCompleted
            End If
            ' The request body is the same as in the synchronous form, holding only ProcNum.
            Me.InvokeAsync("GetActivePartProgramFullPath", New Object() {ProcNum}, Me.GetActivePartProgramFullPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetActivePartProgramFullPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetActivePartProgramFullPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetActivePartProgramFullPathCompleted(Me, New GetActivePartProgramFullPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetPartProgramLines-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPartProgramLines(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine1 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine2 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine3 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine4 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine5 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine6 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine7 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PPLine8 As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The response has eleven slots: retval at 0, the eight line strings at 1 through 8 in
            ' order, ErrClass at 9 and ErrNum at 10. Adding or removing a line parameter would
            ' shift both error indexes.
            Dim results() As Object = Me.Invoke("GetPartProgramLines", New Object() {ProcNum})
            ' Each line is cast on its own, and any nil line arrives as Nothing, so callers must
            ' handle a missing entry for each of the eight outputs.
            PPLine1 = CType(results(1),String)
            PPLine2 = CType(results(2),String)
            PPLine3 = CType(results(3),String)
            PPLine4 = CType(results(4),String)
            PPLine5 = CType(results(5),String)
            PPLine6 = CType(results(6),String)
            PPLine7 = CType(results(7),String)
            PPLine8 = CType(results(8),String)
            ' The error fields come after all eight lines, unlike the setters where they sit at
            ' slots 1 and 2.
            ErrClass = CType(results(9),UInteger)
            ErrNum = CType(results(10),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPartProgramLinesAsync(ByVal ProcNum As UShort)
            Me.GetPartProgramLinesAsync(ProcNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPartProgramLinesAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetPartProgramLinesOperationCompleted Is Nothing) Then
                Me.GetPartProgramLinesOperationCompleted = AddressOf Me.OnGetPartProgramLinesOperationCompleted
            End If
            ' Only ProcNum is sent, and all eight lines arrive together in one completion.
            Me.InvokeAsync("GetPartProgramLines", New Object() {ProcNum}, Me.GetPartProgramLinesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPartProgramLinesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPartProgramLinesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPartProgramLinesCompleted(Me, New GetPartProgramLinesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetAxOriginNum-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAxOriginNum(ByVal ProcNum As UShort, ByRef AxesNum As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef AxOriginNum() As AXORIGNUM, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' AxesNum is both sent and read back: the caller's value goes into the request and is
            ' then replaced by results(1). The AxOriginNum array is output only and is never sent.
            Dim results() As Object = Me.Invoke("GetAxOriginNum", New Object() {ProcNum, AxesNum})
            AxesNum = CType(results(1),UShort)
            ' A nil array element arrives as Nothing. The code does not compare the array's length
            ' with AxesNum, so callers should check both before indexing.
            AxOriginNum = CType(results(2),AXORIGNUM())
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAxOriginNumAsync(ByVal ProcNum As UShort, ByVal AxesNum As UShort)
            ' Forwards with Nothing as userState, so the request sends AxesNum but gives up
            ' per-request cancellation.
            Me.GetAxOriginNumAsync(ProcNum, AxesNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAxOriginNumAsync(ByVal ProcNum As UShort, ByVal AxesNum As UShort, ByVal userState As Object)
            If (Me.GetAxOriginNumOperationCompleted Is Nothing) Then
                Me.GetAxOriginNumOperationCompleted = AddressOf Me.OnGetAxOriginNumOperationCompleted
            End If
            ' The async request sends the caller's AxesNum, but the updated count is available
            ' only from the completion event args.
            Me.InvokeAsync("GetAxOriginNum", New Object() {ProcNum, AxesNum}, Me.GetAxOriginNumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAxOriginNumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAxOriginNumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAxOriginNumCompleted(Me, New GetAxOriginNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetAxesPosition-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAxesPosition(ByVal ProcNum As UShort, ByVal AxisName As Byte, ByVal [Select] As UShort, ByRef NumAxis As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef IntPos() As GETINTDATA, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Select is a keyword, so it is bracketed. Four inputs are sent, NumAxis among them,
            ' and the layout is retval 0, NumAxis 1, IntPos 2, ErrClass 3, ErrNum 4.
            Dim results() As Object = Me.Invoke("GetAxesPosition", New Object() {ProcNum, AxisName, [Select], NumAxis})
            ' The caller's NumAxis is replaced by whatever count the service returns.
            NumAxis = CType(results(1),UShort)
            ' IntPos is output only. It is Nothing when the response holds a nil array, and each
            ' entry is read from an element named item.
            IntPos = CType(results(2),GETINTDATA())
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAxesPositionAsync(ByVal ProcNum As UShort, ByVal AxisName As Byte, ByVal [Select] As UShort, ByVal NumAxis As UShort)
            ' Forwards all four inputs plus a Nothing userState.
            Me.GetAxesPositionAsync(ProcNum, AxisName, [Select], NumAxis, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAxesPositionAsync(ByVal ProcNum As UShort, ByVal AxisName As Byte, ByVal [Select] As UShort, ByVal NumAxis As UShort, ByVal userState As Object)
            If (Me.GetAxesPositionOperationCompleted Is Nothing) Then
                Me.GetAxesPositionOperationCompleted = AddressOf Me.OnGetAxesPositionOperationCompleted
            End If
            ' The array order ProcNum, AxisName, Select, NumAxis must match the synchronous
            ' GetAxesPosition, because both send the same wrapped request.
            Me.InvokeAsync("GetAxesPosition", New Object() {ProcNum, AxisName, [Select], NumAxis}, Me.GetAxesPositionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAxesPositionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAxesPositionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The positional outputs, including the returned NumAxis and IntPos array, are
                ' read from Results by GetAxesPositionCompletedEventArgs.
                RaiseEvent GetAxesPositionCompleted(Me, New GetAxesPositionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
