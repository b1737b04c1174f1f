' Wraps a remote SOAP service as a client proxy class. Each remote operation has a blocking method
' and an Async pair. The blocking method calls Invoke and unpacks the returned object array into a
' UShort return value plus ByRef outputs. The Async pair calls InvokeAsync and later raises a
' matching Completed event carrying the raw results. The two paths share no state beyond the
' completion delegates, which are created lazily and kept in private fields. Every blocking method
' reports ErrClass and ErrNum outputs beside its return value, and two serializable classes
' describe structured values whose XML names and array shapes are fixed by attributes.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field holds the delegate that InvokeAsync calls when its
        ''' operation finishes. It starts as Nothing, is created on the first Async call of that
        ''' operation, and is then reused for every later call on this proxy instance.
        ''' </summary>
        Private MonStartSamplingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MonStopSamplingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MonGetVariableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MonGetVariableSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MonGetDryRunOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MonGetMovOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDriveBasicInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadStatisticsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadStatisticsBaseFrequencyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetActiveAmpOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetActiveAmpOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each Completed event is raised only from its On...OperationCompleted method. VB exposes
        ''' the handler list as a hidden field named with an Event suffix, which those methods test
        ''' so that no event args are built when nobody has subscribed.
        ''' </summary>
        Public Event MonStartSamplingCompleted As MonStartSamplingCompletedEventHandler
        
        Public Event MonStopSamplingCompleted As MonStopSamplingCompletedEventHandler
        
        Public Event MonGetVariableCompleted As MonGetVariableCompletedEventHandler
        
        Public Event MonGetVariableSCompleted As MonGetVariableSCompletedEventHandler
        
        Public Event MonGetDryRunCompleted As MonGetDryRunCompletedEventHandler
        
        Public Event MonGetMovCompleted As MonGetMovCompletedEventHandler
        
        Public Event GetDriveBasicInfoCompleted As GetDriveBasicInfoCompletedEventHandler
        
        Public Event ReadStatisticsCompleted As ReadStatisticsCompletedEventHandler
        
        Public Event ReadStatisticsBaseFrequencyCompleted As ReadStatisticsBaseFrequencyCompletedEventHandler
        
        Public Event GetActiveAmpCompleted As GetActiveAmpCompletedEventHandler
        
        Public Event SetActiveAmpCompleted As SetActiveAmpCompletedEventHandler
        
        ''' <summary>
        ''' Starts MonStartSampling without blocking. The request carries only ChannelID, and
        ''' userState comes back unchanged in the event args, where it also identifies this call to
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub MonStartSamplingAsync(ByVal ChannelID As UInteger, ByVal userState As Object)
            ' Lazy creation: the first call binds the field to
            ' OnMonStartSamplingOperationCompleted, and later calls reuse that same delegate.
            If (Me.MonStartSamplingOperationCompleted Is Nothing) Then
                Me.MonStartSamplingOperationCompleted = AddressOf Me.OnMonStartSamplingOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply, an error or a cancellation is delivered
            ' later through the callback, so nothing in this method can see the outcome.
            Me.InvokeAsync("MonStartSampling", New Object() {ChannelID}, Me.MonStartSamplingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call ends, whether it succeeded, failed or was cancelled. arg is the
        ''' InvokeCompletedEventArgs the base class passes to the callback, which is why the CType
        ''' below is a direct cast.
        ''' </summary>
        Private Sub OnMonStartSamplingOperationCompleted(ByVal arg As Object)
            ' With no subscribers the outcome is dropped, including any error, so a failed call
            ' started this way goes unreported.
            If (Not (Me.MonStartSamplingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. The
                ' handler reads the return value and outputs from the event args, not from this
                ' proxy.
                RaiseEvent MonStartSamplingCompleted(Me, New MonStartSamplingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Literal, wrapped document style sends the inputs as child elements of a wrapper element
        ''' in the request namespace. The reply is expected inside an element named
        ''' MonStopSampling-R, so that name must match what the service sends or the response cannot
        ''' be read.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonStopSampling-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonStopSampling(ByVal ChannelID As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Invoke blocks until the reply arrives and returns the response parts in order. Index
            ' 0 is the retval element, followed by the ByRef outputs in their declared order, so
            ' here ErrClass is 1 and ErrNum is 2. A SOAP fault throws from Invoke before any
            ' output is assigned.
            Dim results() As Object = Me.Invoke("MonStopSampling", New Object() {ChannelID})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so the completed event carries no
        ''' caller token.
        ''' </summary>
        Public Overloads Sub MonStopSamplingAsync(ByVal ChannelID As UInteger)
            Me.MonStopSamplingAsync(ChannelID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as MonStartSamplingAsync: the delegate is created once, the call returns at
        ''' once, and the results arrive through MonStopSamplingCompleted.
        ''' </summary>
        Public Overloads Sub MonStopSamplingAsync(ByVal ChannelID As UInteger, ByVal userState As Object)
            If (Me.MonStopSamplingOperationCompleted Is Nothing) Then
                Me.MonStopSamplingOperationCompleted = AddressOf Me.OnMonStopSamplingOperationCompleted
            End If
            Me.InvokeAsync("MonStopSampling", New Object() {ChannelID}, Me.MonStopSamplingOperationCompleted, userState)
        End Sub
        
        Private Sub OnMonStopSamplingOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler is attached, exactly as the other
            ' completion methods do.
            If (Not (Me.MonStopSamplingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonStopSamplingCompleted(Me, New MonStopSamplingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataBuffer and TimeBuffer are nullable arrays of item elements. If the service sends
        ''' either as nil, that output comes back as Nothing rather than an empty array, so callers
        ''' should test before indexing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonGetVariable-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonGetVariable(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByRef NumSampleRead As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef DataBuffer() As Double, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef TimeBuffer() As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only three inputs are sent. The ByRef arrays and counters are outputs only, so
            ' whatever the caller passes in is ignored and overwritten.
            Dim results() As Object = Me.Invoke("MonGetVariable", New Object() {ChannelID, VariableID, MaxSamples})
            ' Reply layout is {retval, NumSampleRead, DataBuffer, TimeBuffer, ErrClass, ErrNum},
            ' six entries. If the signature changes, every index below must change with it.
            NumSampleRead = CType(results(1),UShort)
            ' Nothing here checks that NumSampleRead equals the length of DataBuffer or
            ' TimeBuffer, or that it is at most MaxSamples. A caller that loops up to
            ' NumSampleRead relies on the service for that.
            DataBuffer = CType(results(2),Double())
            TimeBuffer = CType(results(3),Long())
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub MonGetVariableAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort)
            Me.MonGetVariableAsync(ChannelID, VariableID, MaxSamples, Nothing)
        End Sub
        
        ''' <summary>
        ''' The request carries ChannelID, VariableID and MaxSamples in that order, the same as the
        ''' blocking call. The buffers and counters arrive later inside
        ''' MonGetVariableCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub MonGetVariableAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByVal userState As Object)
            If (Me.MonGetVariableOperationCompleted Is Nothing) Then
                Me.MonGetVariableOperationCompleted = AddressOf Me.OnMonGetVariableOperationCompleted
            End If
            Me.InvokeAsync("MonGetVariable", New Object() {ChannelID, VariableID, MaxSamples}, Me.MonGetVariableOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completion follows the shared pattern. The six-part results array is forwarded
        ''' whole, so the event args must read it with the same indices as the blocking method.
        ''' </summary>
        Private Sub OnMonGetVariableOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonGetVariableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonGetVariableCompleted(Me, New MonGetVariableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike MonGetVariable, both buffers travel as base64Binary elements and arrive as raw
        ''' Byte arrays with no sample count. The proxy does not describe how many values they hold
        ''' or how their bytes are laid out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonGetVariableS-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonGetVariableS(ByVal ChannelID As UInteger, ByVal VariableID As UShort, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef DataBuffer() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef TimeBuffer() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Two inputs and no MaxSamples. Results are {retval, DataBuffer, TimeBuffer, ErrClass,
            ' ErrNum}, so ErrClass sits at index 3 here against index 4 in MonGetVariable.
            Dim results() As Object = Me.Invoke("MonGetVariableS", New Object() {ChannelID, VariableID})
            DataBuffer = CType(results(1),Byte())
            TimeBuffer = CType(results(2),Byte())
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub MonGetVariableSAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort)
            Me.MonGetVariableSAsync(ChannelID, VariableID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the same two inputs as MonGetVariableS. Both byte buffers arrive later in the
        ''' event args.
        ''' </summary>
        Public Overloads Sub MonGetVariableSAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal userState As Object)
            If (Me.MonGetVariableSOperationCompleted Is Nothing) Then
                Me.MonGetVariableSOperationCompleted = AddressOf Me.OnMonGetVariableSOperationCompleted
            End If
            Me.InvokeAsync("MonGetVariableS", New Object() {ChannelID, VariableID}, Me.MonGetVariableSOperationCompleted, userState)
        End Sub
        
        Private Sub OnMonGetVariableSOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonGetVariableSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonGetVariableSCompleted(Me, New MonGetVariableSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds DataSize to the request and returns readData as an array of MONDRYRUN, one item
        ''' element per entry. DataSize is sent as given, with no check against MaxSamples or the
        ''' buffers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonGetDryRun-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonGetDryRun(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByVal DataSize As UInteger, ByRef numSampleRead As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef readData() As MONDRYRUN, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef timeBuffer() As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Inputs go in the order ChannelID, VariableID, MaxSamples, DataSize. The reply layout
            ' matches MonGetVariable, with readData at index 2 in place of the Double buffer.
            Dim results() As Object = Me.Invoke("MonGetDryRun", New Object() {ChannelID, VariableID, MaxSamples, DataSize})
            numSampleRead = CType(results(1),UShort)
            ' The serializer has already built a MONDRYRUN array from the declared signature, so
            ' this cast only unboxes it. A nil array arrives as Nothing, and casting Nothing does
            ' not throw.
            readData = CType(results(2),MONDRYRUN())
            timeBuffer = CType(results(3),Long())
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub MonGetDryRunAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByVal DataSize As UInteger)
            Me.MonGetDryRunAsync(ChannelID, VariableID, MaxSamples, DataSize, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four inputs, as in the blocking call. readData and timeBuffer are delivered through
        ''' MonGetDryRunCompleted.
        ''' </summary>
        Public Overloads Sub MonGetDryRunAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByVal DataSize As UInteger, ByVal userState As Object)
            If (Me.MonGetDryRunOperationCompleted Is Nothing) Then
                Me.MonGetDryRunOperationCompleted = AddressOf Me.OnMonGetDryRunOperationCompleted
            End If
            Me.InvokeAsync("MonGetDryRun", New Object() {ChannelID, VariableID, MaxSamples, DataSize}, Me.MonGetDryRunOperationCompleted, userState)
        End Sub
        
        Private Sub OnMonGetDryRunOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonGetDryRunCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonGetDryRunCompleted(Me, New MonGetDryRunCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as MonGetVariable, but readData holds MONENTEMOVI entries. numSampleRead is
        ''' at index 1 and timeBuffer at index 3, before the error pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="MonGetMov-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MonGetMov(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByRef numSampleRead As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef readData() As MONENTEMOVI, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef timeBuffer() As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The request again carries three inputs. Results hold six entries, and their order
            ' must track the ByRef parameters below.
            Dim results() As Object = Me.Invoke("MonGetMov", New Object() {ChannelID, VariableID, MaxSamples})
            numSampleRead = CType(results(1),UShort)
            readData = CType(results(2),MONENTEMOVI())
            timeBuffer = CType(results(3),Long())
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub MonGetMovAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort)
            Me.MonGetMovAsync(ChannelID, VariableID, MaxSamples, Nothing)
        End Sub
        
        ''' <summary>
        ''' Mirrors MonGetVariableAsync with the MonGetMov operation name and its own callback
        ''' field.
        ''' </summary>
        Public Overloads Sub MonGetMovAsync(ByVal ChannelID As UInteger, ByVal VariableID As UShort, ByVal MaxSamples As UShort, ByVal userState As Object)
            If (Me.MonGetMovOperationCompleted Is Nothing) Then
                Me.MonGetMovOperationCompleted = AddressOf Me.OnMonGetMovOperationCompleted
            End If
            Me.InvokeAsync("MonGetMov", New Object() {ChannelID, VariableID, MaxSamples}, Me.MonGetMovOperationCompleted, userState)
        End Sub
        
        Private Sub OnMonGetMovOperationCompleted(ByVal arg As Object)
            If (Not (Me.MonGetMovCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MonGetMovCompleted(Me, New MonGetMovCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes an axis number rather than a channel and returns one DRIVEBASICINFO object.
        ''' Results are {retval, DriveBasicInfo, ErrClass, ErrNum}.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetDriveBasicInfo-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDriveBasicInfo(ByVal AxisID As UShort, ByRef DriveBasicInfo As DRIVEBASICINFO, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("GetDriveBasicInfo", New Object() {AxisID})
            ' The object is a new instance built by the serializer from the reply, so changing it
            ' has no effect on the remote side.
            DriveBasicInfo = CType(results(1),DRIVEBASICINFO)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetDriveBasicInfoAsync(ByVal AxisID As UShort)
            Me.GetDriveBasicInfoAsync(AxisID, Nothing)
        End Sub
        
        ''' <summary>
        ''' One input, AxisID. The DRIVEBASICINFO object arrives through the event args after the
        ''' call ends.
        ''' </summary>
        Public Overloads Sub GetDriveBasicInfoAsync(ByVal AxisID As UShort, ByVal userState As Object)
            If (Me.GetDriveBasicInfoOperationCompleted Is Nothing) Then
                Me.GetDriveBasicInfoOperationCompleted = AddressOf Me.OnGetDriveBasicInfoOperationCompleted
            End If
            Me.InvokeAsync("GetDriveBasicInfo", New Object() {AxisID}, Me.GetDriveBasicInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDriveBasicInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDriveBasicInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDriveBasicInfoCompleted(Me, New GetDriveBasicInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' NumVar is the only input, and Value returns a nullable array of Long items. This method
        ''' does not check that the array length relates to NumVar.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadStatistics-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadStatistics(ByVal NumVar As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
            System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Value() As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Results are {retval, Value, ErrClass, ErrNum}, four entries.
            Dim results() As Object = Me.Invoke("ReadStatistics", New Object() {NumVar})
            Value = CType(results(1),Long())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub ReadStatisticsAsync(ByVal NumVar As UShort)
            Me.ReadStatisticsAsync(NumVar, Nothing)
        End Sub
        
        Public Overloads Sub ReadStatisticsAsync(ByVal NumVar As UShort, ByVal userState As Object)
            If (Me.ReadStatisticsOperationCompleted Is Nothing) Then
                Me.ReadStatisticsOperationCompleted = AddressOf Me.OnReadStatisticsOperationCompleted
            End If
            Me.InvokeAsync("ReadStatistics", New Object() {NumVar}, Me.ReadStatisticsOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadStatisticsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadStatisticsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadStatisticsCompleted(Me, New ReadStatisticsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no inputs and returns baseFrequency as a Long at index 1, before the error pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadStatisticsBaseFrequency-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadStatisticsBaseFrequency(ByRef baseFrequency As Long, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is a zero-length array, so the request is an empty wrapper element
            ' with no parameters.
            Dim results() As Object = Me.Invoke("ReadStatisticsBaseFrequency", New Object(-1) {})
            baseFrequency = CType(results(1),Long)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub ReadStatisticsBaseFrequencyAsync()
            Me.ReadStatisticsBaseFrequencyAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Also parameterless. Only userState distinguishes one pending call from another.
        ''' </summary>
        Public Overloads Sub ReadStatisticsBaseFrequencyAsync(ByVal userState As Object)
            If (Me.ReadStatisticsBaseFrequencyOperationCompleted Is Nothing) Then
                Me.ReadStatisticsBaseFrequencyOperationCompleted = AddressOf Me.OnReadStatisticsBaseFrequencyOperationCompleted
            End If
            Me.InvokeAsync("ReadStatisticsBaseFrequency", New Object(-1) {}, Me.ReadStatisticsBaseFrequencyOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadStatisticsBaseFrequencyOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadStatisticsBaseFrequencyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadStatisticsBaseFrequencyCompleted(Me, New ReadStatisticsBaseFrequencyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Also input-free. It returns two UShort outputs, ActiveAmp then RunningAmp, ahead of the
        ''' error pair, so results hold five entries.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetActiveAmp-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetActiveAmp(ByRef ActiveAmp As UShort, ByRef RunningAmp As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Results are {retval, ActiveAmp, RunningAmp, ErrClass, ErrNum}. Swapping indices 1
            ' and 2 would silently exchange the two outputs, because both are UShort.
            Dim results() As Object = Me.Invoke("GetActiveAmp", New Object(-1) {})
            ActiveAmp = CType(results(1),UShort)
            RunningAmp = CType(results(2),UShort)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub GetActiveAmpAsync()
            Me.GetActiveAmpAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetActiveAmpAsync(ByVal userState As Object)
            If (Me.GetActiveAmpOperationCompleted Is Nothing) Then
                Me.GetActiveAmpOperationCompleted = AddressOf Me.OnGetActiveAmpOperationCompleted
            End If
            Me.InvokeAsync("GetActiveAmp", New Object(-1) {}, Me.GetActiveAmpOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetActiveAmpOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetActiveAmpCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetActiveAmpCompleted(Me, New GetActiveAmpCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ActiveAmp and receives only the return value and the error pair. The proxy keeps
        ''' no copy of the value, so GetActiveAmp is the way to read the state back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="SetActiveAmp-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetActiveAmp(ByVal ActiveAmp As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' One input in, three parts back: {retval, ErrClass, ErrNum}.
            Dim results() As Object = Me.Invoke("SetActiveAmp", New Object() {ActiveAmp})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub SetActiveAmpAsync(ByVal ActiveAmp As UShort)
            Me.SetActiveAmpAsync(ActiveAmp, Nothing)
        End Sub
        
        ''' <summary>
        ''' One input, ActiveAmp. Only status values come back through SetActiveAmpCompleted.
        ''' </summary>
        Public Overloads Sub SetActiveAmpAsync(ByVal ActiveAmp As UShort, ByVal userState As Object)
            If (Me.SetActiveAmpOperationCompleted Is Nothing) Then
                Me.SetActiveAmpOperationCompleted = AddressOf Me.OnSetActiveAmpOperationCompleted
            End If
            Me.InvokeAsync("SetActiveAmp", New Object() {ActiveAmp}, Me.SetActiveAmpOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetActiveAmpOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetActiveAmpCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetActiveAmpCompleted(Me, New SetActiveAmpCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method without adding behavior and forwards userState as given. The
        ''' base class matches it against the userState supplied to an earlier Async call.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Reports whether url names the host localhost on a port of 1024 or above. For example,
        ''' host localhost with port 8080 gives true. The same host with no port gives false,
        ''' because an http URI then reports port 80, which is below 1024.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing is rejected before parsing, because a System.Uri cannot be built from it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed url throws UriFormatException here instead of returning
            ' false.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host name is compared ordinally and ignoring case, so LOCALHOST matches. A
            ' loopback address written as digits does not match, because only the name is tested.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Serializable data carrier whose XML type name is ORIGIN-TABLE-II. VB identifiers cannot
    ''' contain hyphens, so the attribute maps the hyphenated schema name onto this class and must
    ''' keep that exact text. XmlSerializer fills it through the public properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="ORIGIN-TABLE-II", [Namespace]:="urn:OPENcontrol")>  _
    Public Class ORIGINTABLEII
        
        ''' <summary>
        ''' Backing field for AxisVal. It is Nothing until set or deserialized, and it stays Nothing
        ''' when the XML sends the array as nil.
        ''' </summary>
        Private axisValField() As Double
        
        Private externTypeField As UShort
        
        Private externIndField As UShort
        
        ''' <summary>
        ''' Backing field for Descr, a UShort array with no fixed length enforced by this class.
        ''' </summary>
        Private descrField() As UShort
        
        ''' <summary>
        ''' Each value is written as an item element inside AxisVal. IsNullable on the array lets
        ''' the whole array be sent as nil, while individual items may not be nil.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)>  _
        Public Property AxisVal() As Double()
            Get
                Return Me.axisValField
            End Get
            Set
                Me.axisValField = value
            End Set
        End Property
        
        Public Property ExternType() As UShort
            Get
                Return Me.externTypeField
            End Get
            Set
                Me.externTypeField = value
            End Set
        End Property
        
        Public Property ExternInd() As UShort
            Get
                Return Me.externIndField
            End Get
            Set
                Me.externIndField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same item-element layout as AxisVal, with the same rule that the array may be nil but
        ''' its items may not.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)>  _
        Public Property Descr() As UShort()
            Get
                Return Me.descrField
            End Get
            Set
                Me.descrField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type of GetDriveBasicInfo. All five numeric members are ULong, and the two Byte array
    ''' members travel as base64Binary.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:OPENcontrol")>  _
    Public Class DRIVEBASICINFO
        
        ''' <summary>
        ''' The numeric identifiers are unsigned 64-bit. Converting one to Long in caller code
        ''' throws OverflowException for values above Long.MaxValue.
        ''' </summary>
        Private vendorIDField As ULong
        
        Private partNumberCodedField As ULong
        
        ''' <summary>
        ''' Holds raw bytes decoded by the serializer from base64. Turning them into a String is
        ''' left to the caller, who must choose an encoding.
        ''' </summary>
        Private partNumberAsciiField() As Byte
        
        Private serialNumberCodedField As ULong
        
        Private serialNumberAsciiField() As Byte
        
        Private firmwareVersionField As ULong
        
        Private hardwareVersionField As ULong
        
        Public Property VendorID() As ULong
            Get
                Return Me.vendorIDField
            End Get
            Set
                Me.vendorIDField = value
            End Set
        End Property
        
        Public Property PartNumberCoded() As ULong
            Get
                Return Me.partNumberCodedField
            End Get
            Set
                Me.partNumberCodedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' base64Binary with IsNullable set: a nil element gives Nothing, so callers should test
        ''' before reading Length.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property PartNumberAscii() As Byte()
            Get
                Return Me.partNumberAsciiField
            End Get
            Set
                Me.partNumberAsciiField = value
            End Set
        End Property
        
        Public Property SerialNumberCoded() As ULong
            Get
                Return Me.serialNumberCodedField
            End Get
            Set
                Me.serialNumberCodedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same encoding and nil rule as PartNumberAscii.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property SerialNumberAscii() As Byte()
            Get
                Return Me.serialNumberAsciiField
            End Get
            Set
                Me.serialNumberAsciiField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A single ULong with no structure imposed by this class. Any split into version parts is
        ''' up to the reader.
        ''' </summary>
        Public Property FirmwareVersion() As ULong
            Get
                Return Me.firmwareVersionField
            End Get
            Set
                Me.firmwareVersionField = value
            End Set
        End Property
        
        Public Property HardwareVersion() As ULong
            Get
                Return Me.hardwareVersionField
            End Get
            Set
                Me.hardwareVersionField = value
            End Set
        End Property
    End Class
    
End Namespace
