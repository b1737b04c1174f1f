' Exposes the server's remote file-system operations as SOAP calls. Each operation has three
' parts: a blocking function, a pair of asynchronous starters, and a private completion handler.
' The blocking function passes only its ByVal arguments to the base class Invoke. It then unpacks
' the returned object array, where slot 0 is the UShort return value and the later slots fill the
' ByRef parameters in declaration order. The asynchronous starters bind a per-operation callback
' field on first use and hand the same arguments to InvokeAsync, and the handler turns each
' completion into the matching Completed event. Directory listing takes three calls:
' LogFSFindFirst returns a Finder value that LogFSFindNext and LogFSFindClose take as input.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace WebReference
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetFileSize-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetFileSize(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByRef Size As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The string must name this method exactly, because the base class finds the method by
            ' that name to read its SOAP attribute and parameter layout. The object array carries
            ' only the in-parameter PathName, since ByRef parameters are outputs the request never
            ' sends. If the call faults or the connection fails, Invoke throws and none of the
            ' ByRef outputs below are assigned.
            Dim results() As Object = Me.Invoke("LogFSGetFileSize", New Object() {PathName})
            ' Slot 0 holds the return value, and the following slots match the ByRef parameters in
            ' declaration order. For a response carrying retval, Size, ErrClass and ErrNum,
            ' results has four elements and Size comes from index 1.
            Size = CType(results(1),UInteger)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The return value is read last but sits at index 0, the element mapped to retval;
            ' ErrClass and ErrNum are returned separately from it.
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSGetFileSizeAsync(ByVal PathName As String)
            ' Passing Nothing as userState means the completion event cannot tell this call apart
            ' from another call started without a state object.
            Me.LogFSGetFileSizeAsync(PathName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSGetFileSizeAsync(ByVal PathName As String, ByVal userState As Object)
            ' The callback field is created on first use and then reused by every later
            ' asynchronous LogFSGetFileSize call on this instance.
            If (Me.LogFSGetFileSizeOperationCompleted Is Nothing) Then
                Me.LogFSGetFileSizeOperationCompleted = AddressOf Me.OnLogFSGetFileSizeOperationCompleted
            End If
            ' InvokeAsync returns at once. When the response arrives or the call fails, the base
            ' class calls the bound callback with an InvokeCompletedEventArgs. userState travels
            ' unchanged into that object, so a handler can match the result to its request.
            Me.InvokeAsync("LogFSGetFileSize", New Object() {PathName}, Me.LogFSGetFileSizeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous LogFSGetFileSize finishes and forwards Results, Error,
        ''' Cancelled and UserState into the operation's own event arguments.
        ''' </summary>
        Private Sub OnLogFSGetFileSizeOperationCompleted(ByVal arg As Object)
            ' LogFSGetFileSizeCompletedEvent is the hidden delegate field VB keeps for the
            ' LogFSGetFileSizeCompleted event. With no handler attached, the completion, including
            ' any error it carries, is dropped without being raised.
            If (Not (Me.LogFSGetFileSizeCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs to callbacks registered
                ' through InvokeAsync, so this cast matches the object it receives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the same object array the blocking call unpacks, so slot 0 is the
                ' return value here too and the outputs follow in the same order.
                RaiseEvent LogFSGetFileSizeCompleted(Me, New LogFSGetFileSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetFileAttrib-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetFileAttrib(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByRef Attrib As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The request has the same shape as LogFSGetFileSize: only PathName is sent, and
            ' Attrib is an output filled from the response.
            Dim results() As Object = Me.Invoke("LogFSGetFileAttrib", New Object() {PathName})
            ' Attrib is taken from index 1 as the raw UInteger the server returned; no bits are
            ' read or changed on the client side.
            Attrib = CType(results(1),UInteger)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSGetFileAttribAsync(ByVal PathName As String)
            ' Delegates to the three-argument overload with no state object, so completions of
            ' overlapping calls cannot be told apart.
            Me.LogFSGetFileAttribAsync(PathName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSGetFileAttribAsync(ByVal PathName As String, ByVal userState As Object)
            ' This check uses the same lazy binding as the other operations; each operation owns
            ' its own callback field, so completions never cross between operations.
            If (Me.LogFSGetFileAttribOperationCompleted Is Nothing) Then
                Me.LogFSGetFileAttribOperationCompleted = AddressOf Me.OnLogFSGetFileAttribOperationCompleted
            End If
            Me.InvokeAsync("LogFSGetFileAttrib", New Object() {PathName}, Me.LogFSGetFileAttribOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base class completion into LogFSGetFileAttribCompleted and is reached only
        ''' through the callback bound in LogFSGetFileAttribAsync.
        ''' </summary>
        Private Sub OnLogFSGetFileAttribOperationCompleted(ByVal arg As Object)
            ' If no handler is subscribed, the result is discarded here, including any error.
            If (Not (Me.LogFSGetFileAttribCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetFileAttribCompleted(Me, New LogFSGetFileAttribCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSSetFileAttrib-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSSetFileAttrib(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByVal Attrib As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Attrib is an input here, so the request carries two elements in the order PathName,
            ' Attrib, matching the signature's in-parameters. Reordering them would send each
            ' value under the other's element name.
            Dim results() As Object = Me.Invoke("LogFSSetFileAttrib", New Object() {PathName, Attrib})
            ' With no data output, ErrClass and ErrNum move up to indices 1 and 2, so this
            ' response array has three slots rather than four.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSSetFileAttribAsync(ByVal PathName As String, ByVal Attrib As UInteger)
            ' Forwards to the overload that takes userState, with Nothing as the state.
            Me.LogFSSetFileAttribAsync(PathName, Attrib, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSSetFileAttribAsync(ByVal PathName As String, ByVal Attrib As UInteger, ByVal userState As Object)
            If (Me.LogFSSetFileAttribOperationCompleted Is Nothing) Then
                Me.LogFSSetFileAttribOperationCompleted = AddressOf Me.OnLogFSSetFileAttribOperationCompleted
            End If
            ' The argument array must follow the blocking overload's in-parameter order, because
            ' the base class maps it against that method's SOAP layout.
            Me.InvokeAsync("LogFSSetFileAttrib", New Object() {PathName, Attrib}, Me.LogFSSetFileAttribOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSSetFileAttribOperationCompleted(ByVal arg As Object)
            ' Raises LogFSSetFileAttribCompleted only when a handler is attached; otherwise the
            ' outcome of the call is lost.
            If (Not (Me.LogFSSetFileAttribCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSSetFileAttribCompleted(Me, New LogFSSetFileAttribCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSChangeFileAttrib-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSChangeFileAttrib(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByVal Add As UInteger, ByVal Remove As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Both masks travel in one request, in the order PathName, Add, Remove, and are sent
            ' exactly as given without being combined or checked against each other.
            Dim results() As Object = Me.Invoke("LogFSChangeFileAttrib", New Object() {PathName, Add, Remove})
            ' The response array has three slots: the return value, then ErrClass at index 1 and
            ' ErrNum at index 2.
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSChangeFileAttribAsync(ByVal PathName As String, ByVal Add As UInteger, ByVal Remove As UInteger)
            Me.LogFSChangeFileAttribAsync(PathName, Add, Remove, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSChangeFileAttribAsync(ByVal PathName As String, ByVal Add As UInteger, ByVal Remove As UInteger, ByVal userState As Object)
            If (Me.LogFSChangeFileAttribOperationCompleted Is Nothing) Then
                Me.LogFSChangeFileAttribOperationCompleted = AddressOf Me.OnLogFSChangeFileAttribOperationCompleted
            End If
            ' The object array repeats the blocking call's order of PathName, Add and Remove; a
            ' different order would bind the masks to the wrong request elements.
            Me.InvokeAsync("LogFSChangeFileAttrib", New Object() {PathName, Add, Remove}, Me.LogFSChangeFileAttribOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSChangeFileAttribOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is subscribed.
            If (Not (Me.LogFSChangeFileAttribCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSChangeFileAttribCompleted(Me, New LogFSChangeFileAttribCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSFindFirst-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSFindFirst(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal FileName As String, ByRef FindData As FILEFINDDATA, ByRef Finder As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Starts a search. FileName is the only input, and the response gives the first
            ' FILEFINDDATA entry plus the Finder value that LogFSFindNext and LogFSFindClose later
            ' take by value.
            Dim results() As Object = Me.Invoke("LogFSFindFirst", New Object() {FileName})
            ' FindData is cast straight from index 1, so the response element must deserialize to
            ' FILEFINDDATA or this cast throws.
            FindData = CType(results(1),FILEFINDDATA)
            ' Callers must keep this Finder value, because it is the only link between this call
            ' and the follow-up calls; the class does not store it.
            Finder = CType(results(2),UInteger)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSFindFirstAsync(ByVal FileName As String)
            Me.LogFSFindFirstAsync(FileName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSFindFirstAsync(ByVal FileName As String, ByVal userState As Object)
            If (Me.LogFSFindFirstOperationCompleted Is Nothing) Then
                Me.LogFSFindFirstOperationCompleted = AddressOf Me.OnLogFSFindFirstOperationCompleted
            End If
            ' Only FileName is sent. The Finder and first entry reach the caller through the
            ' Results of the completion event rather than through ByRef outputs.
            Me.InvokeAsync("LogFSFindFirst", New Object() {FileName}, Me.LogFSFindFirstOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSFindFirstOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSFindFirstCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSFindFirstCompleted(Me, New LogFSFindFirstCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSFindNext-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSFindNext(ByVal Finder As UInteger, ByRef FindData As FILEFINDDATA, ByRef Found As Boolean, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' The Finder from LogFSFindFirst is sent back unchanged. This method keeps no search
            ' state of its own, so each call depends on the server still holding that handle.
            Dim results() As Object = Me.Invoke("LogFSFindNext", New Object() {Finder})
            FindData = CType(results(1),FILEFINDDATA)
            ' Found arrives at index 2, after FindData, and both outputs are assigned whatever the
            ' response carries. FindData is therefore overwritten even on a call where Found comes
            ' back False.
            Found = CType(results(2),Boolean)
            ErrClass = CType(results(3),UInteger)
            ErrNum = CType(results(4),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSFindNextAsync(ByVal Finder As UInteger)
            Me.LogFSFindNextAsync(Finder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSFindNextAsync(ByVal Finder As UInteger, ByVal userState As Object)
            If (Me.LogFSFindNextOperationCompleted Is Nothing) Then
                Me.LogFSFindNextOperationCompleted = AddressOf Me.OnLogFSFindNextOperationCompleted
            End If
            ' The asynchronous form sends the same single Finder value. A caller walking entries
            ' this way must start the next request from the completion handler to keep the calls
            ' in order.
            Me.InvokeAsync("LogFSFindNext", New Object() {Finder}, Me.LogFSFindNextOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSFindNextOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSFindNextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSFindNextCompleted(Me, New LogFSFindNextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSFindClose-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSFindClose(ByVal Finder As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Ends the sequence begun by LogFSFindFirst. Only Finder is sent, and the response
            ' holds just the return value and the two error fields.
            Dim results() As Object = Me.Invoke("LogFSFindClose", New Object() {Finder})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSFindCloseAsync(ByVal Finder As UInteger)
            ' Forwards to the userState overload with Nothing as the state.
            Me.LogFSFindCloseAsync(Finder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSFindCloseAsync(ByVal Finder As UInteger, ByVal userState As Object)
            If (Me.LogFSFindCloseOperationCompleted Is Nothing) Then
                Me.LogFSFindCloseOperationCompleted = AddressOf Me.OnLogFSFindCloseOperationCompleted
            End If
            ' Finder is passed by value here as well, so the caller's copy is unchanged after the
            ' close.
            Me.InvokeAsync("LogFSFindClose", New Object() {Finder}, Me.LogFSFindCloseOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSFindCloseOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSFindCloseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSFindCloseCompleted(Me, New LogFSFindCloseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSRemoveFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSRemoveFile(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal FileName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' PathName and FileName are sent as two separate elements rather than joined here.
            ' Either may be Nothing, which the nullable attribute serializes as a nil element.
            Dim results() As Object = Me.Invoke("LogFSRemoveFile", New Object() {PathName, FileName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSRemoveFileAsync(ByVal PathName As String, ByVal FileName As String)
            Me.LogFSRemoveFileAsync(PathName, FileName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSRemoveFileAsync(ByVal PathName As String, ByVal FileName As String, ByVal userState As Object)
            If (Me.LogFSRemoveFileOperationCompleted Is Nothing) Then
                Me.LogFSRemoveFileOperationCompleted = AddressOf Me.OnLogFSRemoveFileOperationCompleted
            End If
            ' The request carries the same two elements in the same order as the blocking call.
            Me.InvokeAsync("LogFSRemoveFile", New Object() {PathName, FileName}, Me.LogFSRemoveFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSRemoveFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSRemoveFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSRemoveFileCompleted(Me, New LogFSRemoveFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSRemoveDir-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSRemoveDir(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' A single input, PathName, is sent, and the response has three slots: the return
            ' value, ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("LogFSRemoveDir", New Object() {PathName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSRemoveDirAsync(ByVal PathName As String)
            Me.LogFSRemoveDirAsync(PathName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSRemoveDirAsync(ByVal PathName As String, ByVal userState As Object)
            If (Me.LogFSRemoveDirOperationCompleted Is Nothing) Then
                Me.LogFSRemoveDirOperationCompleted = AddressOf Me.OnLogFSRemoveDirOperationCompleted
            End If
            ' The same single-element request is sent, and the result reaches the caller only
            ' through LogFSRemoveDirCompleted.
            Me.InvokeAsync("LogFSRemoveDir", New Object() {PathName}, Me.LogFSRemoveDirOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSRemoveDirOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSRemoveDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSRemoveDirCompleted(Me, New LogFSRemoveDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSRename-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSRename(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal NewPathName As String, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Both names are sent as given, in the order PathName then NewPathName; swapping the
            ' arguments at a call site would send each value under the other element name.
            Dim results() As Object = Me.Invoke("LogFSRename", New Object() {PathName, NewPathName})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSRenameAsync(ByVal PathName As String, ByVal NewPathName As String)
            Me.LogFSRenameAsync(PathName, NewPathName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSRenameAsync(ByVal PathName As String, ByVal NewPathName As String, ByVal userState As Object)
            If (Me.LogFSRenameOperationCompleted Is Nothing) Then
                Me.LogFSRenameOperationCompleted = AddressOf Me.OnLogFSRenameOperationCompleted
            End If
            ' The argument order must stay PathName, NewPathName to match the blocking overload
            ' the base class maps against.
            Me.InvokeAsync("LogFSRename", New Object() {PathName, NewPathName}, Me.LogFSRenameOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSRenameOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSRenameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSRenameCompleted(Me, New LogFSRenameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSCopyFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSCopyFile(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal NewPathName As String, ByVal FailIfExists As Boolean, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' FailIfExists is sent as a boolean element after the two names, and the client checks
            ' neither path before the request.
            Dim results() As Object = Me.Invoke("LogFSCopyFile", New Object() {PathName, NewPathName, FailIfExists})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSCopyFileAsync(ByVal PathName As String, ByVal NewPathName As String, ByVal FailIfExists As Boolean)
            Me.LogFSCopyFileAsync(PathName, NewPathName, FailIfExists, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSCopyFileAsync(ByVal PathName As String, ByVal NewPathName As String, ByVal FailIfExists As Boolean, ByVal userState As Object)
            If (Me.LogFSCopyFileOperationCompleted Is Nothing) Then
                Me.LogFSCopyFileOperationCompleted = AddressOf Me.OnLogFSCopyFileOperationCompleted
            End If
            ' The three inputs are sent in the same order as the blocking call; the outcome is
            ' read from the completion event's Results, where slot 0 is the return value.
            Me.InvokeAsync("LogFSCopyFile", New Object() {PathName, NewPathName, FailIfExists}, Me.LogFSCopyFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSCopyFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSCopyFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSCopyFileCompleted(Me, New LogFSCopyFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSGetInfo-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSGetInfo(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByVal Selector As UInteger, ByVal ItemCounter As UShort, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef Buffer() As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' Selector and ItemCounter are sent along with PathName. Buffer is an output only, so
            ' any array the caller passes in is neither sent nor reused.
            Dim results() As Object = Me.Invoke("LogFSGetInfo", New Object() {PathName, Selector, ItemCounter})
            ' Buffer is replaced by the array deserialized from the response's "item" elements.
            ' Its length is whatever the server returns, and because the array attribute is
            ' nullable it can come back Nothing.
            Buffer = CType(results(1),UInteger())
            ' Because Buffer takes index 1, the error fields follow at indices 2 and 3.
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSGetInfoAsync(ByVal PathName As String, ByVal Selector As UInteger, ByVal ItemCounter As UShort)
            Me.LogFSGetInfoAsync(PathName, Selector, ItemCounter, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSGetInfoAsync(ByVal PathName As String, ByVal Selector As UInteger, ByVal ItemCounter As UShort, ByVal userState As Object)
            If (Me.LogFSGetInfoOperationCompleted Is Nothing) Then
                Me.LogFSGetInfoOperationCompleted = AddressOf Me.OnLogFSGetInfoOperationCompleted
            End If
            ' The asynchronous form sends the same three inputs, and the returned array is found
            ' in the event's Results rather than in a ByRef parameter.
            Me.InvokeAsync("LogFSGetInfo", New Object() {PathName, Selector, ItemCounter}, Me.LogFSGetInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSGetInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogFSGetInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSGetInfoCompleted(Me, New LogFSGetInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSOpenFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSOpenFile(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PathName As String, ByVal WriteMode As Boolean, ByVal DOSDateLastWrite As UShort, ByVal DOSTimeLastWrite As UShort, ByRef FileID As UShort, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UShort
            ' All four in-parameters, including the two UShort DOS date and time values, are sent
            ' in this order without any conversion on the client side.
            Dim results() As Object = Me.Invoke("LogFSOpenFile", New Object() {PathName, WriteMode, DOSDateLastWrite, DOSTimeLastWrite})
            ' FileID is a UShort, narrower than the other numeric outputs of this class, and is
            ' read from index 1, ahead of the error fields.
            FileID = CType(results(1),UShort)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UShort)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSOpenFileAsync(ByVal PathName As String, ByVal WriteMode As Boolean, ByVal DOSDateLastWrite As UShort, ByVal DOSTimeLastWrite As UShort)
            Me.LogFSOpenFileAsync(PathName, WriteMode, DOSDateLastWrite, DOSTimeLastWrite, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSOpenFileAsync(ByVal PathName As String, ByVal WriteMode As Boolean, ByVal DOSDateLastWrite As UShort, ByVal DOSTimeLastWrite As UShort, ByVal userState As Object)
            If (Me.LogFSOpenFileOperationCompleted Is Nothing) Then
                Me.LogFSOpenFileOperationCompleted = AddressOf Me.OnLogFSOpenFileOperationCompleted
            End If
            ' The four inputs keep the blocking call's order, so the DOS date must stay before the
            ' DOS time.
            Me.InvokeAsync("LogFSOpenFile", New Object() {PathName, WriteMode, DOSDateLastWrite, DOSTimeLastWrite}, Me.LogFSOpenFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogFSOpenFileOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the FileID produced by an asynchronous open is never
            ' delivered to the caller.
            If (Not (Me.LogFSOpenFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogFSOpenFileCompleted(Me, New LogFSOpenFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
