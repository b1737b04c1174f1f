''' <summary>
''' Small string helpers for paths and settings: trim and strip one leading dot or slash or one
''' trailing backslash, add a trailing backslash, map yes/no text to Boolean, and cut text to n
''' characters.
''' </summary>
Module L_File_aux

    'Remove ending \
    Public Function clear_ending_bar(ByVal a As String) As String
        a = Trim(a)
        ' Only one backslash goes, so " C:\dir\\ " gives "C:\dir\"; an empty input stays empty.
        If Right(a, 1) = "\" Then
            a = Left(a, Len(a) - 1)
        End If
        clear_ending_bar = a

    End Function

    'Add ending \
    Public Function add_ending_bar(ByVal s As String) As String
        If Len(s) > 0 Then
            If Right$(s, 1) <> "\" Then
                add_ending_bar = s & "\"
            Else
                add_ending_bar = s
            End If
        Else
            ' An empty input becomes "\" rather than an empty string; the input is not trimmed, so
            ' "dir " gives "dir \".
            add_ending_bar = "\"
        End If
    End Function

    'Remove starting. <s.t. .PRG -> PRG>
    Public Function clear_starting_point(ByVal a As String) As String
        a = Trim(a)
        If Left(a, 1) = "." Then
            a = Right(a, Len(a) - 1)
        End If
        clear_starting_point = a

    End Function

    'Change from Char Yes No to Boolean
    Public Function true_false_from_yes_no(ByVal a As String) As Boolean
        a = UCase(a)
        true_false_from_yes_no = False
        ' InStr returns a position, and nonzero means found, so a Y or S anywhere counts: "YES"
        ' and "si" give True, "NO" and "" give False.
        If InStr(a, "Y") Then
            true_false_from_yes_no = True
        End If
        If InStr(a, "S") Then
            true_false_from_yes_no = True
        End If

    End Function

    'Remove starting /
    Public Function clear_starting_forward_bar(ByVal a As String) As String
        a = Trim(a)
        If Left(a, 1) = "/" Then
            a = Right(a, Len(a) - 1)
        End If
        clear_starting_forward_bar = a

    End Function

    'Trim string to n Char
    Public Function trim_to_n_char(ByVal a As String, ByVal n As Integer) As String
        a = Trim(a)
        If Len(a) > n Then
            a = Left(a, n)
        End If
        trim_to_n_char = a

    End Function
End Module
