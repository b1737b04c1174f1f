Imports System.Xml.Serialization

' Parameter types of zalveVan's WebReference.OPENcontrol (no member of them is read there).
Namespace WebReference

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class AXORIGNUM
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class ERRMSG
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class FILEFINDDATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class GETBLKNUMDATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class GETINFO1DATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class GETINFO2DATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class GETINTDATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class INPUTINFO
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MAGAZINETABLEII
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MARKERINFO
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MONCUSTOMEVENTINFO
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MONDRYRUN
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MONENTEMOVI
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MONVARDESCR
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MSGANOMALY
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MSGEMERGENCY
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MSGERROR
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class MSGLOGS
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class OFFSETTABLEII
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class POCKETTABLEII
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class PROCDATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class REMAPDEF
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class SECURDATA
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class TOOLTABLEII
    End Class

    <System.Serializable(), XmlType([Namespace]:="urn:OPENcontrol")>
    Public Class USERTABLEII
    End Class

End Namespace
