' Client-side SOAP calls to a remote control service for tool unloading, pocket lookup, tool life,
' table loading, magazine setup and per-process cycle, hold, reset and override commands. Each
' operation has a blocking function, two asynchronous overloads and a private completion handler.
' The blocking function passes its inputs in declaration order to Invoke and unpacks the returned
' object array: slot 0 is the UShort retval, and later slots are the ByRef outputs in declared
' order, ending with ErrClass and ErrNum. The asynchronous path lazily stores one callback
' delegate per operation on the instance and hands it to InvokeAsync with the caller's userState.
' When the reply arrives, the handler wraps the outcome in a typed event-args object and raises
' the matching Completed event.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs when an asynchronous ToolLoad request finishes; arg is the InvokeCompletedEventArgs
        ''' that InvokeAsync hands to the stored callback.
        ''' </summary>
        Private Sub OnToolLoadOperationCompleted(ByVal arg As Object)
            ' ToolLoadCompletedEvent is the backing delegate VB keeps for the ToolLoadCompleted
            ' event; with no subscriber the outcome, including any error, is dropped and no event
            ' args are built.
            If (Not (Me.ToolLoadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the reply array in the same layout the blocking call reads, with
                ' retval first. Error carries a fault or transport failure instead of throwing it.
                ' UserState returns the caller's token so overlapping requests can be told apart.
                RaiseEvent ToolLoadCompleted(Me, New ToolLoadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolUnload-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolUnload(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal Pocket As Short, ByVal Position As Short, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Invoke sends the four Short inputs as child elements of a wrapped ToolUnload request
            ' in the urn:OPENcontrol namespace and blocks until the ToolUnload-R reply arrives. On
            ' a SOAP fault it throws rather than returning a partial array. The string must match
            ' this function's name, because Invoke finds the serialization metadata for the call
            ' by method name.
            Dim results() As Object = Me.Invoke("ToolUnload", New Object() {ToolIndex, Magazine, Pocket, Position})
            ' The reply array follows the signature: slot 0 is retval, then the ByRef parameters
            ' in order. With no other outputs, ErrClass sits in slot 1 and ErrNum in slot 2.
            ' Adding an output parameter before them shifts both indices.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' retval comes back alongside the error pair; nothing here interprets either one, so
            ' checking them is left to the caller.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ToolUnloadAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal Pocket As Short, ByVal Position As Short)
            ' This overload forwards Nothing as userState, so the completion event reports
            ' UserState as Nothing and replies cannot be matched to requests by token.
            Me.ToolUnloadAsync(ToolIndex, Magazine, Pocket, Position, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ToolUnloadAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal Pocket As Short, ByVal Position As Short, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous ToolUnload and kept on
            ' the instance, so later calls reuse the same delegate instead of allocating a new
            ' one.
            If (Me.ToolUnloadOperationCompleted Is Nothing) Then
                Me.ToolUnloadOperationCompleted = AddressOf Me.OnToolUnloadOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply or failure is later passed to the stored
            ' callback, which runs through the synchronization context current when the call
            ' started, so a UI caller's handler runs on its UI thread.
            Me.InvokeAsync("ToolUnload", New Object() {ToolIndex, Magazine, Pocket, Position}, Me.ToolUnloadOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the untyped callback argument into a ToolUnloadCompletedEventArgs in the same way
        ''' as the ToolLoad handler above.
        ''' </summary>
        Private Sub OnToolUnloadOperationCompleted(ByVal arg As Object)
            If (Not (Me.ToolUnloadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is handed over unchanged, with retval at slot 0, ErrClass
                ' at slot 1 and ErrNum at slot 2, matching the blocking ToolUnload.
                RaiseEvent ToolUnloadCompleted(Me, New ToolUnloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="PocketSearch-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PocketSearch(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal StartPocket As Short, ByVal Direction As Short, <System.Xml.Serialization.XmlElementAttribute("Pocket")> ByRef Pocket As Short, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Sends tool index, magazine, start pocket and direction. The pocket that is found
            ' comes back as an output parameter, not as the return value.
            Dim results() As Object = Me.Invoke("PocketSearch", New Object() {ToolIndex, Magazine, StartPocket, Direction})
            ' Pocket is the first ByRef parameter, so it takes slot 1 and pushes ErrClass and
            ' ErrNum to slots 2 and 3.
            Pocket = CType(results(1),Short)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PocketSearchAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal StartPocket As Short, ByVal Direction As Short)
            ' Forwards Nothing as the state token.
            Me.PocketSearchAsync(ToolIndex, Magazine, StartPocket, Direction, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PocketSearchAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal StartPocket As Short, ByVal Direction As Short, ByVal userState As Object)
            ' The delegate is created lazily, once per instance, as for ToolUnload.
            If (Me.PocketSearchOperationCompleted Is Nothing) Then
                Me.PocketSearchOperationCompleted = AddressOf Me.OnPocketSearchOperationCompleted
            End If
            ' The array must hold the same four values in the same order as the blocking call,
            ' because they are matched by position against PocketSearch's parameter list to build
            ' the request elements.
            Me.InvokeAsync("PocketSearch", New Object() {ToolIndex, Magazine, StartPocket, Direction}, Me.PocketSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnPocketSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.PocketSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any error from the asynchronous search arrives in invokeArgs.Error rather than
                ' as an exception on the calling thread.
                RaiseEvent PocketSearchCompleted(Me, New PocketSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="PocketClosest-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PocketClosest(ByVal Magazine As Short, ByVal ActualPocket As Short, ByVal Pocket1 As Short, ByVal Pocket2 As Short, <System.Xml.Serialization.XmlElementAttribute("Direction")> ByRef Direction As Short, <System.Xml.Serialization.XmlElementAttribute("Pocket")> ByRef Pocket As Short, <System.Xml.Serialization.XmlElementAttribute("HorizontalDistance")> ByRef HorizontalDistance As Short, <System.Xml.Serialization.XmlElementAttribute("VerticalDistance")> ByRef VerticalDistance As Short, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Four inputs go out and six outputs come back, so the reply array has seven slots.
            Dim results() As Object = Me.Invoke("PocketClosest", New Object() {Magazine, ActualPocket, Pocket1, Pocket2})
            ' Worked layout: results(0) is retval, (1) Direction, (2) Pocket, (3)
            ' HorizontalDistance, (4) VerticalDistance, (5) ErrClass and (6) ErrNum, following the
            ' ByRef order in the signature. The four middle outputs are all Short, so reordering
            ' the parameters without reordering these reads would swap values without any type
            ' error.
            Direction = CType(results(1),Short)
            Pocket = CType(results(2),Short)
            HorizontalDistance = CType(results(3),Short)
            VerticalDistance = CType(results(4),Short)
            ErrClass = CType(results(5),UInteger)
            ErrNum = CType(results(6),UInteger)
            ' The return value is read last, after every ByRef output has been assigned from the
            ' same array.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PocketClosestAsync(ByVal Magazine As Short, ByVal ActualPocket As Short, ByVal Pocket1 As Short, ByVal Pocket2 As Short)
            ' Forwards Nothing as userState.
            Me.PocketClosestAsync(Magazine, ActualPocket, Pocket1, Pocket2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PocketClosestAsync(ByVal Magazine As Short, ByVal ActualPocket As Short, ByVal Pocket1 As Short, ByVal Pocket2 As Short, ByVal userState As Object)
            ' One delegate per instance serves every asynchronous PocketClosest call.
            If (Me.PocketClosestOperationCompleted Is Nothing) Then
                Me.PocketClosestOperationCompleted = AddressOf Me.OnPocketClosestOperationCompleted
            End If
            ' Only the four inputs go into the array; the six outputs are not sent and arrive
            ' later inside the event args' Results array.
            Me.InvokeAsync("PocketClosest", New Object() {Magazine, ActualPocket, Pocket1, Pocket2}, Me.PocketClosestOperationCompleted, userState)
        End Sub
        
        Private Sub OnPocketClosestOperationCompleted(ByVal arg As Object)
            If (Not (Me.PocketClosestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get Direction, Pocket and both distances only through this event,
                ' since the asynchronous path has no ByRef parameters to fill.
                RaiseEvent PocketClosestCompleted(Me, New PocketClosestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="PocketNearest-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PocketNearest(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal ActualPocket As Short, <System.Xml.Serialization.XmlElementAttribute("Pocket")> ByRef Pocket As Short, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Three inputs are sent: tool index, magazine and the current pocket.
            Dim results() As Object = Me.Invoke("PocketNearest", New Object() {ToolIndex, Magazine, ActualPocket})
            ' Pocket is the only extra output, so the slots are 1 Pocket, 2 ErrClass and 3 ErrNum.
            Pocket = CType(results(1),Short)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PocketNearestAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal ActualPocket As Short)
            ' Forwards Nothing as the state token.
            Me.PocketNearestAsync(ToolIndex, Magazine, ActualPocket, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PocketNearestAsync(ByVal ToolIndex As Short, ByVal Magazine As Short, ByVal ActualPocket As Short, ByVal userState As Object)
            ' The delegate is created on first use and reused afterwards.
            If (Me.PocketNearestOperationCompleted Is Nothing) Then
                Me.PocketNearestOperationCompleted = AddressOf Me.OnPocketNearestOperationCompleted
            End If
            ' The argument order must match PocketNearest's parameters exactly, since the request
            ' elements are built by position from that signature.
            Me.InvokeAsync("PocketNearest", New Object() {ToolIndex, Magazine, ActualPocket}, Me.PocketNearestOperationCompleted, userState)
        End Sub
        
        Private Sub OnPocketNearestOperationCompleted(ByVal arg As Object)
            If (Not (Me.PocketNearestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler runs only when PocketNearestCompleted has at least one subscriber.
                RaiseEvent PocketNearestCompleted(Me, New PocketNearestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ToolLife-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ToolLife(ByVal ToolIndex As Short, ByVal Value As Double, <System.Xml.Serialization.XmlElementAttribute("RemLife")> ByRef RemLife As Double, <System.Xml.Serialization.XmlElementAttribute("ToolStatus")> ByRef ToolStatus As Short, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Value is sent as a Double. The reply carries RemLife as a Double and ToolStatus as a
            ' Short before the error pair.
            Dim results() As Object = Me.Invoke("ToolLife", New Object() {ToolIndex, Value})
            ' Slots: 1 RemLife, 2 ToolStatus, 3 ErrClass, 4 ErrNum.
            RemLife = CType(results(1),Double)
            ToolStatus = CType(results(2),Short)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ToolLifeAsync(ByVal ToolIndex As Short, ByVal Value As Double)
            ' Forwards Nothing as userState.
            Me.ToolLifeAsync(ToolIndex, Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ToolLifeAsync(ByVal ToolIndex As Short, ByVal Value As Double, ByVal userState As Object)
            ' The delegate is created lazily and then kept for later ToolLife calls.
            If (Me.ToolLifeOperationCompleted Is Nothing) Then
                Me.ToolLifeOperationCompleted = AddressOf Me.OnToolLifeOperationCompleted
            End If
            ' The Double and the Short travel in one Object array; boxing keeps their types, so
            ' the serializer writes each as its declared schema type.
            Me.InvokeAsync("ToolLife", New Object() {ToolIndex, Value}, Me.ToolLifeOperationCompleted, userState)
        End Sub
        
        Private Sub OnToolLifeOperationCompleted(ByVal arg As Object)
            If (Not (Me.ToolLifeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RemLife and ToolStatus reach subscribers only inside the Results array of the
                ' event args.
                RaiseEvent ToolLifeCompleted(Me, New ToolLifeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LoadTableFromFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadTableFromFile(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal AuxFileName As String, ByVal TableType As UShort, ByVal Param1 As UShort, ByVal Param2 As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Both file names are marked IsNullable, so Nothing is sent as an element flagged
            ' xsi:nil instead of being left out, and the request always contains five elements.
            ' TableType, Param1 and Param2 are UShort, so negative values cannot be passed.
            Dim results() As Object = Me.Invoke("LoadTableFromFile", New Object() {FileName, AuxFileName, TableType, Param1, Param2})
            ' With no extra outputs, ErrClass and ErrNum take slots 1 and 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadTableFromFileAsync(ByVal FileName As String, ByVal AuxFileName As String, ByVal TableType As UShort, ByVal Param1 As UShort, ByVal Param2 As UShort)
            ' Forwards Nothing as the state token; the file names are passed through unchanged,
            ' including Nothing.
            Me.LoadTableFromFileAsync(FileName, AuxFileName, TableType, Param1, Param2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadTableFromFileAsync(ByVal FileName As String, ByVal AuxFileName As String, ByVal TableType As UShort, ByVal Param1 As UShort, ByVal Param2 As UShort, ByVal userState As Object)
            ' One callback delegate per instance serves every asynchronous table load.
            If (Me.LoadTableFromFileOperationCompleted Is Nothing) Then
                Me.LoadTableFromFileOperationCompleted = AddressOf Me.OnLoadTableFromFileOperationCompleted
            End If
            ' Order matters: FileName, AuxFileName, then the three UShort values, as in the
            ' blocking signature.
            Me.InvokeAsync("LoadTableFromFile", New Object() {FileName, AuxFileName, TableType, Param1, Param2}, Me.LoadTableFromFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadTableFromFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadTableFromFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failure of the remote load surfaces here through invokeArgs.Error, or through
                ' the retval and error pair inside Results when the service replied normally.
                RaiseEvent LoadTableFromFileCompleted(Me, New LoadTableFromFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MagConfigurePockets-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MagConfigurePockets(ByVal magNum As Short, ByVal fPocket As Short, ByVal lPocket As Short, ByVal pockType As Short, ByVal rndPock As Short, ByVal nearCfg As Short, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The six inputs carry no XmlElement attribute, so their request element names are the
            ' parameter names exactly as spelled, from magNum to nearCfg. Renaming a parameter
            ' therefore changes the message sent.
            Dim results() As Object = Me.Invoke("MagConfigurePockets", New Object() {magNum, fPocket, lPocket, pockType, rndPock, nearCfg})
            ' Only the error pair follows retval, in slots 1 and 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MagConfigurePocketsAsync(ByVal magNum As Short, ByVal fPocket As Short, ByVal lPocket As Short, ByVal pockType As Short, ByVal rndPock As Short, ByVal nearCfg As Short)
            ' Forwards Nothing as userState.
            Me.MagConfigurePocketsAsync(magNum, fPocket, lPocket, pockType, rndPock, nearCfg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MagConfigurePocketsAsync(ByVal magNum As Short, ByVal fPocket As Short, ByVal lPocket As Short, ByVal pockType As Short, ByVal rndPock As Short, ByVal nearCfg As Short, ByVal userState As Object)
            ' The delegate is created on the first call and cached on the instance.
            If (Me.MagConfigurePocketsOperationCompleted Is Nothing) Then
                Me.MagConfigurePocketsOperationCompleted = AddressOf Me.OnMagConfigurePocketsOperationCompleted
            End If
            ' The array repeats the six values in signature order; a swapped pair such as fPocket
            ' and lPocket would still compile, because both are Short.
            Me.InvokeAsync("MagConfigurePockets", New Object() {magNum, fPocket, lPocket, pockType, rndPock, nearCfg}, Me.MagConfigurePocketsOperationCompleted, userState)
        End Sub
        
        Private Sub OnMagConfigurePocketsOperationCompleted(ByVal arg As Object)
            If (Not (Me.MagConfigurePocketsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when MagConfigurePocketsCompleted has subscribers; otherwise the
                ' reply is discarded.
                RaiseEvent MagConfigurePocketsCompleted(Me, New MagConfigurePocketsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="Cycle-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cycle(ByVal ProcNum As UShort, ByVal Cmd As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Takes a process number and a command code, both UShort, and returns only retval plus
            ' the error pair.
            Dim results() As Object = Me.Invoke("Cycle", New Object() {ProcNum, Cmd})
            ' ErrClass sits in slot 1 and ErrNum in slot 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CycleAsync(ByVal ProcNum As UShort, ByVal Cmd As UShort)
            ' Forwards Nothing as the state token.
            Me.CycleAsync(ProcNum, Cmd, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CycleAsync(ByVal ProcNum As UShort, ByVal Cmd As UShort, ByVal userState As Object)
            ' The delegate is created lazily, once per instance.
            If (Me.CycleOperationCompleted Is Nothing) Then
                Me.CycleOperationCompleted = AddressOf Me.OnCycleOperationCompleted
            End If
            ' ProcNum and Cmd are sent in that order, as in the blocking Cycle.
            Me.InvokeAsync("Cycle", New Object() {ProcNum, Cmd}, Me.CycleOperationCompleted, userState)
        End Sub
        
        Private Sub OnCycleOperationCompleted(ByVal arg As Object)
            If (Not (Me.CycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args carry the same three-slot Results array as the blocking call.
                RaiseEvent CycleCompleted(Me, New CycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SyncroCycle-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SyncroCycle(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' A single input still travels in an Object array, because Invoke always takes its
            ' arguments that way.
            Dim results() As Object = Me.Invoke("SyncroCycle", New Object() {ProcNum})
            ' Slots 1 and 2 hold the error pair.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SyncroCycleAsync(ByVal ProcNum As UShort)
            ' Forwards Nothing as userState.
            Me.SyncroCycleAsync(ProcNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SyncroCycleAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            ' One delegate per instance handles every asynchronous SyncroCycle.
            If (Me.SyncroCycleOperationCompleted Is Nothing) Then
                Me.SyncroCycleOperationCompleted = AddressOf Me.OnSyncroCycleOperationCompleted
            End If
            ' Only ProcNum is sent.
            Me.InvokeAsync("SyncroCycle", New Object() {ProcNum}, Me.SyncroCycleOperationCompleted, userState)
        End Sub
        
        Private Sub OnSyncroCycleOperationCompleted(ByVal arg As Object)
            If (Not (Me.SyncroCycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when SyncroCycleCompleted has subscribers.
                RaiseEvent SyncroCycleCompleted(Me, New SyncroCycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="Reset-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Reset(ByVal ProcNum As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Calls the remote operation named Reset for ProcNum; it does not clear any state of
            ' this client object, such as its cached delegates or URL.
            Dim results() As Object = Me.Invoke("Reset", New Object() {ProcNum})
            ' The error pair follows retval in slots 1 and 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ResetAsync(ByVal ProcNum As UShort)
            ' Forwards Nothing as the state token.
            Me.ResetAsync(ProcNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ResetAsync(ByVal ProcNum As UShort, ByVal userState As Object)
            ' The delegate is created lazily and kept for later resets.
            If (Me.ResetOperationCompleted Is Nothing) Then
                Me.ResetOperationCompleted = AddressOf Me.OnResetOperationCompleted
            End If
            ' Only the process number is sent.
            Me.InvokeAsync("Reset", New Object() {ProcNum}, Me.ResetOperationCompleted, userState)
        End Sub
        
        Private Sub OnResetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers learn whether the remote reset was accepted only from the retval and
                ' error pair in Results, or from Error on failure.
                RaiseEvent ResetCompleted(Me, New ResetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="Hold-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Hold(ByVal ProcNum As UShort, ByVal Cmd As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Same shape as Cycle: a process number and a command code go out, and retval plus the
            ' error pair come back.
            Dim results() As Object = Me.Invoke("Hold", New Object() {ProcNum, Cmd})
            ' ErrClass in slot 1 and ErrNum in slot 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HoldAsync(ByVal ProcNum As UShort, ByVal Cmd As UShort)
            ' Forwards Nothing as userState.
            Me.HoldAsync(ProcNum, Cmd, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HoldAsync(ByVal ProcNum As UShort, ByVal Cmd As UShort, ByVal userState As Object)
            ' The delegate is created on first use and reused afterwards.
            If (Me.HoldOperationCompleted Is Nothing) Then
                Me.HoldOperationCompleted = AddressOf Me.OnHoldOperationCompleted
            End If
            ' ProcNum comes before Cmd, matching Hold's parameter order.
            Me.InvokeAsync("Hold", New Object() {ProcNum, Cmd}, Me.HoldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHoldOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when HoldCompleted has subscribers.
                RaiseEvent HoldCompleted(Me, New HoldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetFeedManOver-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetFeedManOver(ByVal ProcNum As UShort, ByVal FeedManOver As UShort, ByVal Direction As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Three UShort inputs go out in the order process number, override value and
            ' direction.
            Dim results() As Object = Me.Invoke("SetFeedManOver", New Object() {ProcNum, FeedManOver, Direction})
            ' No outputs besides the error pair, so slots 1 and 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetFeedManOverAsync(ByVal ProcNum As UShort, ByVal FeedManOver As UShort, ByVal Direction As UShort)
            ' Forwards Nothing as the state token.
            Me.SetFeedManOverAsync(ProcNum, FeedManOver, Direction, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetFeedManOverAsync(ByVal ProcNum As UShort, ByVal FeedManOver As UShort, ByVal Direction As UShort, ByVal userState As Object)
            ' One cached delegate per instance.
            If (Me.SetFeedManOverOperationCompleted Is Nothing) Then
                Me.SetFeedManOverOperationCompleted = AddressOf Me.OnSetFeedManOverOperationCompleted
            End If
            ' All three values are UShort, so a swapped override and direction would compile and
            ' be sent as given.
            Me.InvokeAsync("SetFeedManOver", New Object() {ProcNum, FeedManOver, Direction}, Me.SetFeedManOverOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetFeedManOverOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetFeedManOverCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when SetFeedManOverCompleted has subscribers.
                RaiseEvent SetFeedManOverCompleted(Me, New SetFeedManOverCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetFeedRateOver-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetFeedRateOver(ByVal ProcNum As UShort, ByVal FeedRateOver As UShort, <System.Xml.Serialization.XmlElementAttribute("ErrClass")> ByRef ErrClass As UInteger, <System.Xml.Serialization.XmlElementAttribute("ErrNum")> ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Sends the process number and the override value, both UShort.
            Dim results() As Object = Me.Invoke("SetFeedRateOver", New Object() {ProcNum, FeedRateOver})
            ' ErrClass in slot 1 and ErrNum in slot 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetFeedRateOverAsync(ByVal ProcNum As UShort, ByVal FeedRateOver As UShort)
            ' Forwards Nothing as userState.
            Me.SetFeedRateOverAsync(ProcNum, FeedRateOver, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetFeedRateOverAsync(ByVal ProcNum As UShort, ByVal FeedRateOver As UShort, ByVal userState As Object)
            ' The delegate is created lazily and then kept on the instance.
            If (Me.SetFeedRateOverOperationCompleted Is Nothing) Then
                Me.SetFeedRateOverOperationCompleted = AddressOf Me.OnSetFeedRateOverOperationCompleted
            End If
            ' ProcNum first, then FeedRateOver, as in the blocking signature.
            Me.InvokeAsync("SetFeedRateOver", New Object() {ProcNum, FeedRateOver}, Me.SetFeedRateOverOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetFeedRateOverOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetFeedRateOverCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As in every handler here, the event args hold the raw Results array, so a
                ' subscriber reads retval, ErrClass and ErrNum from slots 0 to 2.
                RaiseEvent SetFeedRateOverCompleted(Me, New SetFeedRateOverCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
