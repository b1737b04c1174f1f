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
        ''' Starts the GetProcInInput call and returns before any reply arrives. The outcome reaches
        ''' the caller only through the GetProcInInputCompleted event. Process is the only value in
        ''' the request array, and it sits in the same position as the operation's single input
        ''' parameter.
        ''' </summary>
        Public Overloads Sub GetProcInInputAsync(ByVal Process As UShort, ByVal userState As Object)
            ' The completion delegate is created on the first asynchronous call and reused for all
            ' later ones. Concurrent GetProcInInput calls share it and are told apart only by
            ' userState.
            If (Me.GetProcInInputOperationCompleted Is Nothing) Then
                ' AddressOf binds the delegate to this proxy instance. Completions of every
                ' GetProcInInput call made on this object therefore run
                ' OnGetProcInInputOperationCompleted on the same object.
                Me.GetProcInInputOperationCompleted = AddressOf Me.OnGetProcInInputOperationCompleted
            End If
            ' InvokeAsync returns at once. Completion is posted to the synchronization context
            ' that was current at call time, which is the UI thread when called from a Windows
            ' Forms control.
            Me.InvokeAsync("GetProcInInput", New Object() {Process}, Me.GetProcInInputOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each finished GetProcInInput call, whether it succeeded, faulted or was
        ''' cancelled. arg carries the outcome that InvokeAsync collected for that call.
        ''' </summary>
        Private Sub OnGetProcInInputOperationCompleted(ByVal arg As Object)
            ' GetProcInInputCompletedEvent is the event's hidden backing field. If no handler is
            ' attached, the result, including any error, is discarded without notice.
            If (Not (Me.GetProcInInputCompletedEvent) Is Nothing) Then
                ' This cast holds because InvokeAsync always passes InvokeCompletedEventArgs to
                ' its completion callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded unchanged. In the asynchronous path a SOAP
                ' fault reaches the handler here instead of being thrown to the caller.
                RaiseEvent GetProcInInputCompleted(Me, New GetProcInInputCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With the wrapped literal style, the request element is named after the operation in
        ''' urn:OPENcontrol. The response must use the element SndProcInpData-R, with the return
        ''' value in retval. If the service's element names differ from these attribute values,
        ''' deserialization of the response fails.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SndProcInpData-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SndProcInpData(ByVal Process As UShort, ByVal keyPressed As UShort, ByVal numData As UShort, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal arData() As Byte, ByVal arSize As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' results(0) is always the retval element, and the ByRef values follow in the order
            ' the response declares them. Indices 1 and 2 must follow that order. Reordering the
            ' parameters without changing the indices would swap ErrClass and ErrNum with no
            ' error, since both are UInteger.
            Dim results() As Object = Me.Invoke("SndProcInpData", New Object() {Process, keyPressed, numData, arData, arSize})
            ' The ByRef outputs are assigned only after Invoke has returned. If Invoke throws, for
            ' example on a SOAP fault or a network failure, the caller's ErrClass and ErrNum keep
            ' the values they had before the call.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Nothing here raises an exception for a nonzero status. The retval status, ErrClass
            ' and ErrNum all come back as plain numbers, and the caller decides what they mean.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState, so the call cannot later be picked out for
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub SndProcInpDataAsync(ByVal Process As UShort, ByVal keyPressed As UShort, ByVal numData As UShort, ByVal arData() As Byte, ByVal arSize As UShort)
            ' Forwards the five data values unchanged to the full overload, so both overloads
            ' share one completion delegate and one event.
            Me.SndProcInpDataAsync(Process, keyPressed, numData, arData, arSize, Nothing)
        End Sub
        
        ''' <summary>
        ''' This overload carries no serialization attributes of its own. InvokeAsync finds the
        ''' attributed SndProcInpData method by name and uses its settings, so arData is still sent
        ''' as base64. arSize is sent as its own number and is not derived from arData here. For
        ''' example, a 4-byte array sent with arSize 4 carries those four bytes plus the value 4.
        ''' </summary>
        Public Overloads Sub SndProcInpDataAsync(ByVal Process As UShort, ByVal keyPressed As UShort, ByVal numData As UShort, ByVal arData() As Byte, ByVal arSize As UShort, ByVal userState As Object)
            ' The delegate is built the first time this overload runs and kept in a field, so
            ' later SndProcInpData calls reuse it instead of creating a new one.
            If (Me.SndProcInpDataOperationCompleted Is Nothing) Then
                Me.SndProcInpDataOperationCompleted = AddressOf Me.OnSndProcInpDataOperationCompleted
            End If
            ' The name string must match the synchronous method's name exactly, because that is
            ' how InvokeAsync finds the method's SOAP settings. The argument array must match that
            ' method's input parameters in count and order.
            Me.InvokeAsync("SndProcInpData", New Object() {Process, keyPressed, numData, arData, arSize}, Me.SndProcInpDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Works like the GetProcInInput handler. The results array is passed whole to
        ''' SndProcInpDataCompletedEventArgs, so it has the same slots the synchronous method reads:
        ''' retval at 0, ErrClass at 1 and ErrNum at 2.
        ''' </summary>
        Private Sub OnSndProcInpDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SndProcInpDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A handler should check Error and Cancelled before it relies on any result
                ' values, because a faulted or cancelled call produced no normal response.
                RaiseEvent SndProcInpDataCompleted(Me, New SndProcInpDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same wrapped literal binding as the other operations. The response element is
        ''' GetPartProgramLinesEx-R, and the XmlSerializer reads its members into the results array
        ''' that the method below indexes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetPartProgramLinesEx-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPartProgramLinesEx(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine1() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine2() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine3() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine4() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine5() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine6() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine7() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef PPLine8() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only ProcNum goes into the request. The eight PPLine arguments are ByRef outputs
            ' that are overwritten and never sent. The results layout is retval at 0, lines at 1
            ' to 8, ErrClass at 9 and ErrNum at 10.
            Dim results() As Object = Me.Invoke("GetPartProgramLinesEx", New Object() {ProcNum})
            ' Each line is returned as decoded base64 bytes with no text conversion here. Because
            ' the element is nullable, a nil line leaves that array as Nothing, so check each
            ' array before decoding it.
            PPLine1 = CType(results(1),Byte())
            ' The lines are read strictly by position. Shifting any index by one would hand the
            ' caller the neighbouring line without any error, because every slot from 1 to 8 has
            ' the same Byte() type.
            PPLine2 = CType(results(2),Byte())
            PPLine3 = CType(results(3),Byte())
            PPLine4 = CType(results(4),Byte())
            PPLine5 = CType(results(5),Byte())
            PPLine6 = CType(results(6),Byte())
            PPLine7 = CType(results(7),Byte())
            PPLine8 = CType(results(8),Byte())
            ' ErrClass and ErrNum come after all eight lines, so adding or removing a line
            ' parameter would shift both of these indices as well.
            ErrClass = CType(results(9),UInteger)
            ErrNum = CType(results(10),UInteger)
            ' Arrays the caller passed in for PPLine1 to PPLine8 are not filled in place. The
            ' variables now point to new arrays or to Nothing, and the caller's original arrays
            ' are left unchanged.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing. Such a call cannot be singled out later, because the
        ''' completion handler tells concurrent calls apart only by userState.
        ''' </summary>
        Public Overloads Sub GetPartProgramLinesExAsync(ByVal ProcNum As UShort)
            Me.GetPartProgramLinesExAsync(ProcNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends only ProcNum, just like the synchronous call. With no ByRef parameters here, the
        ''' eight lines and the error values reach the caller only through
        ''' GetPartProgramLinesExCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetPartProgramLinesExAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            ' Creates the completion delegate once and keeps it. All GetPartProgramLinesEx async
            ' calls on this proxy share it.
            If (Me.GetPartProgramLinesExOperationCompleted Is Nothing) Then
                Me.GetPartProgramLinesExOperationCompleted = AddressOf Me.OnGetPartProgramLinesExOperationCompleted
            End If
            ' The one-element argument array matches the single input of GetPartProgramLinesEx.
            ' Adding a request parameter would mean changing this array and the synchronous call
            ' together.
            Me.InvokeAsync("GetPartProgramLinesEx", New Object() {ProcNum}, Me.GetPartProgramLinesExOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Without a subscriber, the outcome of the call is dropped. With one, the whole results
        ''' array is passed to the event args in the same eleven-slot layout the synchronous method
        ''' reads.
        ''' </summary>
        Private Sub OnGetPartProgramLinesExOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPartProgramLinesExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPartProgramLinesExCompleted(Me, New GetPartProgramLinesExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' MdiString is marked nullable, so Nothing is sent as an xsi:nil element rather than being
        ''' left out of the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetMdiStringEx-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetMdiStringEx(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal MdiString As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The string is sent unchanged, with no length or content check here.
            Dim results() As Object = Me.Invoke("SetMdiStringEx", New Object() {ProcNum, MdiString})
            ' The response for SetMdiStringEx carries only status values: retval at 0, ErrClass at
            ' 1 and ErrNum at 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' The caller finds out whether the string was accepted only from this retval and the
            ' two error values. No exception is raised here for a rejected string.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards ProcNum and MdiString unchanged, with userState Nothing.
        ''' </summary>
        Public Overloads Sub SetMdiStringExAsync(ByVal ProcNum As UShort, ByVal MdiString As String)
            Me.SetMdiStringExAsync(ProcNum, MdiString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the nullable MdiString setting of the synchronous method, so Nothing is sent as nil
        ''' here too.
        ''' </summary>
        Public Overloads Sub SetMdiStringExAsync(ByVal ProcNum As UShort, ByVal MdiString As String, ByVal userState As Object)
            If (Me.SetMdiStringExOperationCompleted Is Nothing) Then
                Me.SetMdiStringExOperationCompleted = AddressOf Me.OnSetMdiStringExOperationCompleted
            End If
            ' ProcNum comes before MdiString, matching the order of the synchronous method's
            ' parameters.
            Me.InvokeAsync("SetMdiStringEx", New Object() {ProcNum, MdiString}, Me.SetMdiStringExOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the results to SetMdiStringExCompletedEventArgs only when a handler is attached.
        ''' Otherwise the call's status values, and any error, go nowhere.
        ''' </summary>
        Private Sub OnSetMdiStringExOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetMdiStringExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetMdiStringExCompleted(Me, New SetMdiStringExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response element is GetExpireData-R. It holds retval and five output values that map
        ''' to results slots 0 to 5.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetExpireData-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpireData(ByRef Day As UShort, ByRef Month As UShort, ByRef Year As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is a zero-length array, because an upper bound of -1 means no
            ' elements. This matches an operation with no input parameters.
            Dim results() As Object = Me.Invoke("GetExpireData", New Object(-1) {})
            ' If a results slot is Nothing, CType to UShort gives 0 instead of throwing. A missing
            ' Day, Month or Year therefore reads as 0.
            Day = CType(results(1),UShort)
            ' Month and Year occupy slots 2 and 3, straight after Day, in the order of the ByRef
            ' parameters.
            Month = CType(results(2),UShort)
            Year = CType(results(3),UShort)
            ' Because three date fields come first, ErrClass sits at index 4 here, not at 1 as in
            ' operations without outputs.
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            ' retval is still at index 0 even though it is the last value read.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing to the one-argument overload.
        ''' </summary>
        Public Overloads Sub GetExpireDataAsync()
            Me.GetExpireDataAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetExpireDataAsync(ByVal userState As Object)
            If (Me.GetExpireDataOperationCompleted Is Nothing) Then
                ' Lazily creates the shared completion delegate, as the other async methods do.
                Me.GetExpireDataOperationCompleted = AddressOf Me.OnGetExpireDataOperationCompleted
            End If
            ' The asynchronous overloads have no ByRef parameters. Day, Month and Year reach the
            ' caller only through GetExpireDataCompletedEventArgs.
            Me.InvokeAsync("GetExpireData", New Object(-1) {}, Me.GetExpireDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetExpireDataCompleted with the full results array, so the date parts are read
        ''' from the same slots 1 to 3 that the synchronous method uses.
        ''' </summary>
        Private Sub OnGetExpireDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExpireDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExpireDataCompleted(Me, New GetExpireDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response element is GetRemainingTime-R. It holds retval, remTime, ErrClass and
        ''' ErrNum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetRemainingTime-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRemainingTime(ByRef remTime As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' GetRemainingTime takes no input, so the request body is an empty wrapper element.
            Dim results() As Object = Me.Invoke("GetRemainingTime", New Object(-1) {})
            ' remTime is a 64-bit Long. It is passed to the caller without any unit conversion.
            remTime = CType(results(1),Long)
            ' With a single output before them, ErrClass and ErrNum sit at 2 and 3.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' If the results slot for remTime is Nothing, the CType above yields 0. A missing
            ' remTime therefore reads the same as a remaining time of zero.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetRemainingTimeAsync()
            Me.GetRemainingTimeAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetRemainingTimeAsync(ByVal userState As Object)
            If (Me.GetRemainingTimeOperationCompleted Is Nothing) Then
                Me.GetRemainingTimeOperationCompleted = AddressOf Me.OnGetRemainingTimeOperationCompleted
            End If
            ' Uses the same empty argument array as the synchronous call. The remaining time
            ' arrives later in GetRemainingTimeCompletedEventArgs.
            Me.InvokeAsync("GetRemainingTime", New Object(-1) {}, Me.GetRemainingTimeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRemainingTimeCompleted only when a handler is attached, passing along Error
        ''' and Cancelled unchanged.
        ''' </summary>
        Private Sub OnGetRemainingTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRemainingTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRemainingTimeCompleted(Me, New GetRemainingTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' keyUser is read as an array element that may be nil, with children named item. Each item
        ''' is non-nullable, so each one is a string rather than an explicit nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GenerateUserKey-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateUserKey(<System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef keyUser() As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' keyUser is ByRef only so that it can return a value. Its incoming contents are never
            ' put in the request, which is empty.
            Dim results() As Object = Me.Invoke("GenerateUserKey", New Object(-1) {})
            ' keyUser is replaced by the deserialized array. A nil element yields Nothing and an
            ' empty element yields a zero-length array, so these two cases differ.
            keyUser = CType(results(1),String())
            ' ErrClass is at 2 and ErrNum at 3, following the single array output.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The keys and the status come back together, so a caller should check retval and the
            ' error values before it uses keyUser.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GenerateUserKeyAsync()
            Me.GenerateUserKeyAsync(Nothing)
        End Sub
        
        Public Overloads Sub GenerateUserKeyAsync(ByVal userState As Object)
            If (Me.GenerateUserKeyOperationCompleted Is Nothing) Then
                Me.GenerateUserKeyOperationCompleted = AddressOf Me.OnGenerateUserKeyOperationCompleted
            End If
            ' Passes an empty argument array because GenerateUserKey takes no input.
            Me.InvokeAsync("GenerateUserKey", New Object(-1) {}, Me.GenerateUserKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The String() result reaches the handler through GenerateUserKeyCompletedEventArgs in
        ''' slot 1, with the same Nothing-versus-empty distinction as the synchronous method.
        ''' </summary>
        Private Sub OnGenerateUserKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GenerateUserKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GenerateUserKeyCompleted(Me, New GenerateUserKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OEMKey is marked nullable, so Nothing is sent as an xsi:nil element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteActivationKey-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteActivationKey(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal OEMKey As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' OEMKey is the only request value. The string goes through unchanged, with no format
            ' check here.
            Dim results() As Object = Me.Invoke("WriteActivationKey", New Object() {OEMKey})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' The write reports success or failure only through retval, ErrClass and ErrNum.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards OEMKey with userState Nothing.
        ''' </summary>
        Public Overloads Sub WriteActivationKeyAsync(ByVal OEMKey As String)
            Me.WriteActivationKeyAsync(OEMKey, Nothing)
        End Sub
        
        Public Overloads Sub WriteActivationKeyAsync(ByVal OEMKey As String, ByVal userState As Object)
            If (Me.WriteActivationKeyOperationCompleted Is Nothing) Then
                Me.WriteActivationKeyOperationCompleted = AddressOf Me.OnWriteActivationKeyOperationCompleted
            End If
            ' InvokeAsync serializes OEMKey with the nullable setting of the synchronous
            ' WriteActivationKey method.
            Me.InvokeAsync("WriteActivationKey", New Object() {OEMKey}, Me.WriteActivationKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the status results to WriteActivationKeyCompletedEventArgs when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnWriteActivationKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteActivationKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WriteActivationKeyCompleted(Me, New WriteActivationKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' EventData is a nullable array of MONCUSTOMEVENTINFO whose items are named item and are
        ''' never nil. MaxEvents is the only input.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetAvailableCustomEvents-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableCustomEvents(ByVal MaxEvents As UShort, ByRef NumEvents As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef EventData() As MONCUSTOMEVENTINFO, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only MaxEvents is sent. NumEvents and EventData come back as separate response
            ' values, and nothing here checks that EventData.Length matches NumEvents.
            Dim results() As Object = Me.Invoke("GetAvailableCustomEvents", New Object() {MaxEvents})
            ' NumEvents is the count the server reports. It is a separate value from the length of
            ' the array read at index 2.
            NumEvents = CType(results(1),UShort)
            ' The array is nullable, so a nil response gives Nothing rather than an empty array.
            ' Callers must handle both.
            EventData = CType(results(2),MONCUSTOMEVENTINFO())
            ' ErrClass and ErrNum follow the count and the array, at indices 3 and 4.
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            ' For example, with MaxEvents 10 the server may report NumEvents 3 and send three
            ' items. EventData.Length is then 3, and nothing here pads the array to 10 or trims
            ' it.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards MaxEvents with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetAvailableCustomEventsAsync(ByVal MaxEvents As UShort)
            Me.GetAvailableCustomEventsAsync(MaxEvents, Nothing)
        End Sub
        
        Public Overloads Sub GetAvailableCustomEventsAsync(ByVal MaxEvents As UShort, ByVal userState As Object)
            If (Me.GetAvailableCustomEventsOperationCompleted Is Nothing) Then
                Me.GetAvailableCustomEventsOperationCompleted = AddressOf Me.OnGetAvailableCustomEventsOperationCompleted
            End If
            ' Only MaxEvents is sent. The count and the event array arrive through
            ' GetAvailableCustomEventsCompletedEventArgs.
            Me.InvokeAsync("GetAvailableCustomEvents", New Object() {MaxEvents}, Me.GetAvailableCustomEventsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The event args receive the same five-slot results array that the synchronous method
        ''' indexes.
        ''' </summary>
        Private Sub OnGetAvailableCustomEventsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableCustomEventsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAvailableCustomEventsCompleted(Me, New GetAvailableCustomEventsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Synchronized is sent as an XML boolean. The response carries retval, ChannelID, ErrClass
        ''' and ErrNum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonOpenChannel-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonOpenChannel(ByVal Synchronized As Boolean, ByRef ChannelID As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The ChannelID returned here is the handle that MonAddVariable, MonDeleteVariable,
            ' MonStartSampling and MonCloseChannel all take.
            Dim results() As Object = Me.Invoke("MonOpenChannel", New Object() {Synchronized})
            ' ChannelID is assigned only if Invoke returned. After a thrown exception, the
            ' caller's variable still holds its old value, which is not a channel handle.
            ChannelID = CType(results(1),UInteger)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Callers should treat ChannelID as usable only when retval and the error values
            ' report success. This method does not check that.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards Synchronized with userState Nothing.
        ''' </summary>
        Public Overloads Sub MonOpenChannelAsync(ByVal Synchronized As Boolean)
            Me.MonOpenChannelAsync(Synchronized, Nothing)
        End Sub
        
        Public Overloads Sub MonOpenChannelAsync(ByVal Synchronized As Boolean, ByVal userState As Object)
            If (Me.MonOpenChannelOperationCompleted Is Nothing) Then
                Me.MonOpenChannelOperationCompleted = AddressOf Me.OnMonOpenChannelOperationCompleted
            End If
            ' When called asynchronously, the new ChannelID is available only in
            ' MonOpenChannelCompletedEventArgs. The channel calls that follow must wait for that
            ' event.
            Me.InvokeAsync("MonOpenChannel", New Object() {Synchronized}, Me.MonOpenChannelOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises MonOpenChannelCompleted with the results array, which holds ChannelID at slot 1.
        ''' </summary>
        Private Sub OnMonOpenChannelOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonOpenChannelCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonOpenChannelCompleted(Me, New MonOpenChannelCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Closes the channel that MonOpenChannel returned. It is the last step in the channel
        ''' sequence after MonAddVariable and MonStartSampling.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonCloseChannel-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonCloseChannel(ByVal ChannelID As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only ChannelID is sent. Whether the channel still exists is decided by the server
            ' and reported through retval, ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("MonCloseChannel", New Object() {ChannelID})
            ' The response holds only status values at indices 1 and 2, after retval.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards ChannelID with userState Nothing.
        ''' </summary>
        Public Overloads Sub MonCloseChannelAsync(ByVal ChannelID As UInteger)
            Me.MonCloseChannelAsync(ChannelID, Nothing)
        End Sub
        
        Public Overloads Sub MonCloseChannelAsync(ByVal ChannelID As UInteger, ByVal userState As Object)
            If (Me.MonCloseChannelOperationCompleted Is Nothing) Then
                Me.MonCloseChannelOperationCompleted = AddressOf Me.OnMonCloseChannelOperationCompleted
            End If
            ' Sends the UInteger ChannelID as the only argument, just like the synchronous call.
            Me.InvokeAsync("MonCloseChannel", New Object() {ChannelID}, Me.MonCloseChannelOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises MonCloseChannelCompleted only when a handler is attached. Otherwise a failed
        ''' close goes unreported.
        ''' </summary>
        Private Sub OnMonCloseChannelOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonCloseChannelCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonCloseChannelCompleted(Me, New MonCloseChannelCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' VarDescr is a MONVARDESCR object. The XmlSerializer writes it as a nested element from
        ''' that type's public members, and it follows ChannelID in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonAddVariable-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonAddVariable(ByVal ChannelID As UInteger, ByVal VarDescr As MONVARDESCR, ByRef VariableID As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' ChannelID must come from an earlier MonOpenChannel. The order ChannelID then
            ' VarDescr matches the parameter order.
            Dim results() As Object = Me.Invoke("MonAddVariable", New Object() {ChannelID, VarDescr})
            ' The VariableID returned here is what MonDeleteVariable expects, together with the
            ' same ChannelID.
            VariableID = CType(results(1),UShort)
            ' ErrClass and ErrNum come after VariableID, at indices 2 and 3.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' VariableID is a UShort and ChannelID a UInteger. When these handles are passed on to
            ' other calls, they must keep their own types.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards ChannelID and VarDescr with userState Nothing.
        ''' </summary>
        Public Overloads Sub MonAddVariableAsync(ByVal ChannelID As UInteger, ByVal VarDescr As MONVARDESCR)
            Me.MonAddVariableAsync(ChannelID, VarDescr, Nothing)
        End Sub
        
        Public Overloads Sub MonAddVariableAsync(ByVal ChannelID As UInteger, ByVal VarDescr As MONVARDESCR, ByVal userState As Object)
            If (Me.MonAddVariableOperationCompleted Is Nothing) Then
                Me.MonAddVariableOperationCompleted = AddressOf Me.OnMonAddVariableOperationCompleted
            End If
            ' The VariableID from this call arrives only in MonAddVariableCompletedEventArgs, so
            ' deleting the variable must wait for that event.
            Me.InvokeAsync("MonAddVariable", New Object() {ChannelID, VarDescr}, Me.MonAddVariableOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the four-slot results array to MonAddVariableCompletedEventArgs when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnMonAddVariableOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonAddVariableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonAddVariableCompleted(Me, New MonAddVariableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes both handles, ChannelID first and VariableID second, and returns only status
        ''' values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonDeleteVariable-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonDeleteVariable(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The two handles must be sent in this order. Swapping them would put the values in
            ' the wrong request elements.
            Dim results() As Object = Me.Invoke("MonDeleteVariable", New Object() {ChannelID, VariableID})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' retval, ErrClass and ErrNum report whether the server found and removed the
            ' variable. Nothing here checks the handles.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards both handles with userState Nothing.
        ''' </summary>
        Public Overloads Sub MonDeleteVariableAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort)
            Me.MonDeleteVariableAsync(ChannelID, VariableID, Nothing)
        End Sub
        
        Public Overloads Sub MonDeleteVariableAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal userState As Object)
            If (Me.MonDeleteVariableOperationCompleted Is Nothing) Then
                Me.MonDeleteVariableOperationCompleted = AddressOf Me.OnMonDeleteVariableOperationCompleted
            End If
            ' Sends ChannelID then VariableID in the same order as the synchronous call.
            Me.InvokeAsync("MonDeleteVariable", New Object() {ChannelID, VariableID}, Me.MonDeleteVariableOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises MonDeleteVariableCompleted with the status results when a handler is attached.
        ''' </summary>
        Private Sub OnMonDeleteVariableOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonDeleteVariableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonDeleteVariableCompleted(Me, New MonDeleteVariableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only the channel handle. Variables should be added with MonAddVariable before this
        ''' call, because this call takes no list of variables.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonStartSampling-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonStartSampling(ByVal ChannelID As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only ChannelID is sent. The variables sampled are whatever MonAddVariable registered
            ' on that channel.
            Dim results() As Object = Me.Invoke("MonStartSampling", New Object() {ChannelID})
            ' The response holds only status values. Sampled data is not returned by this call.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState, so the call cannot later be picked out for
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub MonStartSamplingAsync(ByVal ChannelID As UInteger)
            ' Forwards ChannelID unchanged to the two-argument overload.
            Me.MonStartSamplingAsync(ChannelID, Nothing)
        End Sub
        
    End Class
    
End Namespace
