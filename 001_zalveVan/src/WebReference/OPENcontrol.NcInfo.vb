' Client-side proxy methods for a SOAP service in the urn:OPENcontrol namespace. Each operation
' sends a process number (ProcNum) and either reads data back or sends a command. Every operation
' has a blocking function and a pair of Async overloads. The blocking function calls the base
' class Invoke, unpacks the returned object array into ByRef outputs and returns retval as a
' UShort. The Async overloads go through InvokeAsync and later raise a per-operation Completed
' event from the matching On...OperationCompleted handler. Each operation also reports ErrClass
' and ErrNum next to retval, and each callback delegate is created lazily and cached in a field
' shared by that operation's Async overload and handler.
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
        ''' GetNcInfo1 is a wrapped, literal document call. ProcNum goes inside a GetNcInfo1 element
        ''' in urn:OPENcontrol, and the reply is read from a GetNcInfo1-R element whose retval child
        ''' becomes the function result. No SOAPAction value is supplied, so the body element is
        ''' what names the operation in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetNcInfo1-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNcInfo1(ByVal ProcNum As UShort, ByRef GetInfo As GETINFO1DATA, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Invoke returns the response parts as an object array. Index 0 holds retval and the
            ' later slots hold the ByRef outputs in declaration order: 1 GetInfo, 2 ErrClass, 3
            ' ErrNum. A SOAP fault or transport error is raised as an exception from this call,
            ' before any ByRef argument is assigned.
            Dim results() As Object = Me.Invoke("GetNcInfo1", New Object() {ProcNum})
            GetInfo = CType(results(1),GETINFO1DATA)
            ' Converting a Nothing slot to UInteger yields 0, so an ErrClass missing from the
            ' reply reads the same as an error class of zero.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The retval is converted after the outputs are assigned. If this conversion throws,
            ' the caller's ByRef variables have already been overwritten.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Starts the call with Nothing as userState. The base class tracks pending calls by their
        ''' userState, so a second call through this overload while the first is still outstanding
        ''' is rejected with an InvalidOperationException.
        ''' </summary>
        Public Overloads Sub GetNcInfo1Async(ByVal ProcNum As UShort)
            Me.GetNcInfo1Async(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetNcInfo1Async(ByVal ProcNum As UShort, ByVal userState As Object)
            ' The callback delegate is built on first use and cached in the field, so later calls
            ' reuse the same instance.
            If (Me.GetNcInfo1OperationCompleted Is Nothing) Then
                Me.GetNcInfo1OperationCompleted = AddressOf Me.OnGetNcInfo1OperationCompleted
            End If
            ' Only ProcNum is sent. The reply reaches OnGetNcInfo1OperationCompleted through the
            ' synchronization context captured when the call started, for example the UI thread in
            ' a forms application.
            Me.InvokeAsync("GetNcInfo1", New Object() {ProcNum}, Me.GetNcInfo1OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNcInfo1OperationCompleted(ByVal arg As Object)
            ' GetNcInfo1CompletedEvent is the hidden delegate field that Visual Basic generates
            ' for the GetNcInfo1Completed event. With no subscriber, the reply and any error it
            ' carries are dropped without notice.
            If (Not (Me.GetNcInfo1CompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs built by InvokeAsync. It holds the same
                ' results array the synchronous path indexes, plus Error and Cancelled for a
                ' failed or cancelled call.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed on unchanged, so consumers must read it with the
                ' same slots as GetNcInfo1: 0 retval, 1 GetInfo, 2 ErrClass, 3 ErrNum.
                RaiseEvent GetNcInfo1Completed(Me, New GetNcInfo1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as GetNcInfo1, but the reply is matched against a GetNcInfo2-R
        ''' element and its data part is a GETINFO2DATA value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetNcInfo2-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNcInfo2(ByVal ProcNum As UShort, ByRef GetInfo As GETINFO2DATA, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The slot layout matches GetNcInfo1: 0 retval, 1 GetInfo, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("GetNcInfo2", New Object() {ProcNum})
            GetInfo = CType(results(1),GETINFO2DATA)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetNcInfo2Async(ByVal ProcNum As UShort)
            Me.GetNcInfo2Async(ProcNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached GetNcInfo2OperationCompleted delegate after the first call. The
        ''' userState given here comes back unchanged in the event arguments, which lets a caller
        ''' with several calls outstanding match each reply to its request.
        ''' </summary>
        Public Overloads Sub GetNcInfo2Async(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetNcInfo2OperationCompleted Is Nothing) Then
                Me.GetNcInfo2OperationCompleted = AddressOf Me.OnGetNcInfo2OperationCompleted
            End If
            Me.InvokeAsync("GetNcInfo2", New Object() {ProcNum}, Me.GetNcInfo2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNcInfo2OperationCompleted(ByVal arg As Object)
            ' Without a handler attached to GetNcInfo2Completed, the completed call has no visible
            ' effect.
            If (Not (Me.GetNcInfo2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNcInfo2Completed(Me, New GetNcInfo2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Tool and ProgTool are nullable string elements. A nil element in the reply gives
        ''' Nothing, which is not the same as an empty string, so callers should test for Nothing
        ''' before using either value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetToolNames-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetToolNames(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef Tool As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef ProgTool As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' This reply has two string outputs before the error fields, so the slots shift: 1
            ' Tool, 2 ProgTool, 3 ErrClass, 4 ErrNum. ErrClass is therefore not at index 2 as in
            ' the single-output getters.
            Dim results() As Object = Me.Invoke("GetToolNames", New Object() {ProcNum})
            Tool = CType(results(1),String)
            ProgTool = CType(results(2),String)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetToolNamesAsync(ByVal ProcNum As UShort)
            Me.GetToolNamesAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetToolNamesAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetToolNamesOperationCompleted Is Nothing) Then
                Me.GetToolNamesOperationCompleted = AddressOf Me.OnGetToolNamesOperationCompleted
            End If
            ' The request carries only ProcNum, the same as the synchronous GetToolNames.
            Me.InvokeAsync("GetToolNames", New Object() {ProcNum}, Me.GetToolNamesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetToolNamesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetToolNamesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments receive the full five-slot array, so any code reading ErrNum
                ' from it must use index 4.
                RaiseEvent GetToolNamesCompleted(Me, New GetToolNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads the process status for ProcNum into a PROCDATA value, with the reply expected in a
        ''' GetProcessStatus-R element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetProcessStatus-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcessStatus(ByVal ProcNum As UShort, ByRef ProcStat As PROCDATA, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Slot 1 holds ProcStat, and slots 2 and 3 hold ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("GetProcessStatus", New Object() {ProcNum})
            ProcStat = CType(results(1),PROCDATA)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetProcessStatusAsync(ByVal ProcNum As UShort)
            Me.GetProcessStatusAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetProcessStatusAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetProcessStatusOperationCompleted Is Nothing) Then
                Me.GetProcessStatusOperationCompleted = AddressOf Me.OnGetProcessStatusOperationCompleted
            End If
            ' The string passed to InvokeAsync must match the method name used by the synchronous
            ' GetProcessStatus, because the base class finds the SOAP mapping for the call by that
            ' name.
            Me.InvokeAsync("GetProcessStatus", New Object() {ProcNum}, Me.GetProcessStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcessStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProcessStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set when the call failed. Consumers should check it and Cancelled
                ' before reading the results through the event arguments.
                RaiseEvent GetProcessStatusCompleted(Me, New GetProcessStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The ByRef parameter is named GetBlkNum1 because a parameter called GetBlkNum would clash
        ''' with the function's own name inside its body. The XmlElement attribute maps it back to
        ''' the GetBlkNum element, so renaming the parameter leaves the message unchanged, but
        ''' removing the attribute would not.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetBlkNum-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlkNum(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute("GetBlkNum")> ByRef GetBlkNum1 As GETBLKNUMDATA, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Slot 1 is the GETBLKNUMDATA value, followed by ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("GetBlkNum", New Object() {ProcNum})
            GetBlkNum1 = CType(results(1),GETBLKNUMDATA)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetBlkNumAsync(ByVal ProcNum As UShort)
            Me.GetBlkNumAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetBlkNumAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetBlkNumOperationCompleted Is Nothing) Then
                Me.GetBlkNumOperationCompleted = AddressOf Me.OnGetBlkNumOperationCompleted
            End If
            ' Only the process number is sent, and the result arrives later through
            ' GetBlkNumCompleted.
            Me.InvokeAsync("GetBlkNum", New Object() {ProcNum}, Me.GetBlkNumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlkNumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlkNumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBlkNumCompleted(Me, New GetBlkNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads the error message for ProcNum into an ERRMSG value. This message is separate from
        ''' the numeric ErrClass and ErrNum pair that every call in this class returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadErrMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadErrMsg(ByVal ProcNum As UShort, ByRef SysErrMsg As ERRMSG, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Slot layout: 0 retval, 1 SysErrMsg, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("ReadErrMsg", New Object() {ProcNum})
            SysErrMsg = CType(results(1),ERRMSG)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub ReadErrMsgAsync(ByVal ProcNum As UShort)
            Me.ReadErrMsgAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub ReadErrMsgAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.ReadErrMsgOperationCompleted Is Nothing) Then
                Me.ReadErrMsgOperationCompleted = AddressOf Me.OnReadErrMsgOperationCompleted
            End If
            Me.InvokeAsync("ReadErrMsg", New Object() {ProcNum}, Me.ReadErrMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadErrMsgOperationCompleted(ByVal arg As Object)
            ' Subscribers to ReadErrMsgCompleted are the only way the asynchronous result is
            ' observed.
            If (Not (Me.ReadErrMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadErrMsgCompleted(Me, New ReadErrMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PartProgramMsg is a nullable string element, so a nil reply gives Nothing rather than an
        ''' empty string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadPartProgramMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadPartProgramMsg(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef PartProgramMsg As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Slot 1 is the message text, and slots 2 and 3 are the error fields.
            Dim results() As Object = Me.Invoke("ReadPartProgramMsg", New Object() {ProcNum})
            PartProgramMsg = CType(results(1),String)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub ReadPartProgramMsgAsync(ByVal ProcNum As UShort)
            Me.ReadPartProgramMsgAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub ReadPartProgramMsgAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.ReadPartProgramMsgOperationCompleted Is Nothing) Then
                Me.ReadPartProgramMsgOperationCompleted = AddressOf Me.OnReadPartProgramMsgOperationCompleted
            End If
            ' The message is read asynchronously. If two calls are outstanding at once, each must
            ' carry its own userState.
            Me.InvokeAsync("ReadPartProgramMsg", New Object() {ProcNum}, Me.ReadPartProgramMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadPartProgramMsgOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadPartProgramMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadPartProgramMsgCompleted(Me, New ReadPartProgramMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GCode is serialized as an array element holding repeated item children. The array itself
        ''' is nullable, so a nil reply leaves GCode as Nothing instead of an empty array, and
        ''' callers should check it before reading Length. The items are non-nullable, so no entry
        ''' inside the array is nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetGCode-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetGCode(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef GCode() As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("GetGCode", New Object() {ProcNum})
            ' The cast to UShort() requires the deserializer to have produced that exact array
            ' type. No element-by-element conversion happens here.
            GCode = CType(results(1),UShort())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetGCodeAsync(ByVal ProcNum As UShort)
            Me.GetGCodeAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetGCodeAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetGCodeOperationCompleted Is Nothing) Then
                Me.GetGCodeOperationCompleted = AddressOf Me.OnGetGCodeOperationCompleted
            End If
            Me.InvokeAsync("GetGCode", New Object() {ProcNum}, Me.GetGCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetGCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetGCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetGCodeCompleted(Me, New GetGCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wire shape as GetGCode, with the array returned through MCode and the reply element
        ''' named GetMCode-R.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetMCode-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMCode(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef MCode() As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("GetMCode", New Object() {ProcNum})
            ' Slot 1 is the UShort array, which can be Nothing when the reply marks it nil.
            MCode = CType(results(1),UShort())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetMCodeAsync(ByVal ProcNum As UShort)
            Me.GetMCodeAsync(ProcNum, Nothing)
        End Sub
        
        Public Overloads Sub GetMCodeAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            If (Me.GetMCodeOperationCompleted Is Nothing) Then
                Me.GetMCodeOperationCompleted = AddressOf Me.OnGetMCodeOperationCompleted
            End If
            ' Sends only ProcNum. The array comes back later inside the results of the completed
            ' event.
            Me.InvokeAsync("GetMCode", New Object() {ProcNum}, Me.GetMCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMCodeCompleted(Me, New GetMCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Command-style call with no data output. ProcNum, NumOfBlocks and Direction are sent, and
        ''' the array order has to match the parameter order because Invoke pairs the values with
        ''' parameters by position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SkipPProgBlock-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SkipPProgBlock(ByVal ProcNum As UShort, ByVal NumOfBlocks As UInteger, ByVal Direction As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("SkipPProgBlock", New Object() {ProcNum, NumOfBlocks, Direction})
            ' With no data output, the error fields move up to slots 1 and 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards the three command values with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SkipPProgBlockAsync(ByVal ProcNum As UShort, ByVal NumOfBlocks As UInteger, ByVal Direction As UShort)
            Me.SkipPProgBlockAsync(ProcNum, NumOfBlocks, Direction, Nothing)
        End Sub
        
        Public Overloads Sub SkipPProgBlockAsync(ByVal ProcNum As UShort, ByVal NumOfBlocks As UInteger, ByVal Direction As UShort, ByVal userState As Object)
            If (Me.SkipPProgBlockOperationCompleted Is Nothing) Then
                Me.SkipPProgBlockOperationCompleted = AddressOf Me.OnSkipPProgBlockOperationCompleted
            End If
            ' The argument array uses the same order as the synchronous call, ProcNum,
            ' NumOfBlocks, Direction.
            Me.InvokeAsync("SkipPProgBlock", New Object() {ProcNum, NumOfBlocks, Direction}, Me.SkipPProgBlockOperationCompleted, userState)
        End Sub
        
        Private Sub OnSkipPProgBlockOperationCompleted(ByVal arg As Object)
            If (Not (Me.SkipPProgBlockCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SkipPProgBlockCompleted(Me, New SkipPProgBlockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProcNum and BlockNum and gets back only retval and the two error fields.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="Ese-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Ese(ByVal ProcNum As UShort, ByVal BlockNum As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Slot layout: 0 retval, 1 ErrClass, 2 ErrNum.
            Dim results() As Object = Me.Invoke("Ese", New Object() {ProcNum, BlockNum})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub EseAsync(ByVal ProcNum As UShort, ByVal BlockNum As UInteger)
            Me.EseAsync(ProcNum, BlockNum, Nothing)
        End Sub
        
        Public Overloads Sub EseAsync(ByVal ProcNum As UShort, ByVal BlockNum As UInteger, ByVal userState As Object)
            If (Me.EseOperationCompleted Is Nothing) Then
                Me.EseOperationCompleted = AddressOf Me.OnEseOperationCompleted
            End If
            ' ProcNum and BlockNum are sent in that order, matching the synchronous Ese.
            Me.InvokeAsync("Ese", New Object() {ProcNum, BlockNum}, Me.EseOperationCompleted, userState)
        End Sub
        
        Private Sub OnEseOperationCompleted(ByVal arg As Object)
            If (Not (Me.EseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EseCompleted(Me, New EseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mode is typed as RCMTOMODE and serialized from that type. Label is nullable, so passing
        ''' Nothing sends an explicit nil element instead of leaving the element out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="EseEx-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EseEx(ByVal ProcNum As UShort, ByVal Mode As RCMTOMODE, ByVal Mask As UInteger, ByVal BlockNum As UInteger, ByVal LineNum As UInteger, ByVal BrkVal As UInteger, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Label As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Seven values go out in parameter order. Swapping Mask, BlockNum, LineNum or BrkVal
            ' would still compile, since all four are UInteger, but the values would be sent under
            ' the wrong elements.
            Dim results() As Object = Me.Invoke("EseEx", New Object() {ProcNum, Mode, Mask, BlockNum, LineNum, BrkVal, Label})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards all seven values with Nothing as userState, so only one such call can be
        ''' outstanding at a time.
        ''' </summary>
        Public Overloads Sub EseExAsync(ByVal ProcNum As UShort, ByVal Mode As RCMTOMODE, ByVal Mask As UInteger, ByVal BlockNum As UInteger, ByVal LineNum As UInteger, ByVal BrkVal As UInteger, ByVal Label As String)
            Me.EseExAsync(ProcNum, Mode, Mask, BlockNum, LineNum, BrkVal, Label, Nothing)
        End Sub
        
        Public Overloads Sub EseExAsync(ByVal ProcNum As UShort, ByVal Mode As RCMTOMODE, ByVal Mask As UInteger, ByVal BlockNum As UInteger, ByVal LineNum As UInteger, ByVal BrkVal As UInteger, ByVal Label As String, ByVal userState As Object)
            If (Me.EseExOperationCompleted Is Nothing) Then
                Me.EseExOperationCompleted = AddressOf Me.OnEseExOperationCompleted
            End If
            ' Any edit to this argument list must stay in step with the synchronous EseEx list
            ' above.
            Me.InvokeAsync("EseEx", New Object() {ProcNum, Mode, Mask, BlockNum, LineNum, BrkVal, Label}, Me.EseExOperationCompleted, userState)
        End Sub
        
        Private Sub OnEseExOperationCompleted(ByVal arg As Object)
            If (Not (Me.EseExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EseExCompleted(Me, New EseExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Func and Mode are both UShort, so the compiler cannot catch them being swapped at a call
        ''' site. The request places them in the order ProcNum, Func, Mode.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="Exe-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Exe(ByVal ProcNum As UShort, ByVal Func As UShort, ByVal Mode As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' As with the other command calls, the reply holds only retval and the error pair.
            Dim results() As Object = Me.Invoke("Exe", New Object() {ProcNum, Func, Mode})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub ExeAsync(ByVal ProcNum As UShort, ByVal Func As UShort, ByVal Mode As UShort)
            Me.ExeAsync(ProcNum, Func, Mode, Nothing)
        End Sub
        
        Public Overloads Sub ExeAsync(ByVal ProcNum As UShort, ByVal Func As UShort, ByVal Mode As UShort, ByVal userState As Object)
            If (Me.ExeOperationCompleted Is Nothing) Then
                Me.ExeOperationCompleted = AddressOf Me.OnExeOperationCompleted
            End If
            ' The same three values are sent as in the synchronous Exe. Completion is reported
            ' through ExeCompleted.
            Me.InvokeAsync("Exe", New Object() {ProcNum, Func, Mode}, Me.ExeOperationCompleted, userState)
        End Sub
        
        Private Sub OnExeOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExeCompleted(Me, New ExeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' AxisName is a nullable string element sent with ProcNum and NumAx. Nothing goes out as a
        ''' nil element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="AxesRef-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AxesRef(ByVal ProcNum As UShort, ByVal NumAx As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal AxisName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Slots 1 and 2 hold ErrClass and ErrNum, since AxesRef returns no data besides
            ' retval.
            Dim results() As Object = Me.Invoke("AxesRef", New Object() {ProcNum, NumAx, AxisName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub AxesRefAsync(ByVal ProcNum As UShort, ByVal NumAx As UShort, ByVal AxisName As String)
            Me.AxesRefAsync(ProcNum, NumAx, AxisName, Nothing)
        End Sub
        
        Public Overloads Sub AxesRefAsync(ByVal ProcNum As UShort, ByVal NumAx As UShort, ByVal AxisName As String, ByVal userState As Object)
            If (Me.AxesRefOperationCompleted Is Nothing) Then
                Me.AxesRefOperationCompleted = AddressOf Me.OnAxesRefOperationCompleted
            End If
            ' The argument order ProcNum, NumAx, AxisName must match the synchronous AxesRef.
            Me.InvokeAsync("AxesRef", New Object() {ProcNum, NumAx, AxisName}, Me.AxesRefOperationCompleted, userState)
        End Sub
        
        Private Sub OnAxesRefOperationCompleted(ByVal arg As Object)
            ' Replies are only surfaced when a handler is attached to AxesRefCompleted.
            If (Not (Me.AxesRefCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AxesRefCompleted(Me, New AxesRefCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
