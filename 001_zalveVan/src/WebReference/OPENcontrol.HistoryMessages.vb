' Proxy methods for a remote SOAP service in the urn:OPENcontrol namespace, with each operation
' offered as a blocking call and as an event-based asynchronous call. A blocking method passes its
' input values to Invoke. Invoke returns an object array: element 0 holds the status from the
' response's retval element, and the later elements hold the output values in the order the method
' declares its ByRef parameters. The method then copies those values into the ByRef arguments. An
' asynchronous method stores a completion callback in a per-operation field the first time it
' runs, then starts the call with InvokeAsync; that callback later raises the matching Completed
' event with the results, error, cancel flag and caller state. Every blocking method reports
' ErrClass and ErrNum alongside its UInt16 status.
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
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LogFSCloseFile-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogFSCloseFile(ByRef FileID As UInt16, ByVal Transaction As UInt16, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' The request sends FileID and Transaction in the order of the method's input
            ' parameters, because Invoke pairs array entries with parameters by position. FileID
            ' is ByRef, so it also comes back, and the response array holds four items: 0 status,
            ' 1 FileID, 2 ErrClass, 3 ErrNum. The wrapper must be named LogFSCloseFile-R for
            ' deserialization to succeed. A SOAP fault makes Invoke throw before any ByRef
            ' argument is assigned.
            Dim results() As Object = Me.Invoke("LogFSCloseFile", New Object() {FileID, Transaction})
            ' FileID is overwritten with the value the service returned. After the call, the
            ' caller's variable holds the server's value, not the one it passed in.
            FileID = CType(results(1),UInt16)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The status is read last but sits at index 0, because Invoke puts the return element
            ' ahead of every output parameter.
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogFSCloseFileAsync(ByVal FileID As UInt16, ByVal Transaction As UInt16)
            ' Passing Nothing as user state leaves the Completed handler with no state object to
            ' tell this call apart from other pending LogFSCloseFile calls.
            Me.LogFSCloseFileAsync(FileID, Transaction, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogFSCloseFileAsync(ByVal FileID As UInt16, ByVal Transaction As UInt16, ByVal userState As Object)
            ' The callback delegate is created only on the first asynchronous call of this
            ' operation and is reused afterwards. It must be set before InvokeAsync, which
            ' receives the field's current reference.
            If (Me.LogFSCloseFileOperationCompleted Is Nothing) Then
                Me.LogFSCloseFileOperationCompleted = AddressOf Me.OnLogFSCloseFileOperationCompleted
            End If
            ' Only the two input values are sent. The returned FileID reaches the caller only
            ' through the Completed event's result array, because this overload takes FileID by
            ' value.
            Me.InvokeAsync("LogFSCloseFile", New Object() {FileID, Transaction}, Me.LogFSCloseFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The protocol runs this when the asynchronous call ends, whether it succeeded, failed or
        ''' was cancelled. arg is the InvokeCompletedEventArgs built for that call, so the cast on
        ''' the next lines relies on that type.
        ''' </summary>
        Private Sub OnLogFSCloseFileOperationCompleted(ByVal arg As Object)
            ' LogFSCloseFileCompletedEvent is the backing field Visual Basic generates for the
            ' event. Testing it avoids building event arguments when no handler is attached, in
            ' which case the outcome of the call is dropped.
            If (Not (Me.LogFSCloseFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has the same layout as the blocking call's array. Error and Cancelled
                ' are passed alongside it so a handler can check them before reading any result.
                RaiseEvent LogFSCloseFileCompleted(Me, New LogFSCloseFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetSysTick-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSysTick(ByRef SysTick As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' New Object(-1) {} is an empty array, so the request element carries no parameters.
            ' The response layout is 0 status, 1 SysTick, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("GetSysTick", New Object(-1) {})
            ' CType on a boxed value uses the Visual Basic runtime conversion, so a Double from
            ' the serializer passes through unchanged.
            SysTick = CType(results(1),Double)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            ' The returned status is separate from ErrClass and ErrNum, and this code sets both
            ' regardless of what the status says.
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSysTickAsync()
            ' Forwards to the overload below with no user state.
            Me.GetSysTickAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSysTickAsync(ByVal userState As Object)
            ' The lazy one-time setup follows the same pattern as LogFSCloseFileAsync. Each
            ' operation has its own callback field and its own event, so completions of different
            ' operations never share a handler.
            If (Me.GetSysTickOperationCompleted Is Nothing) Then
                Me.GetSysTickOperationCompleted = AddressOf Me.OnGetSysTickOperationCompleted
            End If
            ' The parameter array is empty, as in the blocking GetSysTick.
            Me.InvokeAsync("GetSysTick", New Object(-1) {}, Me.GetSysTickOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the protocol's generic completion arguments into the typed
        ''' GetSysTickCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnGetSysTickOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSysTickCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised with Me as sender, so one handler can serve several client
                ' instances and tell them apart.
                RaiseEvent GetSysTickCompleted(Me, New GetSysTickCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetProcessConfNum-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcessConfNum(ByRef ProcessConfNum As Byte, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' The response layout is 0 status, 1 ProcessConfNum, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("GetProcessConfNum", New Object(-1) {})
            ' The runtime conversion to Byte throws OverflowException if the boxed value is a
            ' wider number above 255, so the element's schema type and this declaration must stay
            ' in step.
            ProcessConfNum = CType(results(1),Byte)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProcessConfNumAsync()
            ' Forwards to the overload below with no user state.
            Me.GetProcessConfNumAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProcessConfNumAsync(ByVal userState As Object)
            ' Creates the callback on the first use only, as for the other operations.
            If (Me.GetProcessConfNumOperationCompleted Is Nothing) Then
                Me.GetProcessConfNumOperationCompleted = AddressOf Me.OnGetProcessConfNumOperationCompleted
            End If
            ' The request is sent with no parameters, and the method returns at once while the
            ' call runs.
            Me.InvokeAsync("GetProcessConfNum", New Object(-1) {}, Me.GetProcessConfNumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcessConfNumOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when nobody listens to GetProcessConfNumCompleted.
            If (Not (Me.GetProcessConfNumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProcessConfNumCompleted(Me, New GetProcessConfNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="CheckHistory-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckHistory(<System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef ThisBootMsgCounter() As UInteger, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef AllBootMsgCounter() As UInteger, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByRef ThisBootID() As UInteger, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' This method has a six-element result: 0 status, 1 ThisBootMsgCounter, 2
            ' AllBootMsgCounter, 3 ThisBootID, 4 ErrClass, 5 ErrNum. The error fields therefore
            ' sit at 4 and 5 here, not at 2 and 3 as in the single-output methods.
            Dim results() As Object = Me.Invoke("CheckHistory", New Object(-1) {})
            ' The array attribute allows nil, so any of the three arrays can come back as Nothing,
            ' and callers should test for Nothing before indexing. Each item child element becomes
            ' one UInteger.
            ThisBootMsgCounter = CType(results(1),UInteger())
            AllBootMsgCounter = CType(results(2),UInteger())
            ' The three arrays come from separate response elements, and this code does not check
            ' their lengths against each other.
            ThisBootID = CType(results(3),UInteger())
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckHistoryAsync()
            ' Forwards to the overload below with no user state.
            Me.CheckHistoryAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckHistoryAsync(ByVal userState As Object)
            ' Creates the callback on the first use only; later calls reuse the same delegate.
            If (Me.CheckHistoryOperationCompleted Is Nothing) Then
                Me.CheckHistoryOperationCompleted = AddressOf Me.OnCheckHistoryOperationCompleted
            End If
            ' The request is empty. All three arrays arrive only inside the CheckHistoryCompleted
            ' event's results.
            Me.InvokeAsync("CheckHistory", New Object(-1) {}, Me.CheckHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckHistoryOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.CheckHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckHistoryCompleted(Me, New CheckHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadHistoryEmergMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadHistoryEmergMsg(ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByRef Data As MSGEMERGENCY, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' ReadMode and RecNum go out in that order, and the response is 0 status, 1 Data, 2
            ' ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("ReadHistoryEmergMsg", New Object() {ReadMode, RecNum})
            ' Data is replaced by the newly deserialized MSGEMERGENCY object. Whatever object the
            ' caller passed in is discarded rather than filled in.
            Data = CType(results(1),MSGEMERGENCY)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryEmergMsgAsync(ByVal ReadMode As Integer, ByVal RecNum As UInteger)
            ' Forwards to the overload below with no user state.
            Me.ReadHistoryEmergMsgAsync(ReadMode, RecNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryEmergMsgAsync(ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadHistoryEmergMsgOperationCompleted Is Nothing) Then
                Me.ReadHistoryEmergMsgOperationCompleted = AddressOf Me.OnReadHistoryEmergMsgOperationCompleted
            End If
            ' The input order must match the blocking method's parameter list, because both calls
            ' share the same SOAP method description.
            Me.InvokeAsync("ReadHistoryEmergMsg", New Object() {ReadMode, RecNum}, Me.ReadHistoryEmergMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadHistoryEmergMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadHistoryEmergMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadHistoryEmergMsgCompleted(Me, New ReadHistoryEmergMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadHistoryErrorMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadHistoryErrorMsg(ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByRef Data As MSGERROR, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' The layout is the same as ReadHistoryEmergMsg, with an MSGERROR in slot 1.
            ' ReadCurrentErrorMsg further down returns the same type from a different request.
            Dim results() As Object = Me.Invoke("ReadHistoryErrorMsg", New Object() {ReadMode, RecNum})
            ' The caller's Data reference is replaced, not updated in place.
            Data = CType(results(1),MSGERROR)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryErrorMsgAsync(ByVal ReadMode As Integer, ByVal RecNum As UInteger)
            ' Forwards to the overload below with no user state.
            Me.ReadHistoryErrorMsgAsync(ReadMode, RecNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryErrorMsgAsync(ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadHistoryErrorMsgOperationCompleted Is Nothing) Then
                Me.ReadHistoryErrorMsgOperationCompleted = AddressOf Me.OnReadHistoryErrorMsgOperationCompleted
            End If
            ' Sends ReadMode then RecNum, in the same order as the blocking call.
            Me.InvokeAsync("ReadHistoryErrorMsg", New Object() {ReadMode, RecNum}, Me.ReadHistoryErrorMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadHistoryErrorMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadHistoryErrorMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadHistoryErrorMsgCompleted(Me, New ReadHistoryErrorMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadHistoryLogMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadHistoryLogMsg(ByVal NoHistory As Integer, ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByRef Data As MSGLOGS, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' This is the only history reader with three inputs. NoHistory, ReadMode and RecNum
            ' are sent in the signature's order, since Invoke matches them to parameters by
            ' position. The response is 0 status, 1 Data, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("ReadHistoryLogMsg", New Object() {NoHistory, ReadMode, RecNum})
            ' The result is an MSGLOGS object that replaces the caller's reference.
            Data = CType(results(1),MSGLOGS)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryLogMsgAsync(ByVal NoHistory As Integer, ByVal ReadMode As Integer, ByVal RecNum As UInteger)
            ' Forwards to the overload below with no user state.
            Me.ReadHistoryLogMsgAsync(NoHistory, ReadMode, RecNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryLogMsgAsync(ByVal NoHistory As Integer, ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadHistoryLogMsgOperationCompleted Is Nothing) Then
                Me.ReadHistoryLogMsgOperationCompleted = AddressOf Me.OnReadHistoryLogMsgOperationCompleted
            End If
            ' All three inputs are listed in the same order as in the blocking call, so both send
            ' identical requests.
            Me.InvokeAsync("ReadHistoryLogMsg", New Object() {NoHistory, ReadMode, RecNum}, Me.ReadHistoryLogMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadHistoryLogMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadHistoryLogMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadHistoryLogMsgCompleted(Me, New ReadHistoryLogMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadHistoryAnomalyMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadHistoryAnomalyMsg(ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByRef Data As MSGANOMALY, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Same two-input, four-slot pattern as the other history readers, with an MSGANOMALY
            ' in slot 1.
            Dim results() As Object = Me.Invoke("ReadHistoryAnomalyMsg", New Object() {ReadMode, RecNum})
            Data = CType(results(1),MSGANOMALY)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryAnomalyMsgAsync(ByVal ReadMode As Integer, ByVal RecNum As UInteger)
            ' Forwards to the overload below with no user state.
            Me.ReadHistoryAnomalyMsgAsync(ReadMode, RecNum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadHistoryAnomalyMsgAsync(ByVal ReadMode As Integer, ByVal RecNum As UInteger, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadHistoryAnomalyMsgOperationCompleted Is Nothing) Then
                Me.ReadHistoryAnomalyMsgOperationCompleted = AddressOf Me.OnReadHistoryAnomalyMsgOperationCompleted
            End If
            ' Starts the call; the MSGANOMALY result is delivered through
            ' ReadHistoryAnomalyMsgCompleted.
            Me.InvokeAsync("ReadHistoryAnomalyMsg", New Object() {ReadMode, RecNum}, Me.ReadHistoryAnomalyMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadHistoryAnomalyMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadHistoryAnomalyMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadHistoryAnomalyMsgCompleted(Me, New ReadHistoryAnomalyMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadCurrentErrorMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadCurrentErrorMsg(ByVal Process As UInt16, ByRef Data As MSGERROR, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Process is the only input. The response is 0 status, 1 Data, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("ReadCurrentErrorMsg", New Object() {Process})
            ' Slot 1 is cast to MSGERROR, the same type ReadHistoryErrorMsg returns.
            Data = CType(results(1),MSGERROR)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadCurrentErrorMsgAsync(ByVal Process As UInt16)
            ' Forwards to the overload below with no user state.
            Me.ReadCurrentErrorMsgAsync(Process, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadCurrentErrorMsgAsync(ByVal Process As UInt16, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadCurrentErrorMsgOperationCompleted Is Nothing) Then
                Me.ReadCurrentErrorMsgOperationCompleted = AddressOf Me.OnReadCurrentErrorMsgOperationCompleted
            End If
            ' Sends a one-element array holding Process.
            Me.InvokeAsync("ReadCurrentErrorMsg", New Object() {Process}, Me.ReadCurrentErrorMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadCurrentErrorMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadCurrentErrorMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadCurrentErrorMsgCompleted(Me, New ReadCurrentErrorMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadCurrentEmergMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadCurrentEmergMsg(ByVal Process As UInt16, ByRef Data As MSGEMERGENCY, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Process is the only input; the result is an MSGEMERGENCY in slot 1, followed by
            ' ErrClass and ErrNum.
            Dim results() As Object = Me.Invoke("ReadCurrentEmergMsg", New Object() {Process})
            Data = CType(results(1),MSGEMERGENCY)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadCurrentEmergMsgAsync(ByVal Process As UInt16)
            ' Forwards to the overload below with no user state.
            Me.ReadCurrentEmergMsgAsync(Process, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadCurrentEmergMsgAsync(ByVal Process As UInt16, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadCurrentEmergMsgOperationCompleted Is Nothing) Then
                Me.ReadCurrentEmergMsgOperationCompleted = AddressOf Me.OnReadCurrentEmergMsgOperationCompleted
            End If
            ' Sends a one-element array holding Process.
            Me.InvokeAsync("ReadCurrentEmergMsg", New Object() {Process}, Me.ReadCurrentEmergMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadCurrentEmergMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadCurrentEmergMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadCurrentEmergMsgCompleted(Me, New ReadCurrentEmergMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="ReadCurrentAnomalyMsg-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadCurrentAnomalyMsg(ByRef Data As MSGANOMALY, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Unlike the other two current-message readers, this one sends no Process value. The
            ' request is empty, and the response is 0 status, 1 Data, 2 ErrClass, 3 ErrNum.
            Dim results() As Object = Me.Invoke("ReadCurrentAnomalyMsg", New Object(-1) {})
            Data = CType(results(1),MSGANOMALY)
            ErrClass = CType(results(2),UInteger)
            ErrNum = CType(results(3),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadCurrentAnomalyMsgAsync()
            ' Forwards to the overload below with no user state.
            Me.ReadCurrentAnomalyMsgAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadCurrentAnomalyMsgAsync(ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.ReadCurrentAnomalyMsgOperationCompleted Is Nothing) Then
                Me.ReadCurrentAnomalyMsgOperationCompleted = AddressOf Me.OnReadCurrentAnomalyMsgOperationCompleted
            End If
            ' The parameter array is empty, as in the blocking ReadCurrentAnomalyMsg.
            Me.InvokeAsync("ReadCurrentAnomalyMsg", New Object(-1) {}, Me.ReadCurrentAnomalyMsgOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadCurrentAnomalyMsgOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.ReadCurrentAnomalyMsgCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadCurrentAnomalyMsgCompleted(Me, New ReadCurrentAnomalyMsgCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="GetPTechSizes-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPTechSizes(ByVal Process As UInt16, ByRef Ind1 As UInt16, ByRef Ind2 As UInt16, ByRef Ind3 As UInt16, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Process goes out, and six values come back: 0 status, 1 Ind1, 2 Ind2, 3 Ind3, 4
            ' ErrClass, 5 ErrNum. Adding another ByRef output before ErrClass would shift the
            ' error fields' indices.
            Dim results() As Object = Me.Invoke("GetPTechSizes", New Object() {Process})
            Ind1 = CType(results(1),UInt16)
            Ind2 = CType(results(2),UInt16)
            ' The three UInt16 values are returned as-is; this code neither combines nor checks
            ' them.
            Ind3 = CType(results(3),UInt16)
            ErrClass = CType(results(4),UInteger)
            ErrNum = CType(results(5),UInteger)
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPTechSizesAsync(ByVal Process As UInt16)
            ' Forwards to the overload below with no user state.
            Me.GetPTechSizesAsync(Process, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPTechSizesAsync(ByVal Process As UInt16, ByVal userState As Object)
            ' Creates the callback on the first use only.
            If (Me.GetPTechSizesOperationCompleted Is Nothing) Then
                Me.GetPTechSizesOperationCompleted = AddressOf Me.OnGetPTechSizesOperationCompleted
            End If
            ' Sends a one-element array holding Process.
            Me.InvokeAsync("GetPTechSizes", New Object() {Process}, Me.GetPTechSizesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPTechSizesOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when no handler is attached.
            If (Not (Me.GetPTechSizesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPTechSizesCompleted(Me, New GetPTechSizesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="urn:OPENcontrol", ResponseElementName:="LoadPTech-R", ResponseNamespace:="urn:OPENcontrol", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadPTech(ByVal Process As UInt16, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PPPathName As String, ByVal WriteMode As UInt16, ByVal Sheet As UInt16, ByVal Line As UInt16, ByVal Column As UInt16, ByVal NumVar As UInt16, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)> ByVal Data() As Double, ByRef ErrClass As UInteger, ByRef ErrNum As UInteger) As <System.Xml.Serialization.XmlElementAttribute("retval")> UInt16
            ' Eight inputs go out in signature order. Because only ErrClass and ErrNum are ByRef,
            ' the response holds three entries: 0 status, 1 ErrClass, 2 ErrNum. PPPathName and the
            ' Data array may be Nothing, which is sent as a nil element, but individual items may
            ' not be nil. NumVar and Data are sent separately, and nothing here checks that they
            ' agree.
            Dim results() As Object = Me.Invoke("LoadPTech", New Object() {Process, PPPathName, WriteMode, Sheet, Line, Column, NumVar, Data})
            ErrClass = CType(results(1),UInteger)
            ErrNum = CType(results(2),UInteger)
            ' The status is at index 0, as for every other operation.
            Return CType(results(0),UInt16)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadPTechAsync(ByVal Process As UInt16, ByVal PPPathName As String, ByVal WriteMode As UInt16, ByVal Sheet As UInt16, ByVal Line As UInt16, ByVal Column As UInt16, ByVal NumVar As UInt16, ByVal Data() As Double)
            ' Forwards all eight inputs to the overload below with no user state.
            Me.LoadPTechAsync(Process, PPPathName, WriteMode, Sheet, Line, Column, NumVar, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadPTechAsync(ByVal Process As UInt16, ByVal PPPathName As String, ByVal WriteMode As UInt16, ByVal Sheet As UInt16, ByVal Line As UInt16, ByVal Column As UInt16, ByVal NumVar As UInt16, ByVal Data() As Double, ByVal userState As Object)
            ' Creates the callback on the first use only, following the same pattern as the other
            ' operations.
            If (Me.LoadPTechOperationCompleted Is Nothing) Then
                Me.LoadPTechOperationCompleted = AddressOf Me.OnLoadPTechOperationCompleted
            End If
            ' Sends the same eight values in the same order as the blocking LoadPTech. The
            ' completion later reports only the status and error fields.
            Me.InvokeAsync("LoadPTech", New Object() {Process, PPPathName, WriteMode, Sheet, Line, Column, NumVar, Data}, Me.LoadPTechOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
