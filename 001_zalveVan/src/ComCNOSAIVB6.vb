''' <summary>
''' The client M_cn_connection builds when no WinNBI for .NET is found (or b_no_WinNBI is set): the
''' same CNDEX calls as ComCNOsai, always with version 2.
''' </summary>
Public Class ComCNOSAIVB6
    Inherits ComCNOsai

    Public Sub New(ByVal szCN As String, ByVal bIsDebug As Boolean)
        MyBase.New(szCN, bIsDebug)
    End Sub

End Class
