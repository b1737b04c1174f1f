' Wraps table-related SOAP operations of the urn:OPENcontrol service as methods of a
' SoapHttpClientProtocol proxy, plus the completion handler of the ReadWarningMsg operation. Most
' operations come as a blocking method and a pair of Async overloads. The blocking method calls
' Invoke and unpacks the returned object array into a UInt16 return value and ByRef outputs. The
' Async overloads lazily create one callback delegate per operation, start InvokeAsync, and later
' route the result through an On...OperationCompleted method. That method wraps the library's
' InvokeCompletedEventArgs in a typed event-args object and raises the matching Completed event.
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
        ''' Runs when an asynchronous ReadWarningMsg call finishes; the base class passes the
        ''' finished call's results as a plain Object, so the handler has to recover their type
        ''' first.
        ''' </summary>
        Private Sub OnReadWarningMsgOperationCompleted(ByVal arg As Object)
            ' ReadWarningMsgCompletedEvent is the hidden backing field Visual Basic creates for
            ' the ReadWarningMsgCompleted event; it is Nothing while no handler is attached, so
            ' with no subscribers nothing is allocated and the results are dropped.
            If (Not (Me.ReadWarningMsgCompletedEvent) Is Nothing) Then
                ' The cast relies on the base class always passing an InvokeCompletedEventArgs to
                ' the callback; any other object would make CType throw an InvalidCastException
                ' here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged, so a failed or
                ' cancelled call still raises the event and subscribers must check Error and
                ' Cancelled before reading results.
                RaiseEvent ReadWarningMsgCompleted(Me, New ReadWarningMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Describes a document/literal, wrapped message with an empty SOAPAction; the response
        ''' wrapper element must be named ResetSingleTableII-R in urn:OPENcontrol, or the reply will
        ''' not deserialize into the results array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ResetSingleTableII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResetSingleTableII(ByVal TableNum As UInt16, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Invoke blocks until the reply arrives and returns the return value first, then each
            ' ByRef parameter in declared order; SOAP faults and transport errors surface as
            ' exceptions, leaving ErrClass and ErrNum untouched.
            Dim results() As Object = Me.Invoke("ResetSingleTableII", New Object() {TableNum})
            ' Index 0 holds retval, so the two error outputs sit at 1 and 2; a reply of retval 0,
            ' ErrClass 5, ErrNum 12 gives results {0, 5, 12}.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' The out parameters are assigned before the return, so the caller sees all three
            ' values together once the call returns.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState gives handlers no way to tell overlapping calls apart; use
        ''' the two-argument overload when several calls may be outstanding.
        ''' </summary>
        Public Overloads Sub ResetSingleTableIIAsync(ByVal TableNum As UInt16)
            Me.ResetSingleTableIIAsync(TableNum, Nothing)
        End Sub
        
        Public Overloads Sub ResetSingleTableIIAsync(ByVal TableNum As UInt16, ByVal userState As Object)
            ' The SendOrPostCallback is built once per proxy instance and then reused by every
            ' later ResetSingleTableII async call.
            If (Me.ResetSingleTableIIOperationCompleted Is Nothing) Then
                Me.ResetSingleTableIIOperationCompleted = AddressOf Me.OnResetSingleTableIIOperationCompleted
            End If
            ' InvokeAsync returns at once and posts completion through the callback on the context
            ' captured at this call; the library requires distinct userState values for calls that
            ' overlap on the same instance.
            Me.InvokeAsync("ResetSingleTableII", New Object() {TableNum}, Me.ResetSingleTableIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for ResetSingleTableIIAsync, reached only through the delegate set up in
        ''' the two-argument overload.
        ''' </summary>
        Private Sub OnResetSingleTableIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResetSingleTableIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the same {retval, ErrClass, ErrNum} layout that the blocking
                ' ResetSingleTableII unpacks, so the event-args class must read the same indices.
                RaiseEvent ResetSingleTableIICompleted(Me, New ResetSingleTableIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped document/literal contract as ResetSingleTableII; only the operation name
        ''' and the LockTableII-R response element differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LockTableII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LockTableII(ByVal TableNum As UInt16, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' The request carries only TableNum, and the reply layout is retval, ErrClass, ErrNum
            ' at indices 0, 1 and 2.
            Dim results() As Object = Me.Invoke("LockTableII", New Object() {TableNum})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' A non-success code from the service arrives in these values, not as an exception;
            ' only SOAP faults or transport failures throw.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Convenience overload that forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub LockTableIIAsync(ByVal TableNum As UInt16)
            Me.LockTableIIAsync(TableNum, Nothing)
        End Sub
        
        Public Overloads Sub LockTableIIAsync(ByVal TableNum As UInt16, ByVal userState As Object)
            ' The delegate is created lazily on the first async lock request and kept for later
            ' ones.
            If (Me.LockTableIIOperationCompleted Is Nothing) Then
                Me.LockTableIIOperationCompleted = AddressOf Me.OnLockTableIIOperationCompleted
            End If
            ' The operation name string must match the name Invoke looks up for the LockTableII
            ' method, because InvokeAsync finds the serialization metadata by that name.
            Me.InvokeAsync("LockTableII", New Object() {TableNum}, Me.LockTableIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for LockTableIIAsync; it does nothing when no LockTableIICompleted
        ''' handler is attached.
        ''' </summary>
        Private Sub OnLockTableIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.LockTableIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the raw object array, so their accessors depend on index
                ' 0 being retval, as in LockTableII.
                RaiseEvent LockTableIICompleted(Me, New LockTableIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirrors LockTableII in shape: one TableNum in, retval and two error codes out, with
        ''' UnLockTableII-R as the expected response wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="UnLockTableII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnLockTableII(ByVal TableNum As UInt16, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Blocking round trip; a network or fault exception leaves the ByRef error outputs at
            ' whatever values the caller passed in.
            Dim results() As Object = Me.Invoke("UnLockTableII", New Object() {TableNum})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' retval comes back as a UInt16, matching the XmlElement("retval") mapping on the
            ' return type.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Starts the unlock without a state object, so only one such call should be outstanding if
        ''' handlers cannot otherwise distinguish them.
        ''' </summary>
        Public Overloads Sub UnLockTableIIAsync(ByVal TableNum As UInt16)
            Me.UnLockTableIIAsync(TableNum, Nothing)
        End Sub
        
        Public Overloads Sub UnLockTableIIAsync(ByVal TableNum As UInt16, ByVal userState As Object)
            ' A Nothing check guards against building a new delegate on every call.
            If (Me.UnLockTableIIOperationCompleted Is Nothing) Then
                Me.UnLockTableIIOperationCompleted = AddressOf Me.OnUnLockTableIIOperationCompleted
            End If
            ' Completion is reported through OnUnLockTableIIOperationCompleted, not through a
            ' return value.
            Me.InvokeAsync("UnLockTableII", New Object() {TableNum}, Me.UnLockTableIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the raw completion data for UnLockTableIICompleted subscribers.
        ''' </summary>
        Private Sub OnUnLockTableIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnLockTableIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is passed through, so an exception thrown by the async invoke reaches the
                ' handler, not the caller of UnLockTableIIAsync.
                RaiseEvent UnLockTableIICompleted(Me, New UnLockTableIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Record reads return four elements instead of three, because the record is returned as
        ''' the first ByRef output, ahead of the error codes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetOriginTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOriginTabRecordII(ByVal RecordNum As UInteger, ByRef RecordBuff As ORIGINTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Only RecordNum is sent; RecordBuff is an output only and is not serialized into the
            ' request.
            Dim results() As Object = Me.Invoke("GetOriginTabRecordII", New Object() {RecordNum})
            ' results(1) is the ORIGINTABLEII record; a reply of retval 0, record R, ErrClass 0
            ' and ErrNum 0 arrives as {0, R, 0, 0}, which shifts the error codes to 2 and 3.
            RecordBuff = CType(results(1),ORIGINTABLEII)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The record is assigned before the return, so a caller reading RecordBuff after the
            ' call sees the deserialized instance.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState; the record arrives later through
        ''' GetOriginTabRecordIICompleted.
        ''' </summary>
        Public Overloads Sub GetOriginTabRecordIIAsync(ByVal RecordNum As UInteger)
            Me.GetOriginTabRecordIIAsync(RecordNum, Nothing)
        End Sub
        
        Public Overloads Sub GetOriginTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal userState As Object)
            ' The callback field is filled once and reused for all origin record reads.
            If (Me.GetOriginTabRecordIIOperationCompleted Is Nothing) Then
                Me.GetOriginTabRecordIIOperationCompleted = AddressOf Me.OnGetOriginTabRecordIIOperationCompleted
            End If
            ' The array holds only RecordNum, matching the single input of the blocking method.
            Me.InvokeAsync("GetOriginTabRecordII", New Object() {RecordNum}, Me.GetOriginTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the four-element result array to GetOriginTabRecordIICompletedEventArgs when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGetOriginTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOriginTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event-args class has to read the record at index 1 and the error codes at 2
                ' and 3, because this layout differs from the table operations.
                RaiseEvent GetOriginTabRecordIICompleted(Me, New GetOriginTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A record write sends the record but gets back only retval and the two error codes, so
        ''' its layout matches the table operations, not the reads.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetOriginTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetOriginTabRecordII(ByVal RecordNum As UInteger, ByVal RecordBuff As ORIGINTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Values go into the request in parameter order, RecordNum then RecordBuff; swapping
            ' them would mismatch the serialization metadata.
            Dim results() As Object = Me.Invoke("SetOriginTabRecordII", New Object() {RecordNum, RecordBuff})
            ' RecordBuff is ByVal and is not echoed back, so the error codes sit at indices 1 and
            ' 2 here rather than 2 and 3.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Writes the record asynchronously with no userState; the passed object is serialized when
        ''' the request is built.
        ''' </summary>
        Public Overloads Sub SetOriginTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As ORIGINTABLEII)
            Me.SetOriginTabRecordIIAsync(RecordNum, RecordBuff, Nothing)
        End Sub
        
        Public Overloads Sub SetOriginTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As ORIGINTABLEII, ByVal userState As Object)
            ' Creates the completion delegate only on the first async write.
            If (Me.SetOriginTabRecordIIOperationCompleted Is Nothing) Then
                Me.SetOriginTabRecordIIOperationCompleted = AddressOf Me.OnSetOriginTabRecordIIOperationCompleted
            End If
            ' The same RecordNum and RecordBuff order as the blocking call must be kept here,
            ' because both use the same operation metadata.
            Me.InvokeAsync("SetOriginTabRecordII", New Object() {RecordNum, RecordBuff}, Me.SetOriginTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for origin record writes.
        ''' </summary>
        Private Sub OnSetOriginTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetOriginTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries {retval, ErrClass, ErrNum}, the three-element write layout.
                RaiseEvent SetOriginTabRecordIICompleted(Me, New SetOriginTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Tool record read, same four-element reply layout as GetOriginTabRecordII but
        ''' deserialized into TOOLTABLEII.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetToolTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetToolTabRecordII(ByVal RecordNum As UInteger, ByRef RecordBuff As TOOLTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Sends only the record number; the wrapper element expected back is
            ' GetToolTabRecordII-R.
            Dim results() As Object = Me.Invoke("GetToolTabRecordII", New Object() {RecordNum})
            ' The CType succeeds only if the serializer produced a TOOLTABLEII at index 1.
            RecordBuff = CType(results(1),TOOLTABLEII)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' retval is returned after all three outputs have been filled.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Single-argument form that supplies Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetToolTabRecordIIAsync(ByVal RecordNum As UInteger)
            Me.GetToolTabRecordIIAsync(RecordNum, Nothing)
        End Sub
        
        Public Overloads Sub GetToolTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal userState As Object)
            ' Lazy, once-per-instance creation of the tool read callback.
            If (Me.GetToolTabRecordIIOperationCompleted Is Nothing) Then
                Me.GetToolTabRecordIIOperationCompleted = AddressOf Me.OnGetToolTabRecordIIOperationCompleted
            End If
            ' Returns at once; the record is delivered by GetToolTabRecordIICompleted.
            Me.InvokeAsync("GetToolTabRecordII", New Object() {RecordNum}, Me.GetToolTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetToolTabRecordIICompleted only if it has subscribers.
        ''' </summary>
        Private Sub OnGetToolTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetToolTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four-element array is handed over unchanged for the typed args to unpack.
                RaiseEvent GetToolTabRecordIICompleted(Me, New GetToolTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Tool record write, three-element reply: retval, ErrClass, ErrNum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetToolTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetToolTabRecordII(ByVal RecordNum As UInteger, ByVal RecordBuff As TOOLTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Request order is RecordNum then RecordBuff.
            Dim results() As Object = Me.Invoke("SetToolTabRecordII", New Object() {RecordNum, RecordBuff})
            ' Error codes start at index 1 because no record is returned.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Forwards to the userState overload with Nothing.
        ''' </summary>
        Public Overloads Sub SetToolTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As TOOLTABLEII)
            Me.SetToolTabRecordIIAsync(RecordNum, RecordBuff, Nothing)
        End Sub
        
        Public Overloads Sub SetToolTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As TOOLTABLEII, ByVal userState As Object)
            ' Reuses a single delegate across all tool record writes.
            If (Me.SetToolTabRecordIIOperationCompleted Is Nothing) Then
                Me.SetToolTabRecordIIOperationCompleted = AddressOf Me.OnSetToolTabRecordIIOperationCompleted
            End If
            ' The arguments must stay in the same order as in SetToolTabRecordII.
            Me.InvokeAsync("SetToolTabRecordII", New Object() {RecordNum, RecordBuff}, Me.SetToolTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for tool record writes.
        ''' </summary>
        Private Sub OnSetToolTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetToolTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled and Error travel with the results, so handlers must check them first.
                RaiseEvent SetToolTabRecordIICompleted(Me, New SetToolTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Offset record read; reply layout is retval, OFFSETTABLEII record, ErrClass, ErrNum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetOffsetTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOffsetTabRecordII(ByVal RecordNum As UInteger, ByRef RecordBuff As OFFSETTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Only RecordNum travels in the request.
            Dim results() As Object = Me.Invoke("GetOffsetTabRecordII", New Object() {RecordNum})
            ' Index 1 holds the deserialized offset record.
            RecordBuff = CType(results(1),OFFSETTABLEII)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Error codes at 2 and 3 are set before retval is returned.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Starts an offset read with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetOffsetTabRecordIIAsync(ByVal RecordNum As UInteger)
            Me.GetOffsetTabRecordIIAsync(RecordNum, Nothing)
        End Sub
        
        Public Overloads Sub GetOffsetTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal userState As Object)
            ' The delegate is built on the first async offset read only.
            If (Me.GetOffsetTabRecordIIOperationCompleted Is Nothing) Then
                Me.GetOffsetTabRecordIIOperationCompleted = AddressOf Me.OnGetOffsetTabRecordIIOperationCompleted
            End If
            ' Completion arrives through OnGetOffsetTabRecordIIOperationCompleted.
            Me.InvokeAsync("GetOffsetTabRecordII", New Object() {RecordNum}, Me.GetOffsetTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the offset read results for GetOffsetTabRecordIICompleted handlers.
        ''' </summary>
        Private Sub OnGetOffsetTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOffsetTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the four-element array unchanged.
                RaiseEvent GetOffsetTabRecordIICompleted(Me, New GetOffsetTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Offset record write; reply layout is retval, ErrClass, ErrNum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetOffsetTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetOffsetTabRecordII(ByVal RecordNum As UInteger, ByVal RecordBuff As OFFSETTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' RecordNum precedes RecordBuff, matching the method signature.
            Dim results() As Object = Me.Invoke("SetOffsetTabRecordII", New Object() {RecordNum, RecordBuff})
            ' No record is returned, so ErrClass is at index 1.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Overload without userState.
        ''' </summary>
        Public Overloads Sub SetOffsetTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As OFFSETTABLEII)
            Me.SetOffsetTabRecordIIAsync(RecordNum, RecordBuff, Nothing)
        End Sub
        
        Public Overloads Sub SetOffsetTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As OFFSETTABLEII, ByVal userState As Object)
            ' Creates the callback only if the field is still Nothing.
            If (Me.SetOffsetTabRecordIIOperationCompleted Is Nothing) Then
                Me.SetOffsetTabRecordIIOperationCompleted = AddressOf Me.OnSetOffsetTabRecordIIOperationCompleted
            End If
            ' Same argument order as the blocking SetOffsetTabRecordII.
            Me.InvokeAsync("SetOffsetTabRecordII", New Object() {RecordNum, RecordBuff}, Me.SetOffsetTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for offset record writes.
        ''' </summary>
        Private Sub OnSetOffsetTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetOffsetTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards retval and the error codes in the three-element layout.
                RaiseEvent SetOffsetTabRecordIICompleted(Me, New SetOffsetTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' User record read, deserialized into USERTABLEII at index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetUserTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserTabRecordII(ByVal RecordNum As UInteger, ByRef RecordBuff As USERTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Request holds RecordNum alone; the reply is expected as GetUserTabRecordII-R.
            Dim results() As Object = Me.Invoke("GetUserTabRecordII", New Object() {RecordNum})
            ' A reply element of a different type would make this CType throw.
            RecordBuff = CType(results(1),USERTABLEII)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' retval comes from index 0 in every operation of this proxy.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetUserTabRecordIIAsync(ByVal RecordNum As UInteger)
            Me.GetUserTabRecordIIAsync(RecordNum, Nothing)
        End Sub
        
        Public Overloads Sub GetUserTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal userState As Object)
            ' Lazy delegate creation for user record reads.
            If (Me.GetUserTabRecordIIOperationCompleted Is Nothing) Then
                Me.GetUserTabRecordIIOperationCompleted = AddressOf Me.OnGetUserTabRecordIIOperationCompleted
            End If
            ' Completion is raised as GetUserTabRecordIICompleted.
            Me.InvokeAsync("GetUserTabRecordII", New Object() {RecordNum}, Me.GetUserTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Skips all work when nobody listens for GetUserTabRecordIICompleted.
        ''' </summary>
        Private Sub OnGetUserTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the four-element read layout.
                RaiseEvent GetUserTabRecordIICompleted(Me, New GetUserTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' User record write; three-element reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetUserTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUserTabRecordII(ByVal RecordNum As UInteger, ByVal RecordBuff As USERTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' RecordBuff is serialized after RecordNum.
            Dim results() As Object = Me.Invoke("SetUserTabRecordII", New Object() {RecordNum, RecordBuff})
            ' ErrClass at index 1 and ErrNum at 2, as for every write.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as the state object.
        ''' </summary>
        Public Overloads Sub SetUserTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As USERTABLEII)
            Me.SetUserTabRecordIIAsync(RecordNum, RecordBuff, Nothing)
        End Sub
        
        Public Overloads Sub SetUserTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As USERTABLEII, ByVal userState As Object)
            ' The delegate is reused after the first async user record write.
            If (Me.SetUserTabRecordIIOperationCompleted Is Nothing) Then
                Me.SetUserTabRecordIIOperationCompleted = AddressOf Me.OnSetUserTabRecordIIOperationCompleted
            End If
            ' Argument order must match SetUserTabRecordII.
            Me.InvokeAsync("SetUserTabRecordII", New Object() {RecordNum, RecordBuff}, Me.SetUserTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for user record writes.
        ''' </summary>
        Private Sub OnSetUserTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUserTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the three-element write layout through to the typed args.
                RaiseEvent SetUserTabRecordIICompleted(Me, New SetUserTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Magazine record read; layout retval, MAGAZINETABLEII, ErrClass, ErrNum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetMagazineTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMagazineTabRecordII(ByVal RecordNum As UInteger, ByRef RecordBuff As MAGAZINETABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Sends RecordNum only.
            Dim results() As Object = Me.Invoke("GetMagazineTabRecordII", New Object() {RecordNum})
            ' Index 1 holds the magazine record.
            RecordBuff = CType(results(1),MAGAZINETABLEII)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Outputs are assigned before retval is returned.
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Starts the read with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetMagazineTabRecordIIAsync(ByVal RecordNum As UInteger)
            Me.GetMagazineTabRecordIIAsync(RecordNum, Nothing)
        End Sub
        
        Public Overloads Sub GetMagazineTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal userState As Object)
            ' Builds the magazine read callback once per instance.
            If (Me.GetMagazineTabRecordIIOperationCompleted Is Nothing) Then
                Me.GetMagazineTabRecordIIOperationCompleted = AddressOf Me.OnGetMagazineTabRecordIIOperationCompleted
            End If
            ' Result delivery happens through GetMagazineTabRecordIICompleted.
            Me.InvokeAsync("GetMagazineTabRecordII", New Object() {RecordNum}, Me.GetMagazineTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the completed event only when it has handlers.
        ''' </summary>
        Private Sub OnGetMagazineTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMagazineTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four-element read layout.
                RaiseEvent GetMagazineTabRecordIICompleted(Me, New GetMagazineTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Magazine record write; reply carries retval and the two error codes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetMagazineTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetMagazineTabRecordII(ByVal RecordNum As UInteger, ByVal RecordBuff As MAGAZINETABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Parameter order RecordNum, RecordBuff must be kept.
            Dim results() As Object = Me.Invoke("SetMagazineTabRecordII", New Object() {RecordNum, RecordBuff})
            ' Error codes at 1 and 2 because the record is not echoed back.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        ''' <summary>
        ''' Overload supplying Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetMagazineTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As MAGAZINETABLEII)
            Me.SetMagazineTabRecordIIAsync(RecordNum, RecordBuff, Nothing)
        End Sub
        
        Public Overloads Sub SetMagazineTabRecordIIAsync(ByVal RecordNum As UInteger, ByVal RecordBuff As MAGAZINETABLEII, ByVal userState As Object)
            ' Lazy, single creation of the magazine write callback.
            If (Me.SetMagazineTabRecordIIOperationCompleted Is Nothing) Then
                Me.SetMagazineTabRecordIIOperationCompleted = AddressOf Me.OnSetMagazineTabRecordIIOperationCompleted
            End If
            ' Same argument order as SetMagazineTabRecordII; the call returns before the reply
            ' arrives.
            Me.InvokeAsync("SetMagazineTabRecordII", New Object() {RecordNum, RecordBuff}, Me.SetMagazineTabRecordIIOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for magazine record writes, the last async operation here.
        ''' </summary>
        Private Sub OnSetMagazineTabRecordIIOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetMagazineTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState reach SetMagazineTabRecordIICompleted
                ' subscribers unchanged.
                RaiseEvent SetMagazineTabRecordIICompleted(Me, New SetMagazineTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
