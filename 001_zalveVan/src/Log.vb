Imports System.IO

''' <summary>
''' Log file of the library: init opens (appends to) the file, write adds a time-stamped line,
''' write_and_messagebox also shows it, finish closes it. The file starts again empty when a line would
''' take it past MAX_LOG_FILE bytes. Before init nothing is written.
''' </summary>
Public Module Log

    Const MAX_LOG_FILE As Long = 1000000
    Dim fs As FileStream
    Dim szInternalFilename As String

    Sub init(ByVal szLogFileName As String)
        finish()
        szInternalFilename = szLogFileName
        fs = New FileStream(szInternalFilename, FileMode.OpenOrCreate, FileAccess.Write, FileShare.Read)
        fs.Seek(0, SeekOrigin.End)
    End Sub 'init


    Sub finish()
        If fs IsNot Nothing Then
            fs.Close()
            fs = Nothing
        End If
    End Sub 'finish

    Sub write(ByRef sz_arg As String)
        ll_write(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sz_arg & vbCrLf)
    End Sub

    Sub write_and_messagebox(ByRef sz_arg As String, ByVal n_error As Integer)
        write(sz_arg)
        MsgBox(sz_arg, MsgBoxStyle.Critical, "Error " & n_error.ToString())
    End Sub

    Private Sub ll_write(ByRef sz_arg As String)
        If fs Is Nothing Then Return
        Dim bytes() As Byte = System.Text.Encoding.Default.GetBytes(sz_arg)
        If fs.Length + bytes.Length > MAX_LOG_FILE Then fs.SetLength(0)
        fs.Write(bytes, 0, bytes.Length)
        fs.Flush()
    End Sub 'll_write

End Module 'Log
