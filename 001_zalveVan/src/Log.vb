Imports System.IO

''' <summary>
''' Every method body here is empty, so init, write and write_and_messagebox record nothing and show
''' no message box.
''' </summary>
Public Module Log

    Const MAX_LOG_FILE As Long = 1000000
    Dim fs As FileStream
    Dim szInternalFilename As String

    Sub init(ByVal szLogFileName As String)
    End Sub 'init


    Sub finish()
    End Sub 'finish

    Sub write(ByRef sz_arg As String)
    End Sub

    Sub write_and_messagebox(ByRef sz_arg As String, ByVal n_error As Integer)
    End Sub

    Private Sub ll_write(ByRef sz_arg As String)
    End Sub 'll_write

End Module 'Log
