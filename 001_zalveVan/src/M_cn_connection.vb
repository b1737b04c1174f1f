' Owns the one shared CnOsai link to the numerical control and wraps it for the rest of the
' program. StartConnection picks the link class from IniRead flags, opens the session and waits
' for the NC. CheckConnection later probes the link by reading the state variable and reopens the
' session when reads fail. The variable helpers build a descriptor (bit 0, nNumCn 1) on each call
' and skip the NC when IniRead.b_debug is set. Message.init must run first, because error boxes
' take their titles from Message.msg.
Imports System.Threading
Imports CndexLinkDotNet

Module M_cn_connection
    Public CnOsai As ComCNOsai
    Private nret As Short
    ''' <summary>
    ''' Shared by StartConnection and CheckConnection: 150 ms between polls, and at most 10 read
    ''' attempts before the link is reported as lost.
    ''' </summary>
    Public Const SLEEP_TIME As Integer = 150
    Public Const MAX_RETRY As Integer = 10
    Private b_first_time As Boolean
    Private b_even As Boolean = False 'change every time a program will be directly modified
    Private n_prev_Value_NC_running As Byte
    Private sz_NC_Program_Name As String

    Public Sub StartConnection()
        Dim b_newcnwb As Boolean
        Dim ret As Boolean = False
        If Not IniRead.b_debug Then
            If IniRead.b_verbose Then

            End If
            If IniRead.b_force_S10WLK32 Or IniRead.b_open_control Or IniRead.b_no_WinNBI Then
                ret = True
            Else
                ' Only this branch probes for WinNBI. Its result gates the whole connection, and
                ' b_newcnwb, as the call leaves it, picks the link class below.
                ret = ComCNOsai.GetWinnbi(b_newcnwb)
            End If
            If ret Then
                If IniRead.b_open_control Then
                    CnOsai = New Open_Series(IniRead.szNameNC, IniRead.b_debug, 2)
                Else
                    ' With b_force_S10WLK32 set and b_open_control not, no link object is made
                    ' here, and the CnOsai already in place is the one opened.
                    If Not IniRead.b_force_S10WLK32 Then
                        If IniRead.b_no_WinNBI Then
                            CnOsai = New ComCNOSAIVB6(IniRead.szNameNC, False)
                        Else
                            If b_newcnwb Then
                                CnOsai = New ComCNOsai(IniRead.szNameNC, False, 2)
                            Else
                                CnOsai = New ComCNOSAIVB6(IniRead.szNameNC, False)
                            End If
                        End If
                    End If
                End If


                ' The version is logged only on the path where GetWinnbi was actually consulted.
                If IniRead.b_verbose And Not IniRead.b_force_S10WLK32 And Not IniRead.b_open_control And Not IniRead.b_no_WinNBI Then
                    Log.write("Win nbi v." & ComCNOsai.GetWinnbi_version() & "New : " & b_newcnwb.ToString)
                End If
                ret = CnOsai.OpenSession()
                If Not CnOsai.Connected Then
                    ' MAX_RETRY doubles as the index of the message line used as the box title.
                    MsgBox(CnOsai.ErrMsg, MsgBoxStyle.Critical, Message.msg(MAX_RETRY))
                    Log.write(" Error connecting " & IniRead.szNameNC & " " & CnOsai.ErrMsg)
                    Exit Sub
                Else
                    If IniRead.b_open_control Then Exit Sub
                    ' Blocks with no time limit, polling every 150 ms until the NC reports
                    ' running; Open_Series sessions return before this wait.
                    While (Not CnOsai.Is_NC_running)
                        Thread.Sleep(SLEEP_TIME)
                    End While


                End If
            Else
                MsgBox("Missing Win NBI", MsgBoxStyle.Critical, "Missing Win NBI")
            End If
        End If 'DEBUG
    End Sub


    Public Sub CheckConnection()

        Dim b_error As Boolean = False
        Dim n_cont As Integer = 0
        Dim ret As Integer
        Dim CNvar As ComCNOsai.stVAR
        CNvar.nAddress = IniRead.nVar_NC_state
        CNvar.nBit = 0
        CNvar.nNumCn = 1
        CNvar.szVarName = ""
        If Not IniRead.b_debug Then

            Thread.Sleep(SLEEP_TIME)

            If IniRead.b_verbose Then
                Log.write(" Check NC connection 1")
            End If

            If IniRead.b_force_S10WLK32 Then
                If IniRead.b_verbose Then
                    Log.write("b_force_S10WLK32")
                End If
            Else
                b_error = True
                ' Each failed try costs two 150 ms sleeps plus a close and a reopen, so ten
                ' failures take at least 3 s. A read giving -9999, whether returned or set by the
                ' catch, counts as failed.
                While n_cont < MAX_RETRY
                    Thread.Sleep(SLEEP_TIME)
                    Try
                        ret = CnOsai.ReadShortVar(CNvar, 1)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly, "check connection ")
                        ret = -9999
                    End Try
                    If ret <> -9999 Then
                        b_error = False
                        Exit While
                    Else
                        n_cont += 1
                        If Not CnOsai Is Nothing Then
                            CnOsai.CloseSession()
                        End If
                        Thread.Sleep(SLEEP_TIME)
                        CnOsai.OpenSession()
                        If Not CnOsai.Connected Then
                        End If

                    End If
                End While
            End If

            ' Reached only when all ten reads failed; b_force_S10WLK32 skips the probe and so
            ' never reports here.
            If b_error Then
                MsgBox(CnOsai.ErrMsg, MsgBoxStyle.Critical, Message.msg(13))
                Log.write(Message.msg(13) & " - " & CnOsai.ErrMsg)

            End If
        End If 'DEBUG

    End Sub

    Public Sub Write_NC_var(ByVal n_var As Integer, ByVal n_value As Integer)
        If Not IniRead.b_debug Then
            Dim CNvar As ComCNOsai.stVAR
            CNvar.nAddress = n_var
            CNvar.nBit = 0
            CNvar.nNumCn = 1
            CNvar.szVarName = ""
            ' In debug mode this call is skipped and nothing reaches the NC.
            CnOsai.WriteShortVar(CNvar, n_value, 1)
        End If
    End Sub

    Public Function Read_Nc_var(ByVal n_var As Integer) As Short
        Dim ret As Short
        If Not IniRead.b_debug Then
            Dim CNvar As ComCNOsai.stVAR
            CNvar.nAddress = n_var
            CNvar.nBit = 0
            CNvar.nNumCn = 1
            CNvar.szVarName = ""
            ret = CnOsai.ReadShortVar(CNvar, 1)
        End If
        ' In debug mode ret keeps its default, so 0 is returned.
        Return ret
    End Function


    Public Sub Write_NC_L_var(ByVal n_var As Integer, ByVal d_value As Double)
        If Not IniRead.b_debug Then
            Dim CNvar As ComCNOsai.stVAR
            CNvar.nAddress = n_var
            CNvar.nBit = 0
            CNvar.nNumCn = 1
            CNvar.szVarName = ""
            CnOsai.WriteVarL(CNvar, d_value, 1)

        End If
    End Sub

    Public Function Read_Nc_L_var(ByVal n_var) As Double
        Dim ret As Double
        If Not IniRead.b_debug Then
            Dim CNvar As ComCNOsai.stVAR
            ' n_var is untyped, so CInt converts whatever is passed, e.g. "120" becomes 120; a
            ' non-numeric value throws here.
            CNvar.nAddress = CInt(n_var)
            CNvar.nBit = 0
            CNvar.nNumCn = 1
            CNvar.szVarName = ""
            ret = CnOsai.ReadVarL(CNvar, 1)
        Else
            ' Debug mode returns this fixed value rather than the 0 that Read_Nc_var gives.
            ret = CDbl(0.1234)
        End If
        Return ret
    End Function

    Public Function Check_NC_running() As Boolean
        Dim ret As Boolean = True 'Flag di ritorno
        Dim GID As Cndex.GETINFO1DATA
        Dim PD As Cndex.PROCDATA

        GID.rap_feed_ov = 0

        ' Unlike the variable helpers, this ignores b_debug. Status 2 gives True; 1, 6, 8 and 9
        ' give False; any other status, or a failed status call, keeps the default True.
        If CnOsai.NcProcessStatus(PD, 1) Then
            Select Case PD.Status
                Case 9
                    ret = False
                Case 6
                    ret = False
                Case 8
                    ret = False
                Case 1
                    ret = False
                Case 2
                    ret = True
            End Select
        End If

        Return ret

    End Function

    Public Function Get_NC_status(ByRef n_NC_sub_status As Short) As Short
        Dim GID As Cndex.GETINFO1DATA
        Dim PD As Cndex.PROCDATA
        Dim ret As Short
        GID.rap_feed_ov = 0

        ' On failure the error is shown, ret stays 0 and n_NC_sub_status is left as the caller
        ' passed it.
        If CnOsai.NcProcessStatus(PD, 1) Then
            ret = PD.Status
            n_NC_sub_status = PD.SubStatus
        Else
            MsgBox(CnOsai.ErrMsg)
        End If
        Return ret
    End Function

    Public Function CN_error_class() As Long

        ' These return the error class and number exactly as the link last set them.
        Return CnOsai.ErrClass
    End Function

    Public Function CN_error_num() As Long
        Return CnOsai.ErrNum
    End Function


End Module 'modulo di connessione CNC
