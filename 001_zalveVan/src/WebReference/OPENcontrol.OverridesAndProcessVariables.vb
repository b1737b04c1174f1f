' Sends per-process get and set requests as SOAP calls to a service in the urn:OPENcontrol
' namespace, building on SoapHttpClientProtocol. An operation comes as a blocking function, a pair
' of Async overloads, and a private completion handler. The blocking function calls Invoke and
' copies the returned object array into its ByRef outputs and return value. The Async overloads
' start InvokeAsync with a completion delegate cached in a per-operation field, and the handler
' turns the framework's InvokeCompletedEventArgs into that operation's typed Completed event. The
' Async overloads set up their own delegate, so callers need no particular call order.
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
        
        ''' <summary>
        ''' The attribute fixes the wire format: an empty SOAPAction, a wrapped literal request
        ''' element named after the method in urn:OPENcontrol, and a response element with an -R
        ''' suffix. With the Wrapped style the VB parameter names become the XML element names, so
        ''' renaming ProcNum or FeedRapidOver changes what the service receives. The retval
        ''' attribute on the return type names the response element that lands in results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetFeedRapidOver-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetFeedRapidOver(ByVal ProcNum As UShort, ByVal FeedRapidOver As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Invoke posts the values in this array, in this order, and blocks the calling thread
            ' until the response arrives. A SOAP fault or transport failure surfaces here as an
            ' exception, before any ByRef output is written.
            Dim results() As Object = Me.Invoke("SetFeedRapidOver", New Object() {ProcNum, FeedRapidOver})
            ' The returned array holds the return value first, then the outputs in signature
            ' order, so for a Set call ErrClass is index 1 and ErrNum index 2. Reordering the
            ' ByRef parameters shifts these indices. The values are copied out unchecked, so
            ' callers must inspect ErrClass and ErrNum themselves.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' CType unboxes the Object. A value that does not convert to UShort raises
            ' InvalidCastException here, after ErrClass and ErrNum have already been assigned.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completion event's UserState is Nothing and cannot
        ''' tell overlapping calls apart.
        ''' </summary>
        Public Overloads Sub SetFeedRapidOverAsync(ByVal ProcNum As UShort, ByVal FeedRapidOver As UShort)
            Me.SetFeedRapidOverAsync(ProcNum, FeedRapidOver, Nothing)
        End Sub
        
        Public Overloads Sub SetFeedRapidOverAsync(ByVal ProcNum As UShort, ByVal FeedRapidOver As UShort, ByVal userState As Object)
            ' The completion delegate is created on first use and cached, so later asynchronous
            ' SetFeedRapidOver calls on this instance reuse the same callback instead of
            ' allocating a new one.
            If (Me.SetFeedRapidOverOperationCompleted Is Nothing) Then
                Me.SetFeedRapidOverOperationCompleted = AddressOf Me.OnSetFeedRapidOverOperationCompleted
            End If
            ' InvokeAsync returns at once and the request runs in the background. The framework
            ' later calls the cached delegate through the synchronization context captured at this
            ' call, so in a UI application the completion arrives on the UI thread.
            Me.InvokeAsync("SetFeedRapidOver", New Object() {ProcNum, FeedRapidOver}, Me.SetFeedRapidOverOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetFeedRapidOverOperationCompleted(ByVal arg As Object)
            ' SetFeedRapidOverCompletedEvent is the backing delegate VB generates for the
            ' SetFeedRapidOverCompleted event. With no handler attached, the result is dropped
            ' without building event arguments.
            If (Not (Me.SetFeedRapidOverCompletedEvent) Is Nothing) Then
                ' The callback signature takes Object, so the argument is cast back to the
                ' InvokeCompletedEventArgs that InvokeAsync delivers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged. After a failure
                ' or cancellation, handlers should check Error and Cancelled before relying on the
                ' results.
                RaiseEvent SetFeedRapidOverCompleted(Me, New SetFeedRapidOverCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wire layout as SetFeedRapidOver, with SpeedRateOver as the second request element
        ''' and SetSpeedRateOver-R as the response element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetSpeedRateOver-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSpeedRateOver(ByVal ProcNum As UShort, ByVal SpeedRateOver As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SetSpeedRateOver", New Object() {ProcNum, SpeedRateOver})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState; the three-argument overload starts the request.
        ''' </summary>
        Public Overloads Sub SetSpeedRateOverAsync(ByVal ProcNum As UShort, ByVal SpeedRateOver As UShort)
            Me.SetSpeedRateOverAsync(ProcNum, SpeedRateOver, Nothing)
        End Sub
        
        Public Overloads Sub SetSpeedRateOverAsync(ByVal ProcNum As UShort, ByVal SpeedRateOver As UShort, ByVal userState As Object)
            ' Each operation has its own cached delegate field, so a finished SetSpeedRateOver
            ' call raises only SetSpeedRateOverCompleted, never another operation's event.
            If (Me.SetSpeedRateOverOperationCompleted Is Nothing) Then
                Me.SetSpeedRateOverOperationCompleted = AddressOf Me.OnSetSpeedRateOverOperationCompleted
            End If
            Me.InvokeAsync("SetSpeedRateOver", New Object() {ProcNum, SpeedRateOver}, Me.SetSpeedRateOverOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetSpeedRateOverOperationCompleted(ByVal arg As Object)
            ' Checking the backing field first skips the cast and the allocation when nobody has
            ' subscribed.
            If (Not (Me.SetSpeedRateOverCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSpeedRateOverCompleted(Me, New SetSpeedRateOverCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Direction is sent as a UShort with no range check in the proxy, so any value from 0 to
        ''' 65535 goes out and validation is left to the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetManMovDirection-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetManMovDirection(ByVal ProcNum As UShort, ByVal Direction As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SetManMovDirection", New Object() {ProcNum, Direction})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetManMovDirectionAsync(ByVal ProcNum As UShort, ByVal Direction As UShort)
            Me.SetManMovDirectionAsync(ProcNum, Direction, Nothing)
        End Sub
        
        Public Overloads Sub SetManMovDirectionAsync(ByVal ProcNum As UShort, ByVal Direction As UShort, ByVal userState As Object)
            If (Me.SetManMovDirectionOperationCompleted Is Nothing) Then
                Me.SetManMovDirectionOperationCompleted = AddressOf Me.OnSetManMovDirectionOperationCompleted
            End If
            Me.InvokeAsync("SetManMovDirection", New Object() {ProcNum, Direction}, Me.SetManMovDirectionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetManMovDirectionOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetManMovDirectionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetManMovDirectionCompleted(Me, New SetManMovDirectionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the Set operations, GetVarJOG has one ByRef data output ahead of the error
        ''' fields, which moves the result indices below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetVarJOG-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVarJOG(ByVal ProcNum As UShort, ByRef Value As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only ProcNum is placed in the request array. The ByRef Value is written only from
            ' the response, so whatever the caller passes in is overwritten.
            Dim results() As Object = Me.Invoke("GetVarJOG", New Object() {ProcNum})
            ' With a data output present, the array is retval, Value, ErrClass, ErrNum. For
            ' example, a response of 0, 2.5, 0, 0 sets Value to 2.5, both error fields to 0, and
            ' returns 0.
            Value = CType(results(1),Double)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The return value is still taken from index 0, no matter how many outputs follow it.
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetVarJOGAsync(ByVal ProcNum As UShort)
            Me.GetVarJOGAsync(ProcNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' There is no Value parameter here. In the asynchronous form the read value reaches the
        ''' caller through the event arguments built from invokeArgs.Results.
        ''' </summary>
        Public Overloads Sub GetVarJOGAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetVarJOGOperationCompleted Is Nothing) Then
                Me.GetVarJOGOperationCompleted = AddressOf Me.OnGetVarJOGOperationCompleted
            End If
            Me.InvokeAsync("GetVarJOG", New Object() {ProcNum}, Me.GetVarJOGOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVarJOGOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVarJOGCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVarJOGCompleted(Me, New GetVarJOGCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Double Value is sent as given; the proxy neither rounds nor clamps it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetVarJOG-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetVarJOG(ByVal ProcNum As UShort, ByVal Value As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SetVarJOG", New Object() {ProcNum, Value})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetVarJOGAsync(ByVal ProcNum As UShort, ByVal Value As Double)
            Me.SetVarJOGAsync(ProcNum, Value, Nothing)
        End Sub
        
        Public Overloads Sub SetVarJOGAsync(ByVal ProcNum As UShort, ByVal Value As Double, ByVal userState As Object)
            If (Me.SetVarJOGOperationCompleted Is Nothing) Then
                Me.SetVarJOGOperationCompleted = AddressOf Me.OnSetVarJOGOperationCompleted
            End If
            Me.InvokeAsync("SetVarJOG", New Object() {ProcNum, Value}, Me.SetVarJOGOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetVarJOGOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetVarJOGCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetVarJOGCompleted(Me, New SetVarJOGCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mode goes out as a UShort, passed through without being checked against any set of
        ''' allowed values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetVarUAS-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetVarUAS(ByVal ProcNum As UShort, ByVal Mode As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SetVarUAS", New Object() {ProcNum, Mode})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetVarUASAsync(ByVal ProcNum As UShort, ByVal Mode As UShort)
            Me.SetVarUASAsync(ProcNum, Mode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy pattern: the delegate field is Nothing only until the first asynchronous
        ''' SetVarUAS call on this instance.
        ''' </summary>
        Public Overloads Sub SetVarUASAsync(ByVal ProcNum As UShort, ByVal Mode As UShort, ByVal userState As Object)
            If (Me.SetVarUASOperationCompleted Is Nothing) Then
                Me.SetVarUASOperationCompleted = AddressOf Me.OnSetVarUASOperationCompleted
            End If
            Me.InvokeAsync("SetVarUAS", New Object() {ProcNum, Mode}, Me.SetVarUASOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetVarUASOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetVarUASCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetVarUASCompleted(Me, New SetVarUASCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetVarRCM reads a UShort through the ByRef Value, and SetVarRCM sends a UShort named
        ''' Mode, so a value read here already has the type SetVarRCM accepts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetVarRCM-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVarRCM(ByVal ProcNum As UShort, ByRef Value As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("GetVarRCM", New Object() {ProcNum})
            ' Value comes from index 1 because it is the first output after the return value;
            ' ErrClass and ErrNum follow at 2 and 3.
            Value = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetVarRCMAsync(ByVal ProcNum As UShort)
            Me.GetVarRCMAsync(ProcNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' The only request input is ProcNum, so the request array has one element, though the
        ''' synchronous form has four parameters.
        ''' </summary>
        Public Overloads Sub GetVarRCMAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetVarRCMOperationCompleted Is Nothing) Then
                Me.GetVarRCMOperationCompleted = AddressOf Me.OnGetVarRCMOperationCompleted
            End If
            Me.InvokeAsync("GetVarRCM", New Object() {ProcNum}, Me.GetVarRCMOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVarRCMOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVarRCMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVarRCMCompleted(Me, New GetVarRCMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetVarRCM-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetVarRCM(ByVal ProcNum As UShort, ByVal Mode As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SetVarRCM", New Object() {ProcNum, Mode})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetVarRCMAsync(ByVal ProcNum As UShort, ByVal Mode As UShort)
            Me.SetVarRCMAsync(ProcNum, Mode, Nothing)
        End Sub
        
        Public Overloads Sub SetVarRCMAsync(ByVal ProcNum As UShort, ByVal Mode As UShort, ByVal userState As Object)
            If (Me.SetVarRCMOperationCompleted Is Nothing) Then
                Me.SetVarRCMOperationCompleted = AddressOf Me.OnSetVarRCMOperationCompleted
            End If
            Me.InvokeAsync("SetVarRCM", New Object() {ProcNum, Mode}, Me.SetVarRCMOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetVarRCMOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetVarRCMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetVarRCMCompleted(Me, New SetVarRCMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The value comes back as a UShort, so a read is limited to 0 through 65535.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetVarCYCTIME-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVarCYCTIME(ByVal ProcNum As UShort, ByRef Value As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("GetVarCYCTIME", New Object() {ProcNum})
            Value = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetVarCYCTIMEAsync(ByVal ProcNum As UShort)
            Me.GetVarCYCTIMEAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetVarCYCTIMEAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetVarCYCTIMEOperationCompleted Is Nothing) Then
                Me.GetVarCYCTIMEOperationCompleted = AddressOf Me.OnGetVarCYCTIMEOperationCompleted
            End If
            Me.InvokeAsync("GetVarCYCTIME", New Object() {ProcNum}, Me.GetVarCYCTIMEOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVarCYCTIMEOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVarCYCTIMECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVarCYCTIMECompleted(Me, New GetVarCYCTIMECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same UShort type that GetVarCYCTIME returns, so a value read can be sent back
        ''' without conversion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetVarCYCTIME-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetVarCYCTIME(ByVal ProcNum As UShort, ByVal Value As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SetVarCYCTIME", New Object() {ProcNum, Value})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetVarCYCTIMEAsync(ByVal ProcNum As UShort, ByVal Value As UShort)
            Me.SetVarCYCTIMEAsync(ProcNum, Value, Nothing)
        End Sub
        
        Public Overloads Sub SetVarCYCTIMEAsync(ByVal ProcNum As UShort, ByVal Value As UShort, ByVal userState As Object)
            If (Me.SetVarCYCTIMEOperationCompleted Is Nothing) Then
                Me.SetVarCYCTIMEOperationCompleted = AddressOf Me.OnSetVarCYCTIMEOperationCompleted
            End If
            Me.InvokeAsync("SetVarCYCTIME", New Object() {ProcNum, Value}, Me.SetVarCYCTIMEOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetVarCYCTIMEOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetVarCYCTIMECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetVarCYCTIMECompleted(Me, New SetVarCYCTIMECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' VarType is sent as the second request element, after ProcNum, and chooses which value
        ''' the call addresses. Its XML form follows however the PROCWORDVARTYPE type is serialized.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetProcVarWord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcVarWord(ByVal ProcNum As UShort, ByVal VarType As PROCWORDVARTYPE, ByRef Value As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Two inputs go out, ProcNum and VarType, and four values come back: retval, Value,
            ' ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("GetProcVarWord", New Object() {ProcNum, VarType})
            Value = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetProcVarWordAsync(ByVal ProcNum As UShort, ByVal VarType As PROCWORDVARTYPE)
            Me.GetProcVarWordAsync(ProcNum, VarType, Nothing)
        End Sub
        
        Public Overloads Sub GetProcVarWordAsync(ByVal ProcNum As UShort, ByVal VarType As PROCWORDVARTYPE, ByVal userState As Object)
            If (Me.GetProcVarWordOperationCompleted Is Nothing) Then
                Me.GetProcVarWordOperationCompleted = AddressOf Me.OnGetProcVarWordOperationCompleted
            End If
            Me.InvokeAsync("GetProcVarWord", New Object() {ProcNum, VarType}, Me.GetProcVarWordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcVarWordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProcVarWordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProcVarWordCompleted(Me, New GetProcVarWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request array below holds ProcNum, VarType and Value in parameter order, which sets
        ''' the order of the wrapped request elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetProcVarWord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetProcVarWord(ByVal ProcNum As UShort, ByVal VarType As PROCWORDVARTYPE, ByVal Value As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The response carries only retval and the two error fields, so the written value is
            ' not echoed back for confirmation.
            Dim results() As Object = Me.Invoke("SetProcVarWord", New Object() {ProcNum, VarType, Value})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetProcVarWordAsync(ByVal ProcNum As UShort, ByVal VarType As PROCWORDVARTYPE, ByVal Value As UShort)
            Me.SetProcVarWordAsync(ProcNum, VarType, Value, Nothing)
        End Sub
        
        Public Overloads Sub SetProcVarWordAsync(ByVal ProcNum As UShort, ByVal VarType As PROCWORDVARTYPE, ByVal Value As UShort, ByVal userState As Object)
            If (Me.SetProcVarWordOperationCompleted Is Nothing) Then
                Me.SetProcVarWordOperationCompleted = AddressOf Me.OnSetProcVarWordOperationCompleted
            End If
            ' The argument array mirrors the synchronous call. userState travels with the request
            ' and comes back as UserState in SetProcVarWordCompleted.
            Me.InvokeAsync("SetProcVarWord", New Object() {ProcNum, VarType, Value}, Me.SetProcVarWordOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetProcVarWordOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetProcVarWordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetProcVarWordCompleted(Me, New SetProcVarWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as GetProcVarWord, but VarType is a PROCDOUBLEVARTYPE and the output
        ''' is a Double.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetProcVarDouble-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcVarDouble(ByVal ProcNum As UShort, ByVal VarType As PROCDOUBLEVARTYPE, ByRef Value As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("GetProcVarDouble", New Object() {ProcNum, VarType})
            ' Value is unboxed as Double from the same four-slot layout as the word read: retval,
            ' Value, ErrClass, ErrNum.
            Value = CType(results(1),Double)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetProcVarDoubleAsync(ByVal ProcNum As UShort, ByVal VarType As PROCDOUBLEVARTYPE)
            Me.GetProcVarDoubleAsync(ProcNum, VarType, Nothing)
        End Sub
        
        Public Overloads Sub GetProcVarDoubleAsync(ByVal ProcNum As UShort, ByVal VarType As PROCDOUBLEVARTYPE, ByVal userState As Object)
            If (Me.GetProcVarDoubleOperationCompleted Is Nothing) Then
                Me.GetProcVarDoubleOperationCompleted = AddressOf Me.OnGetProcVarDoubleOperationCompleted
            End If
            Me.InvokeAsync("GetProcVarDouble", New Object() {ProcNum, VarType}, Me.GetProcVarDoubleOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcVarDoubleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProcVarDoubleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProcVarDoubleCompleted(Me, New GetProcVarDoubleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three inputs go out, ProcNum, VarType and a Double Value, serialized in that order
        ''' inside the wrapped SetProcVarDouble element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetProcVarDouble-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetProcVarDouble(ByVal ProcNum As UShort, ByVal VarType As PROCDOUBLEVARTYPE, ByVal Value As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' As with the other setters, only retval, ErrClass and ErrNum return, at indices 0, 1
            ' and 2.
            Dim results() As Object = Me.Invoke("SetProcVarDouble", New Object() {ProcNum, VarType, Value})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetProcVarDoubleAsync(ByVal ProcNum As UShort, ByVal VarType As PROCDOUBLEVARTYPE, ByVal Value As Double)
            ' Forwards with Nothing as userState, so the completion event cannot be matched to
            ' this particular call by its state.
            Me.SetProcVarDoubleAsync(ProcNum, VarType, Value, Nothing)
        End Sub
        
    End Class
    
End Namespace
