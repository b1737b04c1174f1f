' Client-side calls to a SOAP web service in the urn:OPENcontrol namespace. The calls read and
' write pocket table records, save and restore tables and backup memory, search a magazine for
' tools, and load a tool into a pocket. Each operation has a blocking function that sends its
' ByVal inputs through Invoke and unpacks the returned object array into a UShort status plus
' ByRef outputs. Each also has two Async overloads: they cache a completion delegate in a
' per-operation field and pass it to InvokeAsync, and a private On...OperationCompleted handler
' wraps the callback argument in typed event args and raises the operation's Completed event.
' Every synchronous call reports its outcome through the return value together with ErrClass and
' ErrNum.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The attribute selects document/literal wrapped SOAP. The request element carries the
        ''' method name in urn:OPENcontrol, the reply is read from the GetPocketTabRecordII-R
        ''' element, and the empty first argument sends an empty SOAPAction. If ResponseElementName
        ''' stops matching what the service sends, the reply cannot be deserialized.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetPocketTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPocketTabRecordII(ByVal MagazineNum As UShort, ByVal RecordNum As UInteger, ByRef RecordBuff As POCKETTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only the ByVal inputs go into the parameter array, in declaration order. Invoke
            ' finds this method's SOAP metadata by the name string, so the string must stay
            ' identical to the function name. A SOAP fault makes Invoke throw, and then none of
            ' the ByRef outputs below are assigned.
            Dim results() As Object = Me.Invoke("GetPocketTabRecordII", New Object() {MagazineNum, RecordNum})
            ' The response array always puts the retval element at index 0 and the ByRef outputs
            ' after it in parameter order. Here that gives four entries: retval, RecordBuff,
            ' ErrClass and ErrNum. Shifting an index would put a value into the wrong output.
            RecordBuff = CType(results(1),POCKETTABLEII)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The status is returned only after every ByRef output has been written, so a caller
            ' that gets here can read ErrClass and ErrNum whatever the status is.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state. The results then come only through the
        ''' GetPocketTabRecordIICompleted event, because an async call cannot fill ByRef parameters.
        ''' </summary>
        Public Overloads Sub GetPocketTabRecordIIAsync(ByVal MagazineNum As UShort, ByVal RecordNum As UInteger)
            Me.GetPocketTabRecordIIAsync(MagazineNum, RecordNum, Nothing)
        End Sub
        
        Public Overloads Sub GetPocketTabRecordIIAsync(ByVal MagazineNum As UShort, ByVal RecordNum As UInteger, ByVal userState As Object)
            ' The delegate is created on the first async call and stored in the field, so later
            ' calls reuse the same callback instead of building a new one each time.
            If (Me.GetPocketTabRecordIIOperationCompleted Is Nothing) Then
                Me.GetPocketTabRecordIIOperationCompleted = AddressOf Me.OnGetPocketTabRecordIIOperationCompleted
            End If
            ' InvokeAsync returns at once with the same two inputs the blocking version sends.
            ' When the reply or an error arrives, the cached delegate runs through the
            ' asynchronous operation created for this call, which on a UI thread means the handler
            ' runs on that thread.
            Me.InvokeAsync("GetPocketTabRecordII", New Object() {MagazineNum, RecordNum}, Me.GetPocketTabRecordIIOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPocketTabRecordIIOperationCompleted(ByVal arg As Object)
            ' The test reads the backing field of the GetPocketTabRecordIICompleted event, so no
            ' event args are built when no handler is attached.
            If (Not (Me.GetPocketTabRecordIICompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs that InvokeAsync passes to its callback. Its
                ' Results array has the same layout as the blocking call's (retval, RecordBuff,
                ' ErrClass, ErrNum), and Error or Cancelled tell a failure apart from a real
                ' result.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPocketTabRecordIICompleted(Me, New GetPocketTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped document/literal binding as the read call. Here the record travels in the
        ''' request and only the status comes back, in the SetPocketTabRecordII-R element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetPocketTabRecordII-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPocketTabRecordII(ByVal MagazineNum As UShort, ByVal RecordNum As UInteger, ByVal RecordBuff As POCKETTABLEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' RecordBuff is a ByVal input and is sent as the third request value after the
            ' magazine and record numbers. It is not an output here, unlike in
            ' GetPocketTabRecordII.
            Dim results() As Object = Me.Invoke("SetPocketTabRecordII", New Object() {MagazineNum, RecordNum, RecordBuff})
            ' Since no record comes back, the response array has only three entries: retval at 0,
            ' ErrClass at 1 and ErrNum at 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Sends the record without user state. Completion is reported only through
        ''' SetPocketTabRecordIICompleted.
        ''' </summary>
        Public Overloads Sub SetPocketTabRecordIIAsync(ByVal MagazineNum As UShort, ByVal RecordNum As UInteger, ByVal RecordBuff As POCKETTABLEII)
            Me.SetPocketTabRecordIIAsync(MagazineNum, RecordNum, RecordBuff, Nothing)
        End Sub
        
        Public Overloads Sub SetPocketTabRecordIIAsync(ByVal MagazineNum As UShort, ByVal RecordNum As UInteger, ByVal RecordBuff As POCKETTABLEII, ByVal userState As Object)
            ' Lazily caches the completion delegate in the same way as the other async paths in
            ' this class.
            If (Me.SetPocketTabRecordIIOperationCompleted Is Nothing) Then
                Me.SetPocketTabRecordIIOperationCompleted = AddressOf Me.OnSetPocketTabRecordIIOperationCompleted
            End If
            ' The request array must match the blocking call's order (magazine, record number,
            ' record) for the service to read the record into the right fields.
            Me.InvokeAsync("SetPocketTabRecordII", New Object() {MagazineNum, RecordNum, RecordBuff}, Me.SetPocketTabRecordIIOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPocketTabRecordIIOperationCompleted(ByVal arg As Object)
            ' The handler is skipped entirely when nothing is subscribed to
            ' SetPocketTabRecordIICompleted, so the result of that call is then discarded.
            If (Not (Me.SetPocketTabRecordIICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetPocketTabRecordIICompleted(Me, New SetPocketTabRecordIICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' IsNullable on LocalDir makes the serializer send a Nothing value as an explicit nil
        ''' element instead of leaving the element out of the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SaveTables-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveTables(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal LocalDir As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' LocalDir is the only input, so the request carries a single element and the response
            ' three: retval, ErrClass, ErrNum.
            Dim results() As Object = Me.Invoke("SaveTables", New Object() {LocalDir})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Single-argument form that forwards Nothing as user state to the full overload below.
        ''' </summary>
        Public Overloads Sub SaveTablesAsync(ByVal LocalDir As String)
            Me.SaveTablesAsync(LocalDir, Nothing)
        End Sub
        
        Public Overloads Sub SaveTablesAsync(ByVal LocalDir As String, ByVal userState As Object)
            ' Creates the SaveTables completion delegate only once per proxy instance.
            If (Me.SaveTablesOperationCompleted Is Nothing) Then
                Me.SaveTablesOperationCompleted = AddressOf Me.OnSaveTablesOperationCompleted
            End If
            ' LocalDir may be Nothing here as well; it is serialized the same nillable way as in
            ' the blocking call.
            Me.InvokeAsync("SaveTables", New Object() {LocalDir}, Me.SaveTablesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveTablesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveTablesCompletedEvent) Is Nothing) Then
                ' The Results array is handed to SaveTablesCompletedEventArgs unchanged, so the
                ' three-entry layout of the blocking call applies there too.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveTablesCompleted(Me, New SaveTablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding as SaveSingleTable below: a nillable directory string followed by a
        ''' TABLETYPEII value, replying in its own RestoreSingleTable-R element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="RestoreSingleTable-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RestoreSingleTable(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal LocalDir As String, ByVal TableType As TABLETYPEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The table type is sent as the second request element after the directory. Swapping
            ' them in the array would misalign the serialized parameters with the method
            ' signature.
            Dim results() As Object = Me.Invoke("RestoreSingleTable", New Object() {LocalDir, TableType})
            ' Only the status fields come back: retval at 0, then ErrClass and ErrNum.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with Nothing as user state.
        ''' </summary>
        Public Overloads Sub RestoreSingleTableAsync(ByVal LocalDir As String, ByVal TableType As TABLETYPEII)
            Me.RestoreSingleTableAsync(LocalDir, TableType, Nothing)
        End Sub
        
        Public Overloads Sub RestoreSingleTableAsync(ByVal LocalDir As String, ByVal TableType As TABLETYPEII, ByVal userState As Object)
            ' The delegate field is filled on the first asynchronous restore and reused
            ' afterwards.
            If (Me.RestoreSingleTableOperationCompleted Is Nothing) Then
                Me.RestoreSingleTableOperationCompleted = AddressOf Me.OnRestoreSingleTableOperationCompleted
            End If
            ' The argument order here must equal the blocking RestoreSingleTable call, because
            ' both use the same SOAP metadata looked up by name.
            Me.InvokeAsync("RestoreSingleTable", New Object() {LocalDir, TableType}, Me.RestoreSingleTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnRestoreSingleTableOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to RestoreSingleTableCompleted, the outcome of an async
            ' restore, including any Error, is not seen by anyone.
            If (Not (Me.RestoreSingleTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RestoreSingleTableCompleted(Me, New RestoreSingleTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Counterpart of RestoreSingleTable with the same inputs and outputs, bound to the
        ''' SaveSingleTable-R response element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SaveSingleTable-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveSingleTable(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal LocalDir As String, ByVal TableType As TABLETYPEII, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Directory first, table type second, which matches the parameter order in the
            ' signature.
            Dim results() As Object = Me.Invoke("SaveSingleTable", New Object() {LocalDir, TableType})
            ' The three-entry response gives ErrClass at 1 and ErrNum at 2, with retval at 0.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Passes Nothing for user state, so a handler cannot tell overlapping saves apart by
        ''' state.
        ''' </summary>
        Public Overloads Sub SaveSingleTableAsync(ByVal LocalDir As String, ByVal TableType As TABLETYPEII)
            Me.SaveSingleTableAsync(LocalDir, TableType, Nothing)
        End Sub
        
        Public Overloads Sub SaveSingleTableAsync(ByVal LocalDir As String, ByVal TableType As TABLETYPEII, ByVal userState As Object)
            ' Caches the SaveSingleTable callback in its own field, separate from the restore
            ' callback, so each operation raises only its own event.
            If (Me.SaveSingleTableOperationCompleted Is Nothing) Then
                Me.SaveSingleTableOperationCompleted = AddressOf Me.OnSaveSingleTableOperationCompleted
            End If
            ' Same two-element request array as the blocking save.
            Me.InvokeAsync("SaveSingleTable", New Object() {LocalDir, TableType}, Me.SaveSingleTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveSingleTableOperationCompleted(ByVal arg As Object)
            ' The event args are only built when SaveSingleTableCompleted has at least one
            ' handler.
            If (Not (Me.SaveSingleTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveSingleTableCompleted(Me, New SaveSingleTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' FileName is nillable, so Nothing is sent as a nil element. The reply is read from
        ''' SaveBackupMemory-R.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SaveBackupMemory-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveBackupMemory(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal FileName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' One input element. The reply contains only the status triple.
            Dim results() As Object = Me.Invoke("SaveBackupMemory", New Object() {FileName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Overload without user state, forwarding Nothing.
        ''' </summary>
        Public Overloads Sub SaveBackupMemoryAsync(ByVal FileName As String)
            Me.SaveBackupMemoryAsync(FileName, Nothing)
        End Sub
        
        Public Overloads Sub SaveBackupMemoryAsync(ByVal FileName As String, ByVal userState As Object)
            ' The backup-save callback is created once and stored for reuse.
            If (Me.SaveBackupMemoryOperationCompleted Is Nothing) Then
                Me.SaveBackupMemoryOperationCompleted = AddressOf Me.OnSaveBackupMemoryOperationCompleted
            End If
            ' FileName is the only request value, matching the blocking call.
            Me.InvokeAsync("SaveBackupMemory", New Object() {FileName}, Me.SaveBackupMemoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveBackupMemoryOperationCompleted(ByVal arg As Object)
            ' Raises SaveBackupMemoryCompleted only if something is attached to it.
            If (Not (Me.SaveBackupMemoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveBackupMemoryCompleted(Me, New SaveBackupMemoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Restore counterpart of SaveBackupMemory, adding a UInteger RestoreMask input after the
        ''' file name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="RestoreBackupMemory-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RestoreBackupMemory(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal FileName As String, ByVal RestoreMask As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' RestoreMask is passed through as a plain UInteger. This class does not check or
            ' interpret its value before sending it.
            Dim results() As Object = Me.Invoke("RestoreBackupMemory", New Object() {FileName, RestoreMask})
            ' The response again holds retval, ErrClass and ErrNum at indices 0 to 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards both inputs plus a Nothing user state.
        ''' </summary>
        Public Overloads Sub RestoreBackupMemoryAsync(ByVal FileName As String, ByVal RestoreMask As UInteger)
            Me.RestoreBackupMemoryAsync(FileName, RestoreMask, Nothing)
        End Sub
        
        Public Overloads Sub RestoreBackupMemoryAsync(ByVal FileName As String, ByVal RestoreMask As UInteger, ByVal userState As Object)
            ' Lazily stores the backup-restore callback in its own field.
            If (Me.RestoreBackupMemoryOperationCompleted Is Nothing) Then
                Me.RestoreBackupMemoryOperationCompleted = AddressOf Me.OnRestoreBackupMemoryOperationCompleted
            End If
            ' The file name and mask are sent in the same order as in the blocking call.
            Me.InvokeAsync("RestoreBackupMemory", New Object() {FileName, RestoreMask}, Me.RestoreBackupMemoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnRestoreBackupMemoryOperationCompleted(ByVal arg As Object)
            ' Skips building RestoreBackupMemoryCompletedEventArgs when no handler is attached.
            If (Not (Me.RestoreBackupMemoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RestoreBackupMemoryCompleted(Me, New RestoreBackupMemoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' First of four tool-search calls that all return a tool index and a pocket besides the
        ''' status. They differ only in the extra inputs they send.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolSearch-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolSearch(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ToolCode As String, ByVal Magazine As Short, ByRef ToolIndex As Short, ByRef Pocket As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Sends the nillable tool code and the magazine number.
            Dim results() As Object = Me.Invoke("ToolSearch", New Object() {ToolCode, Magazine})
            ' The response here has five entries. For example, a reply of retval, 4, 12, ErrClass,
            ' ErrNum sets ToolIndex to 4 and Pocket to 12, and the status comes from index 0.
            ToolIndex = CType(results(1),Short)
            Pocket = CType(results(2),Short)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            ' If Invoke throws, ToolIndex and Pocket keep whatever the caller passed in, because
            ' nothing above runs.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with Nothing as user state.
        ''' </summary>
        Public Overloads Sub ToolSearchAsync(ByVal ToolCode As String, ByVal Magazine As Short)
            Me.ToolSearchAsync(ToolCode, Magazine, Nothing)
        End Sub
        
        Public Overloads Sub ToolSearchAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal userState As Object)
            ' Caches the ToolSearch completion callback on first use.
            If (Me.ToolSearchOperationCompleted Is Nothing) Then
                Me.ToolSearchOperationCompleted = AddressOf Me.OnToolSearchOperationCompleted
            End If
            ' In the async path, ToolIndex and Pocket are read from the event args' Results
            ' instead of ByRef parameters.
            Me.InvokeAsync("ToolSearch", New Object() {ToolCode, Magazine}, Me.ToolSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnToolSearchOperationCompleted(ByVal arg As Object)
            ' Raises ToolSearchCompleted only when a handler is subscribed.
            If (Not (Me.ToolSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ToolSearchCompleted(Me, New ToolSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like ToolSearch, with a Double LifeVal inserted as the third input. The output layout is
        ''' unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolSearchLife-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolSearchLife(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ToolCode As String, ByVal Magazine As Short, ByVal LifeVal As Double, ByRef ToolIndex As Short, ByRef Pocket As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Request order is tool code, magazine, then LifeVal.
            Dim results() As Object = Me.Invoke("ToolSearchLife", New Object() {ToolCode, Magazine, LifeVal})
            ' As in ToolSearch: index 1 is ToolIndex and index 2 is Pocket, followed by ErrClass
            ' and ErrNum.
            ToolIndex = CType(results(1),Short)
            Pocket = CType(results(2),Short)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards the three search inputs with Nothing as user state.
        ''' </summary>
        Public Overloads Sub ToolSearchLifeAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal LifeVal As Double)
            Me.ToolSearchLifeAsync(ToolCode, Magazine, LifeVal, Nothing)
        End Sub
        
        Public Overloads Sub ToolSearchLifeAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal LifeVal As Double, ByVal userState As Object)
            ' Stores the ToolSearchLife callback once for reuse.
            If (Me.ToolSearchLifeOperationCompleted Is Nothing) Then
                Me.ToolSearchLifeOperationCompleted = AddressOf Me.OnToolSearchLifeOperationCompleted
            End If
            ' The three-value request array matches the blocking ToolSearchLife call.
            Me.InvokeAsync("ToolSearchLife", New Object() {ToolCode, Magazine, LifeVal}, Me.ToolSearchLifeOperationCompleted, userState)
        End Sub
        
        Private Sub OnToolSearchLifeOperationCompleted(ByVal arg As Object)
            ' Builds ToolSearchLifeCompletedEventArgs only when someone listens.
            If (Not (Me.ToolSearchLifeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ToolSearchLifeCompleted(Me, New ToolSearchLifeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Search variant with StartPocket and Direction inputs after the magazine. The output
        ''' layout is the same as ToolSearch.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolSearchDir-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolSearchDir(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ToolCode As String, ByVal Magazine As Short, ByVal StartPocket As Short, ByVal Direction As Short, ByRef ToolIndex As Short, ByRef Pocket As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Four request values in signature order: tool code, magazine, start pocket,
            ' direction. StartPocket and Direction are both Short, so swapping them would not be
            ' caught by the compiler.
            Dim results() As Object = Me.Invoke("ToolSearchDir", New Object() {ToolCode, Magazine, StartPocket, Direction})
            ' ToolIndex and Pocket come from indices 1 and 2 of the five-entry response.
            ToolIndex = CType(results(1),Short)
            Pocket = CType(results(2),Short)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Passes all four search inputs on, with Nothing as user state.
        ''' </summary>
        Public Overloads Sub ToolSearchDirAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal StartPocket As Short, ByVal Direction As Short)
            Me.ToolSearchDirAsync(ToolCode, Magazine, StartPocket, Direction, Nothing)
        End Sub
        
        Public Overloads Sub ToolSearchDirAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal StartPocket As Short, ByVal Direction As Short, ByVal userState As Object)
            ' The ToolSearchDir callback field is filled only once.
            If (Me.ToolSearchDirOperationCompleted Is Nothing) Then
                Me.ToolSearchDirOperationCompleted = AddressOf Me.OnToolSearchDirOperationCompleted
            End If
            ' Keep this array in the same order as the blocking ToolSearchDir request.
            Me.InvokeAsync("ToolSearchDir", New Object() {ToolCode, Magazine, StartPocket, Direction}, Me.ToolSearchDirOperationCompleted, userState)
        End Sub
        
        Private Sub OnToolSearchDirOperationCompleted(ByVal arg As Object)
            ' Raises ToolSearchDirCompleted only if it has handlers.
            If (Not (Me.ToolSearchDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ToolSearchDirCompleted(Me, New ToolSearchDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Combines the life value and start-pocket inputs but takes no Direction. Its inputs are
        ''' therefore in a different order from ToolSearchDir: LifeVal comes before StartPocket.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolSearchLifeDir-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolSearchLifeDir(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ToolCode As String, ByVal Magazine As Short, ByVal LifeVal As Double, ByVal StartPocket As Short, ByRef ToolIndex As Short, ByRef Pocket As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Request order is tool code, magazine, LifeVal, StartPocket. The Double sits in the
            ' third slot, not the Short it has in ToolSearchDir.
            Dim results() As Object = Me.Invoke("ToolSearchLifeDir", New Object() {ToolCode, Magazine, LifeVal, StartPocket})
            ' Outputs follow the usual search layout: ToolIndex at 1, Pocket at 2, then ErrClass
            ' and ErrNum.
            ToolIndex = CType(results(1),Short)
            Pocket = CType(results(2),Short)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as user state.
        ''' </summary>
        Public Overloads Sub ToolSearchLifeDirAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal LifeVal As Double, ByVal StartPocket As Short)
            Me.ToolSearchLifeDirAsync(ToolCode, Magazine, LifeVal, StartPocket, Nothing)
        End Sub
        
        Public Overloads Sub ToolSearchLifeDirAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal LifeVal As Double, ByVal StartPocket As Short, ByVal userState As Object)
            ' Caches the ToolSearchLifeDir callback on first use.
            If (Me.ToolSearchLifeDirOperationCompleted Is Nothing) Then
                Me.ToolSearchLifeDirOperationCompleted = AddressOf Me.OnToolSearchLifeDirOperationCompleted
            End If
            ' The same four values, in the same order, as the blocking ToolSearchLifeDir call.
            Me.InvokeAsync("ToolSearchLifeDir", New Object() {ToolCode, Magazine, LifeVal, StartPocket}, Me.ToolSearchLifeDirOperationCompleted, userState)
        End Sub
        
        Private Sub OnToolSearchLifeDirOperationCompleted(ByVal arg As Object)
            ' Event args are built only when ToolSearchLifeDirCompleted has subscribers.
            If (Not (Me.ToolSearchLifeDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ToolSearchLifeDirCompleted(Me, New ToolSearchLifeDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same inputs as ToolSearch but returns two Short outputs named ToolInMaga and
        ''' ToolsOutMaga instead of an index and a pocket.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolSameFamily-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolSameFamily(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ToolCode As String, ByVal Magazine As Short, ByRef ToolInMaga As Short, ByRef ToolsOutMaga As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Sends the tool code and the magazine number.
            Dim results() As Object = Me.Invoke("ToolSameFamily", New Object() {ToolCode, Magazine})
            ' The response layout is retval, ToolInMaga, ToolsOutMaga, ErrClass, ErrNum at indices
            ' 0 to 4.
            ToolInMaga = CType(results(1),Short)
            ToolsOutMaga = CType(results(2),Short)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with Nothing as user state.
        ''' </summary>
        Public Overloads Sub ToolSameFamilyAsync(ByVal ToolCode As String, ByVal Magazine As Short)
            Me.ToolSameFamilyAsync(ToolCode, Magazine, Nothing)
        End Sub
        
        Public Overloads Sub ToolSameFamilyAsync(ByVal ToolCode As String, ByVal Magazine As Short, ByVal userState As Object)
            ' Stores the ToolSameFamily callback once.
            If (Me.ToolSameFamilyOperationCompleted Is Nothing) Then
                Me.ToolSameFamilyOperationCompleted = AddressOf Me.OnToolSameFamilyOperationCompleted
            End If
            ' The async request carries the same two values as the blocking call.
            Me.InvokeAsync("ToolSameFamily", New Object() {ToolCode, Magazine}, Me.ToolSameFamilyOperationCompleted, userState)
        End Sub
        
        Private Sub OnToolSameFamilyOperationCompleted(ByVal arg As Object)
            ' Raises ToolSameFamilyCompleted only when a handler is attached.
            If (Not (Me.ToolSameFamilyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ToolSameFamilyCompleted(Me, New ToolSameFamilyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a tool index, magazine and pocket, all Short, which is the same pair of position
        ''' values the search calls return. The reply is only the status triple.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolLoad-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolLoad(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal Pocket As Short, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' All three inputs are Short in the order index, magazine, pocket. Swapping two of
            ' them still compiles and would send the wrong position.
            Dim results() As Object = Me.Invoke("ToolLoad", New Object() {ToolIndex, Magazine, Pocket})
            ' With no data outputs, ErrClass and ErrNum sit at indices 1 and 2 after retval.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Forwards the three inputs with Nothing as user state.
        ''' </summary>
        Public Overloads Sub ToolLoadAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal Pocket As Short)
            Me.ToolLoadAsync(ToolIndex, Magazine, Pocket, Nothing)
        End Sub
        
        Public Overloads Sub ToolLoadAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal Pocket As Short, ByVal userState As Object)
            ' Caches the ToolLoad completion delegate in its field on the first asynchronous load.
            If (Me.ToolLoadOperationCompleted Is Nothing) Then
                Me.ToolLoadOperationCompleted = AddressOf Me.OnToolLoadOperationCompleted
            End If
            ' Sends the same index, magazine and pocket order as the blocking ToolLoad call.
            Me.InvokeAsync("ToolLoad", New Object() {ToolIndex, Magazine, Pocket}, Me.ToolLoadOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
