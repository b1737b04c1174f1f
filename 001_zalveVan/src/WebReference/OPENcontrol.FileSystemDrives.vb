' Client-side SOAP calls to a service in the urn:OPENcontrol namespace. The service reads a binary
' file, gets and sets a security level, counts, lists, resolves, adds, removes and reloads drives,
' and creates directories and files. Each operation is a blocking function that sends its inputs
' through Invoke and copies the returned object array into ByRef outputs. Each operation also has
' two async overloads that start InvokeAsync, and a private callback that turns the base-class
' completion arguments into a typed Completed event. The only state kept between calls is one
' cached completion delegate per operation.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Document/literal wrapped binding. The request is one element named after the operation
        ''' in urn:OPENcontrol, and the reply is read from an element named with the operation name
        ''' plus "-R". The function's return value maps to the "retval" child. Invoke finds this
        ''' attribute by method name, so the string passed to Invoke must stay equal to the name of
        ''' the function that carries it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetBinaryFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBinaryFile(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByVal Size As UInteger, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByRef Data() As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Only PathName and Size go into the request. Data, ErrClass and ErrNum are ByRef but
            ' absent from the array, so they are output only and whatever the caller passes in is
            ' ignored. Invoke blocks until the reply arrives and throws on a fault or transport
            ' error, and in that case none of the outputs below is assigned.
            Dim results() As Object = Me.Invoke("GetBinaryFile", New Object() {PathName, Size})
            ' results holds the return value first, then each output in declaration order: 0 =
            ' retval, 1 = Data, 2 = ErrClass, 3 = ErrNum. Data is declared nullable base64Binary,
            ' so a nil element yields Nothing here rather than an array.
            Data = CType(results(1),Byte())
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' Service-level status comes back only as values: retval here, plus ErrClass and
            ' ErrNum above. This method inspects none of them, so a reply without a SOAP fault
            ' returns normally whatever those numbers say.
            Return CType(results(0),UShort)
        End Function
        
        ''' <summary>
        ''' Shorthand overload that passes Nothing as userState. The completion handler then cannot
        ''' tell overlapping calls apart through UserState, and CancelAsync has no key to cancel
        ''' this particular call by.
        ''' </summary>
        Public Overloads Sub GetBinaryFileAsync(ByVal PathName As String, ByVal Size As UInteger)
            Me.GetBinaryFileAsync(PathName, Size, Nothing)
        End Sub
        
        ''' <summary>
        ''' A non-null userState is the key the base class tracks for a pending call, so it must
        ''' differ from the state of any call of this proxy still in flight. It also comes back
        ''' unchanged in the event arguments.
        ''' </summary>
        Public Overloads Sub GetBinaryFileAsync(ByVal PathName As String, ByVal Size As UInteger, ByVal userState As Object)
            ' The callback delegate is created on the first async call and kept in a field, so
            ' every later call of this operation reuses that same delegate. The check takes no
            ' lock, so two threads starting at once may each assign a delegate to the same method.
            If (Me.GetBinaryFileOperationCompleted Is Nothing) Then
                Me.GetBinaryFileOperationCompleted = AddressOf Me.OnGetBinaryFileOperationCompleted
            End If
            ' Returns at once; the request runs in the background and
            ' OnGetBinaryFileOperationCompleted is called when it finishes, faults or is
            ' cancelled. As in the blocking call, only the two inputs are sent.
            Me.InvokeAsync("GetBinaryFile", New Object() {PathName, Size}, Me.GetBinaryFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync. arg is the base class's
        ''' InvokeCompletedEventArgs, whose Results array comes from the same method description as
        ''' the blocking call's results.
        ''' </summary>
        Private Sub OnGetBinaryFileOperationCompleted(ByVal arg As Object)
            ' GetBinaryFileCompletedEvent is the backing delegate Visual Basic creates for the
            ' GetBinaryFileCompleted event. When no handler is attached, the reply is dropped
            ' without building event arguments; RaiseEvent alone would also do nothing, so the
            ' check only skips the cast and allocation.
            If (Not (Me.GetBinaryFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments receive the raw Results array together with Error, Cancelled
                ' and UserState. The completion is delivered through the synchronization context
                ' captured when the call started, such as the UI thread of a forms application.
                RaiseEvent GetBinaryFileCompleted(Me, New GetBinaryFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request carries Password and a SECURITYLEVEL. The reply fills OldSecurityLevel from
        ''' its second slot, and the same four-slot layout as GetBinaryFile applies.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSSetSecurityLevel-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSSetSecurityLevel(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Password As String, ByVal SecurityLevel As SECURITYLEVEL, ByRef OldSecurityLevel As SECURITYLEVEL, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Password is a nullable element, so passing Nothing sends an element marked xsi:nil
            ' instead of leaving it out. The enum is boxed into the array by value.
            Dim results() As Object = Me.Invoke("LogFSSetSecurityLevel", New Object() {Password, SecurityLevel})
            ' CType unboxes the deserialized enum value. A reply whose value the serializer cannot
            ' map to SECURITYLEVEL fails inside Invoke before this line is reached.
            OldSecurityLevel = CType(results(1),SECURITYLEVEL)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSSetSecurityLevelAsync(ByVal Password As String, ByVal SecurityLevel As SECURITYLEVEL)
            Me.LogFSSetSecurityLevelAsync(Password, SecurityLevel, Nothing)
        End Sub
        
        Public Overloads Sub LogFSSetSecurityLevelAsync(ByVal Password As String, ByVal SecurityLevel As SECURITYLEVEL, ByVal userState As Object)
            If (Me.LogFSSetSecurityLevelOperationCompleted Is Nothing) Then
                Me.LogFSSetSecurityLevelOperationCompleted = AddressOf Me.OnLogFSSetSecurityLevelOperationCompleted
            End If
            ' SecurityLevel is boxed into a new array when the call starts, so changing the
            ' caller's variable afterwards does not change what is sent.
            Me.InvokeAsync("LogFSSetSecurityLevel", New Object() {Password, SecurityLevel}, Me.LogFSSetSecurityLevelOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unlike the blocking call, nothing here writes to caller variables. OldSecurityLevel,
        ''' ErrClass and ErrNum reach a handler only inside the Results array held by the event
        ''' arguments.
        ''' </summary>
        Private Sub OnLogFSSetSecurityLevelOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSSetSecurityLevelCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSSetSecurityLevelCompleted(Me, New LogFSSetSecurityLevelCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no inputs. All three ByRef parameters are output only and are overwritten from the
        ''' reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetSecurityLevel-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetSecurityLevel(ByRef SecurityLevel As SECURITYLEVEL, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' New Object(-1) {} is an array with upper bound -1, that is, length 0, so the wrapped
            ' request element is sent with no child elements.
            Dim results() As Object = Me.Invoke("LogFSGetSecurityLevel", New Object(-1) {})
            ' Slot 1 is SecurityLevel, followed by the error pair in slots 2 and 3.
            SecurityLevel = CType(results(1),SECURITYLEVEL)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSGetSecurityLevelAsync()
            Me.LogFSGetSecurityLevelAsync(Nothing)
        End Sub
        
        Public Overloads Sub LogFSGetSecurityLevelAsync(ByVal userState As Object)
            If (Me.LogFSGetSecurityLevelOperationCompleted Is Nothing) Then
                Me.LogFSGetSecurityLevelOperationCompleted = AddressOf Me.OnLogFSGetSecurityLevelOperationCompleted
            End If
            ' A fresh empty array is allocated on each call, so no argument array is shared
            ' between pending requests.
            Me.InvokeAsync("LogFSGetSecurityLevel", New Object(-1) {}, Me.LogFSGetSecurityLevelOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSGetSecurityLevelOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSGetSecurityLevelCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetSecurityLevelCompleted(Me, New LogFSGetSecurityLevelCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UseLongFileNames comes back as a UShort, not a Boolean, and the proxy passes the raw
        ''' number through without mapping it to True or False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSLongFileNames-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSLongFileNames(ByRef UseLongFileNames As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("LogFSLongFileNames", New Object(-1) {})
            ' Slot 1 holds the UShort flag; the error pair follows in slots 2 and 3 as usual.
            UseLongFileNames = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSLongFileNamesAsync()
            Me.LogFSLongFileNamesAsync(Nothing)
        End Sub
        
        Public Overloads Sub LogFSLongFileNamesAsync(ByVal userState As Object)
            ' Lazy delegate setup, the same as for every operation here; the field is per
            ' instance, so separate proxy objects never share it.
            If (Me.LogFSLongFileNamesOperationCompleted Is Nothing) Then
                Me.LogFSLongFileNamesOperationCompleted = AddressOf Me.OnLogFSLongFileNamesOperationCompleted
            End If
            Me.InvokeAsync("LogFSLongFileNames", New Object(-1) {}, Me.LogFSLongFileNamesOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSLongFileNamesOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSLongFileNamesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the flag from Results, not from a ByRef variable, because no
                ' caller variable exists on the async path.
                RaiseEvent LogFSLongFileNamesCompleted(Me, New LogFSLongFileNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two counts come back, so this reply has five slots rather than four.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetNumDrive-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetNumDrive(ByRef NumHiddenDrive As UShort, ByRef NumUserDrive As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Layout example: results(0) = retval, (1) = NumHiddenDrive, (2) = NumUserDrive, (3) =
            ' ErrClass, (4) = ErrNum. Adding or reordering an output in the signature shifts these
            ' indices, and every CType below must follow.
            Dim results() As Object = Me.Invoke("LogFSGetNumDrive", New Object(-1) {})
            NumHiddenDrive = CType(results(1),UShort)
            NumUserDrive = CType(results(2),UShort)
            ' The error pair sits one slot later than in the single-output operations; reading
            ' index 2 here would return NumUserDrive instead.
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSGetNumDriveAsync()
            Me.LogFSGetNumDriveAsync(Nothing)
        End Sub
        
        Public Overloads Sub LogFSGetNumDriveAsync(ByVal userState As Object)
            If (Me.LogFSGetNumDriveOperationCompleted Is Nothing) Then
                Me.LogFSGetNumDriveOperationCompleted = AddressOf Me.OnLogFSGetNumDriveOperationCompleted
            End If
            Me.InvokeAsync("LogFSGetNumDrive", New Object(-1) {}, Me.LogFSGetNumDriveOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSGetNumDriveOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSGetNumDriveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetNumDriveCompleted(Me, New LogFSGetNumDriveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one drive name per round trip: the caller sends an Index and gets back a single
        ''' name, so listing n names takes n calls. The valid index range is decided by the service
        ''' and is not checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetDriveList-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetDriveList(ByVal Index As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef DriveName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Index is boxed as a UShort, so the sent value always lies between 0 and 65535; a
            ' negative or larger value cannot be passed at all.
            Dim results() As Object = Me.Invoke("LogFSGetDriveList", New Object() {Index})
            ' DriveName is declared nullable, so a nil element arrives here as Nothing and CType
            ' to String keeps it as Nothing.
            DriveName = CType(results(1),String)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSGetDriveListAsync(ByVal Index As UShort)
            Me.LogFSGetDriveListAsync(Index, Nothing)
        End Sub
        
        Public Overloads Sub LogFSGetDriveListAsync(ByVal Index As UShort, ByVal userState As Object)
            If (Me.LogFSGetDriveListOperationCompleted Is Nothing) Then
                Me.LogFSGetDriveListOperationCompleted = AddressOf Me.OnLogFSGetDriveListOperationCompleted
            End If
            Me.InvokeAsync("LogFSGetDriveList", New Object() {Index}, Me.LogFSGetDriveListOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSGetDriveListOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSGetDriveListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetDriveListCompleted(Me, New LogFSGetDriveListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request and reply shape as LogFSGetDriveList; only the operation name sent differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetHiddenDriveList-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetHiddenDriveList(ByVal Index As UShort, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef DriveName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The Index travels exactly as in the user-drive list call, boxed into a one-element
            ' array.
            Dim results() As Object = Me.Invoke("LogFSGetHiddenDriveList", New Object() {Index})
            DriveName = CType(results(1),String)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSGetHiddenDriveListAsync(ByVal Index As UShort)
            Me.LogFSGetHiddenDriveListAsync(Index, Nothing)
        End Sub
        
        Public Overloads Sub LogFSGetHiddenDriveListAsync(ByVal Index As UShort, ByVal userState As Object)
            If (Me.LogFSGetHiddenDriveListOperationCompleted Is Nothing) Then
                Me.LogFSGetHiddenDriveListOperationCompleted = AddressOf Me.OnLogFSGetHiddenDriveListOperationCompleted
            End If
            Me.InvokeAsync("LogFSGetHiddenDriveList", New Object() {Index}, Me.LogFSGetHiddenDriveListOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSGetHiddenDriveListOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSGetHiddenDriveListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetHiddenDriveListCompleted(Me, New LogFSGetHiddenDriveListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Resolves a drive name together with a SECURITYLEVEL to a path string returned in
        ''' DrivePath.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetDrivePath-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetDrivePath(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal DriveName As String, ByVal SecurityLevel As SECURITYLEVEL, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef DrivePath As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The array order must match the parameter order of this function, because the
            ' serializer pairs array entries with parameters by position; swapping the entries
            ' would put each value under the wrong element.
            Dim results() As Object = Me.Invoke("LogFSGetDrivePath", New Object() {DriveName, SecurityLevel})
            ' A nil DrivePath element yields Nothing; the error pair follows in slots 2 and 3.
            DrivePath = CType(results(1),String)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSGetDrivePathAsync(ByVal DriveName As String, ByVal SecurityLevel As SECURITYLEVEL)
            Me.LogFSGetDrivePathAsync(DriveName, SecurityLevel, Nothing)
        End Sub
        
        Public Overloads Sub LogFSGetDrivePathAsync(ByVal DriveName As String, ByVal SecurityLevel As SECURITYLEVEL, ByVal userState As Object)
            If (Me.LogFSGetDrivePathOperationCompleted Is Nothing) Then
                Me.LogFSGetDrivePathOperationCompleted = AddressOf Me.OnLogFSGetDrivePathOperationCompleted
            End If
            ' Both inputs are copied into the request array at call time, as in the blocking
            ' version.
            Me.InvokeAsync("LogFSGetDrivePath", New Object() {DriveName, SecurityLevel}, Me.LogFSGetDrivePathOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSGetDrivePathOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSGetDrivePathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetDrivePathCompleted(Me, New LogFSGetDrivePathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds a drive from four inputs and returns no data of its own, so only retval and the
        ''' error pair come back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSAddDrive-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSAddDrive(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal DriveName As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByVal Temporary As Boolean, ByVal SecurityLevel As SECURITYLEVEL, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Four inputs in declaration order; Temporary goes out as an XML boolean element
            ' alongside the two nullable strings and the enum.
            Dim results() As Object = Me.Invoke("LogFSAddDrive", New Object() {DriveName, PathName, Temporary, SecurityLevel})
            ' With no data outputs, the error pair moves down to slots 1 and 2, and the reply has
            ' three slots in all.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSAddDriveAsync(ByVal DriveName As String, ByVal PathName As String, ByVal Temporary As Boolean, ByVal SecurityLevel As SECURITYLEVEL)
            Me.LogFSAddDriveAsync(DriveName, PathName, Temporary, SecurityLevel, Nothing)
        End Sub
        
        Public Overloads Sub LogFSAddDriveAsync(ByVal DriveName As String, ByVal PathName As String, ByVal Temporary As Boolean, ByVal SecurityLevel As SECURITYLEVEL, ByVal userState As Object)
            If (Me.LogFSAddDriveOperationCompleted Is Nothing) Then
                Me.LogFSAddDriveOperationCompleted = AddressOf Me.OnLogFSAddDriveOperationCompleted
            End If
            ' The completion handler learns only whether the call faulted and the three status
            ' values carried in Results.
            Me.InvokeAsync("LogFSAddDrive", New Object() {DriveName, PathName, Temporary, SecurityLevel}, Me.LogFSAddDriveOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSAddDriveOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSAddDriveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSAddDriveCompleted(Me, New LogFSAddDriveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a drive name and a SECURITYLEVEL and, like LogFSAddDrive, returns only status
        ''' values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSRemoveDrive-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSRemoveDrive(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal DriveName As String, ByVal SecurityLevel As SECURITYLEVEL, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            Dim results() As Object = Me.Invoke("LogFSRemoveDrive", New Object() {DriveName, SecurityLevel})
            ' Three-slot reply: ErrClass at 1 and ErrNum at 2 after retval.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSRemoveDriveAsync(ByVal DriveName As String, ByVal SecurityLevel As SECURITYLEVEL)
            Me.LogFSRemoveDriveAsync(DriveName, SecurityLevel, Nothing)
        End Sub
        
        Public Overloads Sub LogFSRemoveDriveAsync(ByVal DriveName As String, ByVal SecurityLevel As SECURITYLEVEL, ByVal userState As Object)
            If (Me.LogFSRemoveDriveOperationCompleted Is Nothing) Then
                Me.LogFSRemoveDriveOperationCompleted = AddressOf Me.OnLogFSRemoveDriveOperationCompleted
            End If
            ' Each pending removal can be told apart only through the userState given here.
            Me.InvokeAsync("LogFSRemoveDrive", New Object() {DriveName, SecurityLevel}, Me.LogFSRemoveDriveOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSRemoveDriveOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSRemoveDriveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSRemoveDriveCompleted(Me, New LogFSRemoveDriveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No inputs and no data outputs, so success or failure of this call is conveyed only by
        ''' retval, ErrClass and ErrNum, or by an exception from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSReloadDriveList-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSReloadDriveList(ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Empty request array again; the three-slot reply is read below.
            Dim results() As Object = Me.Invoke("LogFSReloadDriveList", New Object(-1) {})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSReloadDriveListAsync()
            Me.LogFSReloadDriveListAsync(Nothing)
        End Sub
        
        Public Overloads Sub LogFSReloadDriveListAsync(ByVal userState As Object)
            If (Me.LogFSReloadDriveListOperationCompleted Is Nothing) Then
                Me.LogFSReloadDriveListOperationCompleted = AddressOf Me.OnLogFSReloadDriveListOperationCompleted
            End If
            ' Same empty-array request as the blocking call, started without waiting for the
            ' reply.
            Me.InvokeAsync("LogFSReloadDriveList", New Object(-1) {}, Me.LogFSReloadDriveListOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSReloadDriveListOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSReloadDriveListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSReloadDriveListCompleted(Me, New LogFSReloadDriveListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Creates a directory from a single path and returns only status.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSCreateDir-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSCreateDir(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' PathName is nullable, so Nothing is sent as a nil element rather than being stopped
            ' on the client.
            Dim results() As Object = Me.Invoke("LogFSCreateDir", New Object() {PathName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSCreateDirAsync(ByVal PathName As String)
            Me.LogFSCreateDirAsync(PathName, Nothing)
        End Sub
        
        Public Overloads Sub LogFSCreateDirAsync(ByVal PathName As String, ByVal userState As Object)
            If (Me.LogFSCreateDirOperationCompleted Is Nothing) Then
                Me.LogFSCreateDirOperationCompleted = AddressOf Me.OnLogFSCreateDirOperationCompleted
            End If
            ' The path is copied into the request when the call starts; later changes to the
            ' caller's string variable do not affect it.
            Me.InvokeAsync("LogFSCreateDir", New Object() {PathName}, Me.LogFSCreateDirOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSCreateDirOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSCreateDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSCreateDirCompleted(Me, New LogFSCreateDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request and reply shape as LogFSCreateDir; only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSCreateFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSCreateFile(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' One input, three-slot reply: retval, ErrClass, ErrNum.
            Dim results() As Object = Me.Invoke("LogFSCreateFile", New Object() {PathName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        Public Overloads Sub LogFSCreateFileAsync(ByVal PathName As String)
            Me.LogFSCreateFileAsync(PathName, Nothing)
        End Sub
        
        Public Overloads Sub LogFSCreateFileAsync(ByVal PathName As String, ByVal userState As Object)
            If (Me.LogFSCreateFileOperationCompleted Is Nothing) Then
                Me.LogFSCreateFileOperationCompleted = AddressOf Me.OnLogFSCreateFileOperationCompleted
            End If
            ' The cached delegate makes every async file creation complete through
            ' OnLogFSCreateFileOperationCompleted.
            Me.InvokeAsync("LogFSCreateFile", New Object() {PathName}, Me.LogFSCreateFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSCreateFileOperationCompleted(ByVal arg As Object)
            ' With no handler attached to LogFSCreateFileCompleted, an async call's outcome,
            ' including any error, is silently discarded.
            If (Not (Me.LogFSCreateFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSCreateFileCompleted(Me, New LogFSCreateFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
