' WCF client of the CNC's OPENcontrol SOAP service (document/literal, urn:OPENcontrol): the 16 operations
' Open_Series calls, their request and response classes, the GetInfo record and ProcessMode.
' Requests go out as <Op> and replies come back as <Op>-R with retval first, in the order the ASMX proxy
' WebReference.OPENcontrol reads them. BootPhaseEnquiry (the request with no fields) stands in OpenControl.vb.
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace OpenControl

    ''' <summary>Mode values of SetProcessMode (the wire carries a UShort).</summary>
    Public Enum ProcessMode As UShort
        ''' <summary>
        ''' The enum is backed by UShort, so a member converts to SetProcessMode.Mode with CUShort
        ''' and no range check. For example, ProcessMode.Auto goes out as
        ''' &lt;Mode&gt;2&lt;/Mode&gt;. Only Auto is named here, so any other mode has to be passed
        ''' as a raw UShort.
        ''' </summary>
        Auto = 2
    End Enum

#Region "Service contract and client"

    ''' <summary>
    ''' Every body member below names its own element and namespace, so renaming this interface or
    ''' its ConfigurationName changes nothing on the wire. ConfigurationName only matters when a
    ''' client is built from a .config entry.
    ''' </summary>
    <ServiceContract([Namespace]:="urn:OPENcontrol", ConfigurationName:="OpenControl.OPENcontrolPortType")>
    Public Interface OPENcontrolPortType
        ''' <summary>
        ''' Action:="" sends an empty SOAPAction header, and ReplyAction:="*" accepts a reply with
        ''' any action, so each reply is matched only by its request-reply exchange.
        ''' XmlSerializerFormat makes WCF use XmlSerializer. Without it, the XmlElement, XmlArray
        ''' and Order attributes on the classes below would be ignored.
        ''' </summary>
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function BootPhaseEnquiry(request As BootPhaseEnquiryMsg) As BootPhaseEnquiryRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function ReadVarText(request As ReadVarTextMsg) As ReadVarTextRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function WriteVarText(request As WriteVarTextMsg) As WriteVarTextRMsg
        ''' <summary>
        ''' ReadVarWord and ReadVarDouble take the same four request fields (Code, Process, Index,
        ''' NumVar). They differ only in the element type of the Value array that comes back.
        ''' </summary>
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function ReadVarWord(request As ReadVarWordMsg) As ReadVarWordRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function ReadVarDouble(request As ReadVarDoubleMsg) As ReadVarDoubleRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function WriteVarWordBit(request As WriteVarWordBitMsg) As WriteVarWordBitRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function WriteVarWord(request As WriteVarWordMsg) As WriteVarWordRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function WriteVarDouble(request As WriteVarDoubleMsg) As WriteVarDoubleRMsg
        ''' <summary>
        ''' The request's Mode is a plain UShort, not ProcessMode, so callers must convert the enum
        ''' themselves.
        ''' </summary>
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function SetProcessMode(request As SetProcessModeMsg) As SetProcessModeRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function GetNcInfo1(request As GetNcInfo1Msg) As GetNcInfo1RMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function SelectPartProgramFromDrive(request As SelectPartProgramFromDriveMsg) As SelectPartProgramFromDriveRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function GetActivePartProgram(request As GetActivePartProgramMsg) As GetActivePartProgramRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function GetOffsetTabRecordII(request As GetOffsetTabRecordIIMsg) As GetOffsetTabRecordIIRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function PutFile(request As PutFileMsg) As PutFileRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function ReadPartProgramMsg(request As ReadPartProgramMsgMsg) As ReadPartProgramMsgRMsg
        <OperationContract(Action:="", ReplyAction:="*"), XmlSerializerFormat()>
        Function GetPartProgramLines(request As GetPartProgramLinesMsg) As GetPartProgramLinesRMsg
    End Interface

    ''' <summary>
    ''' Each public method wraps its request in the matching message class and makes the call
    ''' through Sync. It then hands back only the reply body, so callers never touch the message
    ''' classes or the channel.
    ''' </summary>
    Public Class OPENcontrolPortTypeClient
        Inherits ClientBase(Of OPENcontrolPortType)

        ''' <summary>The endpoint name is not looked up in a .config: the binding is built here (Mono has no
        ''' endpoint for it), so the service is reached at remoteAddress over plain HTTP.</summary>
        Public Sub New(endpointConfigurationName As String, remoteAddress As String)
            ' A default BasicHttpBinding speaks SOAP 1.1 with no transport security, so
            ' remoteAddress must be an http URI; an https address is rejected. A malformed string
            ' throws from EndpointAddress right here. Replies are capped at 65536 bytes, and a
            ' call gives up after one minute.
            MyBase.New(New BasicHttpBinding(), New EndpointAddress(remoteAddress))
        End Sub

        ''' <summary>Runs a call with no SynchronizationContext: under Mono the HTTP channel posts its completion to
        ''' the caller's context, which a UI thread blocked in the call never runs.</summary>
        Private Shared Function Sync(Of T)(f As Func(Of T)) As T
            ' SynchronizationContext.Current is per thread, so clearing and restoring it affects
            ' only the thread making this call. It is Nothing on threads that have no context.
            Dim ctx As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            ' With the context cleared, the channel's internal completion runs on a pool thread.
            ' The thread blocked in f can then be released instead of waiting on a post it can
            ' never process.
            Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            Try
                ' f runs synchronously on the caller's thread. A fault, timeout or communication
                ' error thrown by the channel propagates to the caller only after the Finally
                ' block has restored the context.
                Return f()
            Finally
                ' Restoring in Finally keeps the caller's context even when the call throws.
                ' Without it, a UI thread would be left with no SynchronizationContext, and later
                ' code there that posts back through Current would run elsewhere.
                Threading.SynchronizationContext.SetSynchronizationContext(ctx)
            End Try
        End Function

        ''' <summary>
        ''' ClientBase opens its channel on the first use of Channel. A failure to connect therefore
        ''' surfaces from whichever of these methods is called first, not from the constructor.
        ''' </summary>
        Public Function BootPhaseEnquiry(req As BootPhaseEnquiry) As BootPhaseEnquiryR
            ' The reply's Body is returned as is. retval, ErrClass and ErrNum are left for the
            ' caller to inspect, and nothing here turns a non-zero value into an exception.
            Return Sync(Function() Channel.BootPhaseEnquiry(New BootPhaseEnquiryMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' Size in the request is sent as given, and nothing here relates it to the length of the
        ''' Text that comes back.
        ''' </summary>
        Public Function ReadVarText(req As ReadVarText) As ReadVarTextR
            Return Sync(Function() Channel.ReadVarText(New ReadVarTextMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' Len and Text are sent as set by the caller. Nothing here checks Len against Text.Length,
        ''' so the two can disagree on the wire.
        ''' </summary>
        Public Function WriteVarText(req As WriteVarText) As WriteVarTextR
            Return Sync(Function() Channel.WriteVarText(New WriteVarTextMsg With {.Body = req})).Body
        End Function
        Public Function ReadVarWord(req As ReadVarWord) As ReadVarWordR
            Return Sync(Function() Channel.ReadVarWord(New ReadVarWordMsg With {.Body = req})).Body
        End Function
        Public Function ReadVarDouble(req As ReadVarDouble) As ReadVarDoubleR
            Return Sync(Function() Channel.ReadVarDouble(New ReadVarDoubleMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' BitIndex and BitValue are both UShort and are sent unchecked, so an out-of-range bit
        ''' index reaches the service unchanged.
        ''' </summary>
        Public Function WriteVarWordBit(req As WriteVarWordBit) As WriteVarWordBitR
            Return Sync(Function() Channel.WriteVarWordBit(New WriteVarWordBitMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' NumVar travels separately from the Value array, and nothing here compares NumVar with
        ''' Value.Length. The same holds for WriteVarDouble below.
        ''' </summary>
        Public Function WriteVarWord(req As WriteVarWord) As WriteVarWordR
            Return Sync(Function() Channel.WriteVarWord(New WriteVarWordMsg With {.Body = req})).Body
        End Function
        Public Function WriteVarDouble(req As WriteVarDouble) As WriteVarDoubleR
            Return Sync(Function() Channel.WriteVarDouble(New WriteVarDoubleMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' Pass the mode as CUShort(ProcessMode.Auto), or as a raw UShort for modes without a name.
        ''' </summary>
        Public Function SetProcessMode(req As SetProcessMode) As SetProcessModeR
            Return Sync(Function() Channel.SetProcessMode(New SetProcessModeMsg With {.Body = req})).Body
        End Function
        Public Function GetNcInfo1(req As GetNcInfo1) As GetNcInfo1R
            Return Sync(Function() Channel.GetNcInfo1(New GetNcInfo1Msg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' PPName is a string. If it is Nothing, the element is left out of the request rather than
        ''' sent empty.
        ''' </summary>
        Public Function SelectPartProgramFromDrive(req As SelectPartProgramFromDrive) As SelectPartProgramFromDriveR
            Return Sync(Function() Channel.SelectPartProgramFromDrive(New SelectPartProgramFromDriveMsg With {.Body = req})).Body
        End Function
        Public Function GetActivePartProgram(req As GetActivePartProgram) As GetActivePartProgramR
            Return Sync(Function() Channel.GetActivePartProgram(New GetActivePartProgramMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' RecordNum is the only input. The reply's RecordBuff is Nothing if the service omits it,
        ''' so check it before reading LenVal or DiaVal.
        ''' </summary>
        Public Function GetOffsetTabRecordII(req As GetOffsetTabRecordII) As GetOffsetTabRecordIIR
            Return Sync(Function() Channel.GetOffsetTabRecordII(New GetOffsetTabRecordIIMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' PathName, Data and Size all go out in one request body. Size is not derived from Data,
        ''' so the caller must set it.
        ''' </summary>
        Public Function PutFile(req As PutFile) As PutFileR
            Return Sync(Function() Channel.PutFile(New PutFileMsg With {.Body = req})).Body
        End Function
        Public Function ReadPartProgramMsg(req As ReadPartProgramMsg) As ReadPartProgramMsgR
            Return Sync(Function() Channel.ReadPartProgramMsg(New ReadPartProgramMsgMsg With {.Body = req})).Body
        End Function
        ''' <summary>
        ''' The reply carries the lines as eight separate string fields, PPLine1 to PPLine8, not as
        ''' an array.
        ''' </summary>
        Public Function GetPartProgramLines(req As GetPartProgramLines) As GetPartProgramLinesR
            Return Sync(Function() Channel.GetPartProgramLines(New GetPartProgramLinesMsg With {.Body = req})).Body
        End Function
    End Class

#End Region

#Region "Messages (bare bodies: the request element <Op>, the reply element <Op>-R)"

    ''' <summary>
    ''' IsWrapped:=False puts only this one element in the SOAP body, with no operation wrapper
    ''' around it. Its Name and Namespace are exactly what the service receives.
    ''' </summary>
    <MessageContract(IsWrapped:=False)> Public Class BootPhaseEnquiryMsg
        <MessageBodyMember(Name:="BootPhaseEnquiry", [Namespace]:="urn:OPENcontrol")> Public Body As BootPhaseEnquiry
    End Class
    ''' <summary>
    ''' The reply is matched by this element name and namespace, so the "-R" suffix has to match the
    ''' service's reply element exactly.
    ''' </summary>
    <MessageContract(IsWrapped:=False)> Public Class BootPhaseEnquiryRMsg
        <MessageBodyMember(Name:="BootPhaseEnquiry-R", [Namespace]:="urn:OPENcontrol")> Public Body As BootPhaseEnquiryR
    End Class
    ''' <summary>
    ''' Every pair below follows the same pattern: a request element named after the operation, and
    ''' a reply element with the same name plus "-R".
    ''' </summary>
    <MessageContract(IsWrapped:=False)> Public Class ReadVarTextMsg
        <MessageBodyMember(Name:="ReadVarText", [Namespace]:="urn:OPENcontrol")> Public Body As ReadVarText
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadVarTextRMsg
        <MessageBodyMember(Name:="ReadVarText-R", [Namespace]:="urn:OPENcontrol")> Public Body As ReadVarTextR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarTextMsg
        <MessageBodyMember(Name:="WriteVarText", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarText
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarTextRMsg
        <MessageBodyMember(Name:="WriteVarText-R", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarTextR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadVarWordMsg
        <MessageBodyMember(Name:="ReadVarWord", [Namespace]:="urn:OPENcontrol")> Public Body As ReadVarWord
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadVarWordRMsg
        <MessageBodyMember(Name:="ReadVarWord-R", [Namespace]:="urn:OPENcontrol")> Public Body As ReadVarWordR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadVarDoubleMsg
        <MessageBodyMember(Name:="ReadVarDouble", [Namespace]:="urn:OPENcontrol")> Public Body As ReadVarDouble
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadVarDoubleRMsg
        <MessageBodyMember(Name:="ReadVarDouble-R", [Namespace]:="urn:OPENcontrol")> Public Body As ReadVarDoubleR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarWordBitMsg
        <MessageBodyMember(Name:="WriteVarWordBit", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarWordBit
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarWordBitRMsg
        <MessageBodyMember(Name:="WriteVarWordBit-R", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarWordBitR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarWordMsg
        <MessageBodyMember(Name:="WriteVarWord", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarWord
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarWordRMsg
        <MessageBodyMember(Name:="WriteVarWord-R", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarWordR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarDoubleMsg
        <MessageBodyMember(Name:="WriteVarDouble", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarDouble
    End Class
    <MessageContract(IsWrapped:=False)> Public Class WriteVarDoubleRMsg
        <MessageBodyMember(Name:="WriteVarDouble-R", [Namespace]:="urn:OPENcontrol")> Public Body As WriteVarDoubleR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class SetProcessModeMsg
        <MessageBodyMember(Name:="SetProcessMode", [Namespace]:="urn:OPENcontrol")> Public Body As SetProcessMode
    End Class
    <MessageContract(IsWrapped:=False)> Public Class SetProcessModeRMsg
        <MessageBodyMember(Name:="SetProcessMode-R", [Namespace]:="urn:OPENcontrol")> Public Body As SetProcessModeR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetNcInfo1Msg
        <MessageBodyMember(Name:="GetNcInfo1", [Namespace]:="urn:OPENcontrol")> Public Body As GetNcInfo1
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetNcInfo1RMsg
        <MessageBodyMember(Name:="GetNcInfo1-R", [Namespace]:="urn:OPENcontrol")> Public Body As GetNcInfo1R
    End Class
    <MessageContract(IsWrapped:=False)> Public Class SelectPartProgramFromDriveMsg
        <MessageBodyMember(Name:="SelectPartProgramFromDrive", [Namespace]:="urn:OPENcontrol")> Public Body As SelectPartProgramFromDrive
    End Class
    <MessageContract(IsWrapped:=False)> Public Class SelectPartProgramFromDriveRMsg
        <MessageBodyMember(Name:="SelectPartProgramFromDrive-R", [Namespace]:="urn:OPENcontrol")> Public Body As SelectPartProgramFromDriveR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetActivePartProgramMsg
        <MessageBodyMember(Name:="GetActivePartProgram", [Namespace]:="urn:OPENcontrol")> Public Body As GetActivePartProgram
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetActivePartProgramRMsg
        <MessageBodyMember(Name:="GetActivePartProgram-R", [Namespace]:="urn:OPENcontrol")> Public Body As GetActivePartProgramR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetOffsetTabRecordIIMsg
        <MessageBodyMember(Name:="GetOffsetTabRecordII", [Namespace]:="urn:OPENcontrol")> Public Body As GetOffsetTabRecordII
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetOffsetTabRecordIIRMsg
        <MessageBodyMember(Name:="GetOffsetTabRecordII-R", [Namespace]:="urn:OPENcontrol")> Public Body As GetOffsetTabRecordIIR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class PutFileMsg
        <MessageBodyMember(Name:="PutFile", [Namespace]:="urn:OPENcontrol")> Public Body As PutFile
    End Class
    <MessageContract(IsWrapped:=False)> Public Class PutFileRMsg
        <MessageBodyMember(Name:="PutFile-R", [Namespace]:="urn:OPENcontrol")> Public Body As PutFileR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadPartProgramMsgMsg
        <MessageBodyMember(Name:="ReadPartProgramMsg", [Namespace]:="urn:OPENcontrol")> Public Body As ReadPartProgramMsg
    End Class
    <MessageContract(IsWrapped:=False)> Public Class ReadPartProgramMsgRMsg
        <MessageBodyMember(Name:="ReadPartProgramMsg-R", [Namespace]:="urn:OPENcontrol")> Public Body As ReadPartProgramMsgR
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetPartProgramLinesMsg
        <MessageBodyMember(Name:="GetPartProgramLines", [Namespace]:="urn:OPENcontrol")> Public Body As GetPartProgramLines
    End Class
    <MessageContract(IsWrapped:=False)> Public Class GetPartProgramLinesRMsg
        <MessageBodyMember(Name:="GetPartProgramLines-R", [Namespace]:="urn:OPENcontrol")> Public Body As GetPartProgramLinesR
    End Class

#End Region

#Region "Requests and replies (element order as the ASMX proxy sends and reads them)"

    ''' <summary>
    ''' AnonymousType keeps the class out of the schema as a named type. XmlRoot names the element
    ''' only when the class is serialized on its own. Inside a message the MessageBodyMember name
    ''' applies, so the two are kept equal.
    ''' </summary>
    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("BootPhaseEnquiry-R", [Namespace]:="urn:OPENcontrol")>
    Public Class BootPhaseEnquiryR
        ''' <summary>
        ''' Once one member carries an Order, XmlSerializer requires an Order on every element
        ''' member of the class. It throws when building the serializer if any one lacks it, so a
        ''' new property needs an Order too.
        ''' </summary>
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property Phase As UShort
        ''' <summary>
        ''' ErrClass and ErrNum are value types. A reply that omits them leaves 0, which looks the
        ''' same as an explicit 0 from the service.
        ''' </summary>
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadVarText", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadVarText
        ''' <summary>
        ''' UShort request fields have no Specified companion, so XmlSerializer always writes them.
        ''' A field the caller never sets goes out as 0, not as a missing element.
        ''' </summary>
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        <XmlElement(Order:=3)> Public Property Size As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadVarText-R", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadVarTextR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' A missing Text element leaves Nothing, while an empty &lt;Text/&gt; reads as an empty
        ''' string, so callers should handle both.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property Text As String
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarText", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarText
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        <XmlElement(Order:=3)> Public Property Len As UShort
        ''' <summary>
        ''' A Text of Nothing is left out of the request entirely, because the element is not marked
        ''' nillable.
        ''' </summary>
        <XmlElement(Order:=4)> Public Property Text As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarText-R", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarTextR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadVarWord", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadVarWord
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        <XmlElement(Order:=3)> Public Property NumVar As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadVarWord-R", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadVarWordR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' Value is a wrapper element with one &lt;item&gt; child per entry. For example,
        ''' &lt;Value&gt;&lt;item&gt;5&lt;/item&gt;&lt;item&gt;7&lt;/item&gt;&lt;/Value&gt; reads as
        ''' {5, 7}. A missing Value element leaves Nothing, so check it before reading Length.
        ''' </summary>
        <XmlArray(Order:=1), XmlArrayItem("item")> Public Property Value As UShort()
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadVarDouble", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadVarDouble
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        <XmlElement(Order:=3)> Public Property NumVar As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadVarDouble-R", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadVarDoubleR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' The doubles are parsed in XML number format, which is independent of the machine's
        ''' culture. "1.5" reads as 1.5 even where the comma is the decimal separator.
        ''' </summary>
        <XmlArray(Order:=1), XmlArrayItem("item")> Public Property Value As Double()
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarWordBit", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarWordBit
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        ''' <summary>
        ''' Both bit fields are plain UShort values with no range check on this side.
        ''' </summary>
        <XmlElement(Order:=3)> Public Property BitIndex As UShort
        <XmlElement(Order:=4)> Public Property BitValue As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarWordBit-R", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarWordBitR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarWord", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarWord
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        <XmlElement(Order:=3)> Public Property NumVar As UShort
        ''' <summary>
        ''' If Value is Nothing, the Value element is left out of the request. NumVar is still sent
        ''' with whatever number it holds.
        ''' </summary>
        <XmlArray(Order:=4), XmlArrayItem("item")> Public Property Value As UShort()
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarWord-R", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarWordR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarDouble", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarDouble
        <XmlElement(Order:=0)> Public Property Code As UShort
        <XmlElement(Order:=1)> Public Property Process As UShort
        <XmlElement(Order:=2)> Public Property Index As UShort
        <XmlElement(Order:=3)> Public Property NumVar As UShort
        ''' <summary>
        ''' This is the same layout as WriteVarWord, but each &lt;item&gt; carries a double written
        ''' in XML number format.
        ''' </summary>
        <XmlArray(Order:=4), XmlArrayItem("item")> Public Property Value As Double()
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("WriteVarDouble-R", [Namespace]:="urn:OPENcontrol")>
    Public Class WriteVarDoubleR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("SetProcessMode", [Namespace]:="urn:OPENcontrol")>
    Public Class SetProcessMode
        <XmlElement(Order:=0)> Public Property ProcNum As UShort
        ''' <summary>
        ''' For example, Mode = CUShort(ProcessMode.Auto) puts &lt;Mode&gt;2&lt;/Mode&gt; on the
        ''' wire.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property Mode As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("SetProcessMode-R", [Namespace]:="urn:OPENcontrol")>
    Public Class SetProcessModeR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetNcInfo1", [Namespace]:="urn:OPENcontrol")>
    Public Class GetNcInfo1
        <XmlElement(Order:=0)> Public Property ProcNum As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetNcInfo1-R", [Namespace]:="urn:OPENcontrol")>
    Public Class GetNcInfo1R
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' GetInfo is Nothing when the reply omits it. Test it before reading any of its fields.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property GetInfo As GETINFO1DATA
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    ''' <summary>The GetInfo record of GetNcInfo1: process status, mode, overrides (hundredths of a percent),
    ''' feeds and speeds, tools and the main program's name.</summary>
    <XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class GETINFO1DATA
        ''' <summary>
        ''' Byte maps to xs:unsignedByte, so a value above 255 in the reply makes deserialization
        ''' throw instead of wrapping.
        ''' </summary>
        <XmlElement(Order:=0)> Public Property status As Byte
        <XmlElement(Order:=1)> Public Property substatus As Byte
        <XmlElement(Order:=2)> Public Property modeselect As Byte
        <XmlElement(Order:=3)> Public Property lastncerror As UInteger
        ''' <summary>
        ''' This reads Nothing when absent and an empty string when the element is empty.
        ''' </summary>
        <XmlElement(Order:=4)> Public Property mainprogrname As String
        ''' <summary>
        ''' The override values are in hundredths of a percent. For example, 8550 reads as 85.50 %,
        ''' and 10000 as 100 %. This applies to feedov, rapfeedov, speedov and manfeedov alike.
        ''' </summary>
        <XmlElement(Order:=5)> Public Property feedov As UShort
        <XmlElement(Order:=6)> Public Property rapfeedov As UShort
        <XmlElement(Order:=7)> Public Property speedov As UShort
        <XmlElement(Order:=8)> Public Property manfeedov As UShort
        <XmlElement(Order:=9)> Public Property rapidoverride As UShort
        ''' <summary>
        ''' The feed and speed fields arrive as doubles and are passed on unscaled. No unit
        ''' conversion happens here.
        ''' </summary>
        <XmlElement(Order:=10)> Public Property progrfeed As Double
        <XmlElement(Order:=11)> Public Property realfeed As Double
        <XmlElement(Order:=12)> Public Property rapidfeed As Double
        <XmlElement(Order:=13)> Public Property progrspeed As Double
        <XmlElement(Order:=14)> Public Property realspeed As Double
        <XmlElement(Order:=15)> Public Property progrtool As Double
        <XmlElement(Order:=16)> Public Property actualtool As Double
        ''' <summary>
        ''' This field and the UShort fields after it are copied as the service sends them. Nothing
        ''' in this class maps them to names or flags.
        ''' </summary>
        <XmlElement(Order:=17)> Public Property progrtooloff As UShort
        <XmlElement(Order:=18)> Public Property actualtooloff As UShort
        <XmlElement(Order:=19)> Public Property axsel As UShort
        <XmlElement(Order:=20)> Public Property numaxsel As UShort
        <XmlElement(Order:=21)> Public Property autojogret As UShort
        <XmlElement(Order:=22)> Public Property blockretrace As UShort
        <XmlElement(Order:=23)> Public Property disableslashedblk As UShort
        <XmlElement(Order:=24)> Public Property dryrun As UShort
        <XmlElement(Order:=25)> Public Property feedmisunit As UShort
        <XmlElement(Order:=26)> Public Property forcerapidfeed As UShort
        <XmlElement(Order:=27)> Public Property jogdir As UShort
        ''' <summary>
        ''' jogincr is the only Double among the trailing fields. Changing its type would change how
        ''' its element is parsed.
        ''' </summary>
        <XmlElement(Order:=28)> Public Property jogincr As Double
        <XmlElement(Order:=29)> Public Property optionalstop As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("SelectPartProgramFromDrive", [Namespace]:="urn:OPENcontrol")>
    Public Class SelectPartProgramFromDrive
        <XmlElement(Order:=0)> Public Property ProcNum As UShort
        ''' <summary>
        ''' PPName is sent as given. Nothing here checks that it names an existing program.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property PPName As String
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("SelectPartProgramFromDrive-R", [Namespace]:="urn:OPENcontrol")>
    Public Class SelectPartProgramFromDriveR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetActivePartProgram", [Namespace]:="urn:OPENcontrol")>
    Public Class GetActivePartProgram
        <XmlElement(Order:=0)> Public Property ProcNum As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetActivePartProgram-R", [Namespace]:="urn:OPENcontrol")>
    Public Class GetActivePartProgramR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' Level, Main and Sub are read independently. Any of the strings may be Nothing if the
        ''' service omits its element.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property Level As UShort
        <XmlElement(Order:=2)> Public Property Main As String
        ''' <summary>
        ''' Sub is a VB keyword, so the property needs brackets. XmlElement("Sub") pins the element
        ''' name so the brackets do not affect the wire name.
        ''' </summary>
        <XmlElement("Sub", Order:=3)> Public Property [Sub] As String
        <XmlElement(Order:=4)> Public Property ErrClass As UInteger
        <XmlElement(Order:=5)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetOffsetTabRecordII", [Namespace]:="urn:OPENcontrol")>
    Public Class GetOffsetTabRecordII
        ''' <summary>
        ''' RecordNum is a UInteger, so values above Integer.MaxValue are sent unchanged.
        ''' </summary>
        <XmlElement(Order:=0)> Public Property RecordNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetOffsetTabRecordII-R", [Namespace]:="urn:OPENcontrol")>
    Public Class GetOffsetTabRecordIIR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' RecordBuff is Nothing when the reply omits it. Check it before reading LenVal or DiaVal.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property RecordBuff As OFFSETTABLEII
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    ''' <summary>One record of the offset table: length and diameter values of the tool offset.</summary>
    <XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class OFFSETTABLEII
        ''' <summary>
        ''' LenVal and DiaVal are separate arrays, each wrapping its own &lt;item&gt; children.
        ''' Nothing here makes their lengths equal, and either one may be Nothing.
        ''' </summary>
        <XmlArray(Order:=0), XmlArrayItem("item")> Public Property LenVal As OFFSETVALUE()
        <XmlArray(Order:=1), XmlArrayItem("item")> Public Property DiaVal As OFFSETVALUE()
    End Class

    ''' <summary>An offset value: as set (ValOrig) and its active change (ActChangeVal).</summary>
    <XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class OFFSETVALUE
        ''' <summary>
        ''' Both values are read as sent. Nothing here adds ActChangeVal to ValOrig, so any combined
        ''' value has to be computed by the caller.
        ''' </summary>
        <XmlElement(Order:=0)> Public Property ValOrig As Double
        <XmlElement(Order:=1)> Public Property ActChangeVal As Double
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("PutFile", [Namespace]:="urn:OPENcontrol")>
    Public Class PutFile
        <XmlElement(Order:=0)> Public Property PathName As String
        <XmlElement(Order:=1)> Public Property Data As String
        ''' <summary>
        ''' Size is always written, even if left at its default. For example, Data "ABC" with Size
        ''' unset sends &lt;Size&gt;0&lt;/Size&gt;.
        ''' </summary>
        <XmlElement(Order:=2)> Public Property Size As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("PutFile-R", [Namespace]:="urn:OPENcontrol")>
    Public Class PutFileR
        <XmlElement(Order:=0)> Public Property retval As UShort
        <XmlElement(Order:=1)> Public Property ErrClass As UInteger
        <XmlElement(Order:=2)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadPartProgramMsg", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadPartProgramMsg
        ''' <summary>
        ''' ProcNum is the only request field. It is sent as 0 if the caller leaves it unset.
        ''' </summary>
        <XmlElement(Order:=0)> Public Property ProcNum As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("ReadPartProgramMsg-R", [Namespace]:="urn:OPENcontrol")>
    Public Class ReadPartProgramMsgR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' PartProgramMsg is Nothing when the element is missing, and an empty string when it is
        ''' empty.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property PartProgramMsg As String
        <XmlElement(Order:=2)> Public Property ErrClass As UInteger
        <XmlElement(Order:=3)> Public Property ErrNum As UInteger
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetPartProgramLines", [Namespace]:="urn:OPENcontrol")>
    Public Class GetPartProgramLines
        <XmlElement(Order:=0)> Public Property ProcNum As UShort
    End Class

    <XmlType(AnonymousType:=True, [Namespace]:="urn:OPENcontrol"), XmlRoot("GetPartProgramLines-R", [Namespace]:="urn:OPENcontrol")>
    Public Class GetPartProgramLinesR
        <XmlElement(Order:=0)> Public Property retval As UShort
        ''' <summary>
        ''' Each line is read on its own, so a reply may fill some of PPLine1 to PPLine8 and leave
        ''' the rest Nothing.
        ''' </summary>
        <XmlElement(Order:=1)> Public Property PPLine1 As String
        <XmlElement(Order:=2)> Public Property PPLine2 As String
        <XmlElement(Order:=3)> Public Property PPLine3 As String
        <XmlElement(Order:=4)> Public Property PPLine4 As String
        <XmlElement(Order:=5)> Public Property PPLine5 As String
        <XmlElement(Order:=6)> Public Property PPLine6 As String
        <XmlElement(Order:=7)> Public Property PPLine7 As String
        <XmlElement(Order:=8)> Public Property PPLine8 As String
        ''' <summary>
        ''' ErrClass and ErrNum sit at Order 9 and 10, after the eight lines. Adding a line field
        ''' means renumbering both of them.
        ''' </summary>
        <XmlElement(Order:=9)> Public Property ErrClass As UInteger
        <XmlElement(Order:=10)> Public Property ErrNum As UInteger
    End Class

#End Region

End Namespace
