' Client-side proxy calls for a SOAP service in the urn:OPENcontrol namespace, built on
' SoapHttpClientProtocol. Each operation has three parts. The synchronous function packs its
' by-value inputs into an object array and calls Invoke, which blocks for the reply; it then
' copies the returned array back, with slot 0 as the UShort retval and later slots filling the
' ByRef outputs in signature order. The async starter lazily caches a completion delegate and
' passes it to InvokeAsync. The private handler turns the finished call into an operation-specific
' completed event. Every operation reports a status through ErrClass and ErrNum next to its return
' value.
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
        ''' Runs when an asynchronous LoadPTech call finishes. The argument arrives typed as Object
        ''' because it comes through a generic callback, so it is cast back to
        ''' InvokeCompletedEventArgs before use.
        ''' </summary>
        Private Sub OnLoadPTechOperationCompleted(ByVal arg As Object)
            ' LoadPTechCompletedEvent is the backing delegate Visual Basic generates for the
            ' LoadPTechCompleted event. It is Nothing until a handler is attached, so with no
            ' subscribers the outcome is dropped without building event args.
            If (Not (Me.LoadPTechCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. A failed call
                ' therefore still raises the event with Error set instead of throwing here, and
                ' the caller's userState lets a handler tell overlapping calls apart.
                RaiseEvent LoadPTechCompleted(Me, New LoadPTechCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetMarkerInfo-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMarkerInfo(ByVal Process As UShort, ByVal Request As Byte, ByRef MarkerInfo As MARKERINFO, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only Process and Request go into the request. MarkerInfo, ErrClass and ErrNum are
            ' outputs filled from the GetMarkerInfo-R reply. If the service answers with an error
            ' response, Invoke throws SoapException and the ByRef arguments keep the values they
            ' had on entry.
            Dim results() As Object = Me.Invoke("GetMarkerInfo", New Object() {Process, Request})
            ' The slot indices follow the order of the ByRef parameters in the signature. Any
            ' change to that parameter order must be matched here, or values land in the wrong
            ' outputs.
            MarkerInfo = CType(results(1),MARKERINFO)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Example: a reply with retval 0, ErrClass 0 and ErrNum 0 gives results {0,
            ' MarkerInfo, 0, 0}. The three outputs are written first, then 0 is returned.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetMarkerInfoAsync(ByVal Process As UShort, ByVal Request As Byte)
            ' Passes Nothing as user state, so a completion handler cannot tell this call apart
            ' from other GetMarkerInfo calls started the same way.
            Me.GetMarkerInfoAsync(Process, Request, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMarkerInfoAsync(ByVal Process As UShort, ByVal Request As Byte, ByVal userState As Object)
            ' The callback delegate is created on first use and kept in this field, so later async
            ' calls reuse the same instance instead of allocating a new one each time.
            If (Me.GetMarkerInfoOperationCompleted Is Nothing) Then
                Me.GetMarkerInfoOperationCompleted = AddressOf Me.OnGetMarkerInfoOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply arrives, the base class calls the cached
            ' delegate with the outcome and this userState, posting it through the synchronization
            ' context captured at this call, so on a UI thread the handler runs on that thread.
            Me.InvokeAsync("GetMarkerInfo", New Object() {Process, Request}, Me.GetMarkerInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for GetMarkerInfoAsync, reached only through the delegate cached in
        ''' GetMarkerInfoOperationCompleted.
        ''' </summary>
        Private Sub OnGetMarkerInfoOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached to GetMarkerInfoCompleted; the reply
            ' is then discarded.
            If (Not (Me.GetMarkerInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array keeps the same slot layout the synchronous GetMarkerInfo
                ' reads: retval, MarkerInfo, ErrClass, ErrNum.
                RaiseEvent GetMarkerInfoCompleted(Me, New GetMarkerInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ManagePartProgram-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ManagePartProgram(ByVal Process As UShort, ByVal Mode As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PPPath As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef ErrString() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Process, Mode and PPPath are sent in that order. PPPath is marked nullable, so
            ' passing Nothing sends an explicit nil element instead of leaving the element out.
            ' Mode is passed through as given.
            Dim results() As Object = Me.Invoke("ManagePartProgram", New Object() {Process, Mode, PPPath})
            ' ErrString is decoded from base64 into a byte array. If the reply marks it nil, the
            ' cast yields Nothing, so check for that before reading its length.
            ErrString = CType(results(1),Byte())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Example: a reply holding retval 1, an empty ErrString, ErrClass 3 and ErrNum 5 sets
            ' ErrString to a zero-length array, ErrClass to 3 and ErrNum to 5, then returns 1.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ManagePartProgramAsync(ByVal Process As UShort, ByVal Mode As UShort, ByVal PPPath As String)
            ' Forwards with Nothing as user state, so every call made through this overload looks
            ' the same to the completed handler.
            Me.ManagePartProgramAsync(Process, Mode, PPPath, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ManagePartProgramAsync(ByVal Process As UShort, ByVal Mode As UShort, ByVal PPPath As String, ByVal userState As Object)
            ' The delegate is cached here for reuse across all ManagePartProgramAsync calls on
            ' this proxy instance.
            If (Me.ManagePartProgramOperationCompleted Is Nothing) Then
                Me.ManagePartProgramOperationCompleted = AddressOf Me.OnManagePartProgramOperationCompleted
            End If
            ' The request array must match the synchronous version exactly, because both target
            ' the same ManagePartProgram operation and its parameter layout.
            Me.InvokeAsync("ManagePartProgram", New Object() {Process, Mode, PPPath}, Me.ManagePartProgramOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for ManagePartProgramAsync, invoked by the base class once the reply
        ''' or an error is available.
        ''' </summary>
        Private Sub OnManagePartProgramOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing delegate so that event args are only built when someone
            ' is listening.
            If (Not (Me.ManagePartProgramCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed along unchanged, so handlers must
                ' inspect Error themselves instead of relying on an exception at this point.
                RaiseEvent ManagePartProgramCompleted(Me, New ManagePartProgramCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSWriteRecord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSWriteRecord(ByVal FileID As UShort, ByVal Transaction As UShort, ByVal RecordLen As UInteger, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal Record() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' FileID, Transaction, RecordLen and Record are sent as four separate elements.
            ' Nothing here compares RecordLen with Record.Length, so both go out exactly as given.
            ' A nil Record is allowed because the element is nullable.
            Dim results() As Object = Me.Invoke("LogFSWriteRecord", New Object() {FileID, Transaction, RecordLen, Record})
            ' The reply carries no data payload, so ErrClass and ErrNum sit at slots 1 and 2, one
            ' position earlier than in operations that also return data.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Example: a reply of retval 0, ErrClass 0, ErrNum 0 gives a three-slot results array
            ' {0, 0, 0}.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSWriteRecordAsync(ByVal FileID As UShort, ByVal Transaction As UShort, ByVal RecordLen As UInteger, ByVal Record() As Byte)
            ' Forwards with no user state; use the five-argument overload when several writes may
            ' be in flight and the handler has to match each reply to its record.
            Me.LogFSWriteRecordAsync(FileID, Transaction, RecordLen, Record, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSWriteRecordAsync(ByVal FileID As UShort, ByVal Transaction As UShort, ByVal RecordLen As UInteger, ByVal Record() As Byte, ByVal userState As Object)
            ' Cached on first use so each LogFSWriteRecordAsync call shares one callback delegate.
            If (Me.LogFSWriteRecordOperationCompleted Is Nothing) Then
                Me.LogFSWriteRecordOperationCompleted = AddressOf Me.OnLogFSWriteRecordOperationCompleted
            End If
            ' Arguments are listed in the same order as in the synchronous call so the serializer
            ' emits the same request element.
            Me.InvokeAsync("LogFSWriteRecord", New Object() {FileID, Transaction, RecordLen, Record}, Me.LogFSWriteRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the finished LogFSWriteRecord call from the base class and turns it into the
        ''' public completed event.
        ''' </summary>
        Private Sub OnLogFSWriteRecordOperationCompleted(ByVal arg As Object)
            ' When no subscriber is attached, the completion is silently ignored.
            If (Not (Me.LogFSWriteRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array here holds three slots, retval, ErrClass and ErrNum, matching
                ' the synchronous read order.
                RaiseEvent LogFSWriteRecordCompleted(Me, New LogFSWriteRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSReadRecord-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSReadRecord(ByVal FileID As UShort, ByVal Transaction As UShort, ByVal RecordLen As UInteger, ByRef DataSize As UInteger, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef Record() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' RecordLen is an input, while DataSize and Record are outputs that are not sent. The
            ' reply yields five slots: retval, DataSize, Record, ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("LogFSReadRecord", New Object() {FileID, Transaction, RecordLen})
            DataSize = CType(results(1),UInteger)
            ' The length of Record comes from the decoded reply, not from RecordLen. It may be
            ' Nothing when the element is nil, so check before indexing.
            Record = CType(results(2),Byte())
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            ' Example: a reply of retval 0, DataSize 4, a four-byte Record, ErrClass 0 and ErrNum
            ' 0 sets DataSize to 4 and Record to those four bytes, then returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSReadRecordAsync(ByVal FileID As UShort, ByVal Transaction As UShort, ByVal RecordLen As UInteger)
            ' Shorthand overload that supplies Nothing as user state.
            Me.LogFSReadRecordAsync(FileID, Transaction, RecordLen, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSReadRecordAsync(ByVal FileID As UShort, ByVal Transaction As UShort, ByVal RecordLen As UInteger, ByVal userState As Object)
            ' Delegate creation happens only the first time; later calls find the field already
            ' set and skip this assignment.
            If (Me.LogFSReadRecordOperationCompleted Is Nothing) Then
                Me.LogFSReadRecordOperationCompleted = AddressOf Me.OnLogFSReadRecordOperationCompleted
            End If
            ' Only the three inputs are sent. The output parameters of the synchronous form have
            ' no counterpart here and reach the caller through the completed event instead.
            Me.InvokeAsync("LogFSReadRecord", New Object() {FileID, Transaction, RecordLen}, Me.LogFSReadRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked by the base class when the LogFSReadRecord reply, a cancellation or an error
        ''' arrives.
        ''' </summary>
        Private Sub OnLogFSReadRecordOperationCompleted(ByVal arg As Object)
            ' Guards on the backing delegate so event args are only allocated for an attached
            ' handler.
            If (Not (Me.LogFSReadRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results keeps the five-slot layout read by the synchronous LogFSReadRecord.
                RaiseEvent LogFSReadRecordCompleted(Me, New LogFSReadRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadRemapDefinitions-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadRemapDefinitions(ByVal ArraySize As Integer, ByVal Type As Integer, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Array() As REMAPDEF, ByRef DefinitionsCnt As Integer, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' ArraySize and Type are sent. Array is ByRef but is not part of the request, so any
            ' array the caller passes in is ignored and replaced by the deserialized one.
            Dim results() As Object = Me.Invoke("ReadRemapDefinitions", New Object() {ArraySize, Type})
            ' Items arrive as repeated item elements. A nil array becomes Nothing, so callers
            ' should handle both Nothing and a zero-length array before iterating.
            Array = CType(results(1),REMAPDEF())
            ' DefinitionsCnt is a separate value taken from the reply, not computed from
            ' Array.Length.
            DefinitionsCnt = CType(results(2),Integer)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            ' Example: a reply with retval 0, two items, DefinitionsCnt 2, ErrClass 0 and ErrNum 0
            ' leaves Array with two entries and DefinitionsCnt at 2, then returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadRemapDefinitionsAsync(ByVal ArraySize As Integer, ByVal Type As Integer)
            ' Forwards with Nothing as user state.
            Me.ReadRemapDefinitionsAsync(ArraySize, Type, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadRemapDefinitionsAsync(ByVal ArraySize As Integer, ByVal Type As Integer, ByVal userState As Object)
            ' The callback is built once per proxy instance and reused by every later
            ' ReadRemapDefinitionsAsync call.
            If (Me.ReadRemapDefinitionsOperationCompleted Is Nothing) Then
                Me.ReadRemapDefinitionsOperationCompleted = AddressOf Me.OnReadRemapDefinitionsOperationCompleted
            End If
            ' Sends ArraySize and Type in the same order as the synchronous call.
            Me.InvokeAsync("ReadRemapDefinitions", New Object() {ArraySize, Type}, Me.ReadRemapDefinitionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for ReadRemapDefinitionsAsync.
        ''' </summary>
        Private Sub OnReadRemapDefinitionsOperationCompleted(ByVal arg As Object)
            ' Nothing happens here when ReadRemapDefinitionsCompleted has no handler.
            If (Not (Me.ReadRemapDefinitionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries retval, the REMAPDEF array, DefinitionsCnt, ErrClass and ErrNum,
                ' in that slot order.
                RaiseEvent ReadRemapDefinitionsCompleted(Me, New ReadRemapDefinitionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="WriteRemapDefinitions-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteRemapDefinitions(ByVal ArraySize As Integer, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal [Array]() As REMAPDEF, ByVal Type As Integer, ByVal Mode As Integer, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The name [Array] is bracketed so it is read as this parameter, not as the Array
            ' type. It is sent as input, after ArraySize and before Type and Mode, and a nil array
            ' is allowed because the element is nullable.
            Dim results() As Object = Me.Invoke("WriteRemapDefinitions", New Object() {ArraySize, [Array], Type, Mode})
            ' With no data returned, only ErrClass and ErrNum follow retval.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Example: a reply of retval 0, ErrClass 0, ErrNum 0 gives results {0, 0, 0}, so 0 is
            ' returned.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteRemapDefinitionsAsync(ByVal ArraySize As Integer, ByVal [Array]() As REMAPDEF, ByVal Type As Integer, ByVal Mode As Integer)
            ' Supplies Nothing as user state to the full overload.
            Me.WriteRemapDefinitionsAsync(ArraySize, [Array], Type, Mode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteRemapDefinitionsAsync(ByVal ArraySize As Integer, ByVal [Array]() As REMAPDEF, ByVal Type As Integer, ByVal Mode As Integer, ByVal userState As Object)
            ' The delegate is cached after the first call and reused afterwards.
            If (Me.WriteRemapDefinitionsOperationCompleted Is Nothing) Then
                Me.WriteRemapDefinitionsOperationCompleted = AddressOf Me.OnWriteRemapDefinitionsOperationCompleted
            End If
            ' The request order ArraySize, [Array], Type, Mode must match the synchronous form.
            Me.InvokeAsync("WriteRemapDefinitions", New Object() {ArraySize, [Array], Type, Mode}, Me.WriteRemapDefinitionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked by the base class once WriteRemapDefinitions completes, fails or is cancelled.
        ''' </summary>
        Private Sub OnWriteRemapDefinitionsOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler is attached.
            If (Not (Me.WriteRemapDefinitionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the three-slot Results together with the Error, Cancelled and UserState
                ' values.
                RaiseEvent WriteRemapDefinitionsCompleted(Me, New WriteRemapDefinitionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetServoPar-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServoPar(ByVal AxisId As UShort, ByVal ParId As UShort, ByRef Value As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' AxisId and ParId select what is read. Value is ByRef only and is not sent; it is
            ' overwritten from the reply.
            Dim results() As Object = Me.Invoke("GetServoPar", New Object() {AxisId, ParId})
            ' Value is written whatever ErrClass and ErrNum hold, so read it together with those
            ' outputs.
            Value = CType(results(1),Double)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Example: a reply of retval 0, Value 1.5, ErrClass 0 and ErrNum 0 sets Value to 1.5
            ' and returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetServoParAsync(ByVal AxisId As UShort, ByVal ParId As UShort)
            ' Forwards with Nothing as user state.
            Me.GetServoParAsync(AxisId, ParId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetServoParAsync(ByVal AxisId As UShort, ByVal ParId As UShort, ByVal userState As Object)
            ' Builds the GetServoPar callback delegate once and reuses it afterwards.
            If (Me.GetServoParOperationCompleted Is Nothing) Then
                Me.GetServoParOperationCompleted = AddressOf Me.OnGetServoParOperationCompleted
            End If
            ' Only the two identifiers are sent, matching the synchronous call.
            Me.InvokeAsync("GetServoPar", New Object() {AxisId, ParId}, Me.GetServoParOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for GetServoParAsync.
        ''' </summary>
        Private Sub OnGetServoParOperationCompleted(ByVal arg As Object)
            ' Returns without raising anything if GetServoParCompleted has no handler.
            If (Not (Me.GetServoParCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results follows the synchronous layout: retval, Value, ErrClass, ErrNum.
                RaiseEvent GetServoParCompleted(Me, New GetServoParCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetServoPar-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetServoPar(ByVal AxisId As UShort, ByVal ParId As UShort, ByVal Value As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Unlike GetServoPar, Value is sent here as the third request item, and nothing but
            ' status comes back.
            Dim results() As Object = Me.Invoke("SetServoPar", New Object() {AxisId, ParId, Value})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Example: a reply of retval 0, ErrClass 0, ErrNum 0 fills the two status outputs and
            ' returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetServoParAsync(ByVal AxisId As UShort, ByVal ParId As UShort, ByVal Value As Double)
            ' Forwards with Nothing as user state.
            Me.SetServoParAsync(AxisId, ParId, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetServoParAsync(ByVal AxisId As UShort, ByVal ParId As UShort, ByVal Value As Double, ByVal userState As Object)
            ' The delegate is cached on first use.
            If (Me.SetServoParOperationCompleted Is Nothing) Then
                Me.SetServoParOperationCompleted = AddressOf Me.OnSetServoParOperationCompleted
            End If
            ' Sends AxisId, ParId and Value in signature order.
            Me.InvokeAsync("SetServoPar", New Object() {AxisId, ParId, Value}, Me.SetServoParOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked by the base class when SetServoPar finishes.
        ''' </summary>
        Private Sub OnSetServoParOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the completion is discarded.
            If (Not (Me.SetServoParCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has three slots here, since no data comes back.
                RaiseEvent SetServoParCompleted(Me, New SetServoParCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetCNCRegKey-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCNCRegKey(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Key As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal SubKey As String, ByRef ValueLen As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef Value() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' ValueLen is ByRef and travels both ways: the caller's value is sent as the third
            ' request item, and the reply's value replaces it from slot 1. Key and SubKey are
            ' nullable, so Nothing is sent as nil.
            Dim results() As Object = Me.Invoke("GetCNCRegKey", New Object() {Key, SubKey, ValueLen})
            ' Example: passing 256 sends 256; a reply with ValueLen 12 leaves the variable at 12
            ' after the call.
            ValueLen = CType(results(1),Integer)
            ' Value holds raw bytes decoded from base64; no text decoding is applied here.
            Value = CType(results(2),Byte())
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            ' Five slots are read in all: retval, ValueLen, Value, ErrClass and ErrNum.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCNCRegKeyAsync(ByVal Key As String, ByVal SubKey As String, ByVal ValueLen As Integer)
            ' Forwards with Nothing as user state; ValueLen is sent but cannot be updated in place
            ' in the async form.
            Me.GetCNCRegKeyAsync(Key, SubKey, ValueLen, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCNCRegKeyAsync(ByVal Key As String, ByVal SubKey As String, ByVal ValueLen As Integer, ByVal userState As Object)
            ' The delegate is cached for reuse by later GetCNCRegKeyAsync calls.
            If (Me.GetCNCRegKeyOperationCompleted Is Nothing) Then
                Me.GetCNCRegKeyOperationCompleted = AddressOf Me.OnGetCNCRegKeyOperationCompleted
            End If
            ' Sends Key, SubKey and ValueLen, the same three items as the synchronous call.
            Me.InvokeAsync("GetCNCRegKey", New Object() {Key, SubKey, ValueLen}, Me.GetCNCRegKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for GetCNCRegKeyAsync.
        ''' </summary>
        Private Sub OnGetCNCRegKeyOperationCompleted(ByVal arg As Object)
            ' No event args are built when no handler is attached.
            If (Not (Me.GetCNCRegKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers find the returned ValueLen and Value in the Results array, not in the
                ' arguments they started the call with.
                RaiseEvent GetCNCRegKeyCompleted(Me, New GetCNCRegKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetSecurityData-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSecurityData(ByRef Data As SECURDATA, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is a zero-length array, so the request carries no parameters and
            ' all data comes back in the reply.
            Dim results() As Object = Me.Invoke("GetSecurityData", New Object(-1) {})
            ' Any SECURDATA the caller passed in is replaced by the deserialized one from slot 1.
            Data = CType(results(1),SECURDATA)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Example: a reply of retval 0, a SECURDATA element, ErrClass 0 and ErrNum 0 sets Data
            ' and returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSecurityDataAsync()
            ' Forwards with Nothing as user state.
            Me.GetSecurityDataAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSecurityDataAsync(ByVal userState As Object)
            ' Caches the callback delegate on the first asynchronous call.
            If (Me.GetSecurityDataOperationCompleted Is Nothing) Then
                Me.GetSecurityDataOperationCompleted = AddressOf Me.OnGetSecurityDataOperationCompleted
            End If
            ' Sends the same empty parameter array as the synchronous form.
            Me.InvokeAsync("GetSecurityData", New Object(-1) {}, Me.GetSecurityDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked by the base class when GetSecurityData completes.
        ''' </summary>
        Private Sub OnGetSecurityDataOperationCompleted(ByVal arg As Object)
            ' Skips the event entirely when there is no subscriber.
            If (Not (Me.GetSecurityDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries retval, SECURDATA, ErrClass and ErrNum.
                RaiseEvent GetSecurityDataCompleted(Me, New GetSecurityDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetSecurityData-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSecurityData(ByVal Data As SECURDATA, ByVal Flag As Boolean, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Data and Flag are sent in signature order, with Flag as an XML boolean.
            Dim results() As Object = Me.Invoke("SetSecurityData", New Object() {Data, Flag})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Example: a reply of retval 0, ErrClass 0, ErrNum 0 returns 0 with both status
            ' outputs at 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetSecurityDataAsync(ByVal Data As SECURDATA, ByVal Flag As Boolean)
            ' Forwards with Nothing as user state.
            Me.SetSecurityDataAsync(Data, Flag, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetSecurityDataAsync(ByVal Data As SECURDATA, ByVal Flag As Boolean, ByVal userState As Object)
            ' Builds the delegate once and keeps it for later calls.
            If (Me.SetSecurityDataOperationCompleted Is Nothing) Then
                Me.SetSecurityDataOperationCompleted = AddressOf Me.OnSetSecurityDataOperationCompleted
            End If
            ' Request content matches the synchronous SetSecurityData.
            Me.InvokeAsync("SetSecurityData", New Object() {Data, Flag}, Me.SetSecurityDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for SetSecurityDataAsync.
        ''' </summary>
        Private Sub OnSetSecurityDataOperationCompleted(ByVal arg As Object)
            ' Drops the completion if no handler is attached.
            If (Not (Me.SetSecurityDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has three slots here: retval, ErrClass and ErrNum.
                RaiseEvent SetSecurityDataCompleted(Me, New SetSecurityDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetIpAddress-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetIpAddress(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal IpAddress As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal SubNetMask As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal DefaultGateway As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Dns As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Wins As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Net As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' All six strings are nullable, so passing Nothing for any of them sends a nil
            ' element. Their text is passed on without any validation or formatting here.
            Dim results() As Object = Me.Invoke("SetIpAddress", New Object() {IpAddress, SubNetMask, DefaultGateway, Dns, Wins, Net})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' Example: a reply of retval 0, ErrClass 0, ErrNum 0 returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetIpAddressAsync(ByVal IpAddress As String, ByVal SubNetMask As String, ByVal DefaultGateway As String, ByVal Dns As String, ByVal Wins As String, ByVal Net As String)
            ' Forwards all six strings with Nothing as user state.
            Me.SetIpAddressAsync(IpAddress, SubNetMask, DefaultGateway, Dns, Wins, Net, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetIpAddressAsync(ByVal IpAddress As String, ByVal SubNetMask As String, ByVal DefaultGateway As String, ByVal Dns As String, ByVal Wins As String, ByVal Net As String, ByVal userState As Object)
            ' Caches the callback delegate on the first call.
            If (Me.SetIpAddressOperationCompleted Is Nothing) Then
                Me.SetIpAddressOperationCompleted = AddressOf Me.OnSetIpAddressOperationCompleted
            End If
            ' The six strings are sent in the same order as in the synchronous call.
            Me.InvokeAsync("SetIpAddress", New Object() {IpAddress, SubNetMask, DefaultGateway, Dns, Wins, Net}, Me.SetIpAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked by the base class when SetIpAddress completes.
        ''' </summary>
        Private Sub OnSetIpAddressOperationCompleted(ByVal arg As Object)
            ' Returns quietly when SetIpAddressCompleted has no subscriber.
            If (Not (Me.SetIpAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the three-slot status Results along with any Error.
                RaiseEvent SetIpAddressCompleted(Me, New SetIpAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetProcInInput-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcInInput(ByVal Process As UShort, ByRef ProcInfo As INPUTINFO, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only Process is sent. ProcInfo is not sent and is filled from slot 1 of the reply.
            Dim results() As Object = Me.Invoke("GetProcInInput", New Object() {Process})
            ProcInfo = CType(results(1),INPUTINFO)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Example: a reply of retval 0, an INPUTINFO element, ErrClass 0 and ErrNum 0 sets
            ' ProcInfo and returns 0.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProcInInputAsync(ByVal Process As UShort)
            ' Forwards with Nothing as user state, like the other short async overloads.
            Me.GetProcInInputAsync(Process, Nothing)
        End Sub
        
    End Class
    
End Namespace
