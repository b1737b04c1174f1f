' Loads messages\<ProductName>.msg under the startup folder into msg, with line n at index n; if
' the file is missing or unreadable, a box is shown and msg keeps its previous value.
Imports System.IO

Public Module Message
    Public msg() As String
    Sub init()
        Dim szMessageFile As String = Application.StartupPath & "\messages\" & Application.ProductName & ".msg"
        If File.Exists(szMessageFile) Then
            Try
                msg = File.ReadAllLines(szMessageFile)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error !")
            End Try
        Else
            MsgBox("  Missing message file :" & vbCrLf & szMessageFile, MsgBoxStyle.Critical, "Error 3 :")
        End If
    End Sub
End Module
