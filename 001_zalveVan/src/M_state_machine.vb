''' <summary>
''' Keeps the machine's state for the cycle logic. machine_state receives the raw short read from
''' the NC state variable. init resets the state and the flags to their starting values. go samples
''' machine status and selected mode from CnOsai into a bitmap, then reads the state variable
''' directly.
''' </summary>
Module M_state_machine

    ''' <summary>
    ''' These numbers must match the values the NC writes to the state variable; 6 and 7 have no
    ''' name, yet such a value is still stored in machine_state as it is.
    ''' </summary>
    Public Enum mach_state_Type
        T_RESET = 0
        T_READY = 1
        T_MACHINING_1 = 2
        T_END_MACHINING_1 = 3
        T_MACHINING_2 = 4
        T_END_MACHINING_2 = 5
        T_BAD_PART = 8
    End Enum
    Public machine_state As mach_state_Type 'variabile dello stato macchina
    Dim prev_machine_state As mach_state_Type
    Public sim_machine_state As mach_state_Type 'Variable used for machine state simulation

    Dim entry_state As Boolean
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds three entries, 0 to 2; sz_source_s likewise
    ''' holds eleven.
    ''' </summary>
    Public sz_start_datetime(2) As String

    Public b_restarting As Boolean
    Public b_running As Boolean


    'New Demo 0.0.0.6
    Dim b_check_new_program As Boolean
    Public sz_next_program As String


    Public Const ODD As Integer = 1
    Public Const EVEN As Integer = 0
    Public Const ERR_RET As Short = 0
    Public Const OK_RET As Short = 1

    Dim b_machining_odd_prog As Boolean
    Dim sz_source_s(10), sz_source, sz_dest As String

    Sub init()
        b_running = True
        machine_state = mach_state_Type.T_RESET
        prev_machine_state = mach_state_Type.T_RESET
        b_restarting = False
        entry_state = True

        'New Demo 0.0.0.6
        b_check_new_program = False

        set_b_machining_odd_prog(True)

    End Sub

    Sub go()

        Dim mach_status, mod_select As Byte
        Dim bm As Short
        mach_status = M_cn_connection.CnOsai.GetMachineStatus(1)
        mod_select = M_cn_connection.CnOsai.GetModeSelected(1)

        bm = 0
        ' Bits: 1 connected, 2 in cycle while automatic, 8 emergency, 16 not automatic, 32
        ' handwheel; 4 is never set. Connected, with status 6 and mode 1, gives 1+8+16 = 25.
        If M_cn_connection.CnOsai.Connected Then
            bm += 1
        End If

        If mach_status = 2 And mod_select = 2 Then ' 2 = in cycle
            bm += 2
        End If
        If mach_status = 6 Then '6 = emergency
            bm += 8
        End If
        If mod_select <> 2 Then ' 2 = AUTOMATIC
            bm += 16
        End If
        If mach_status = 9 Then ' 9 = Handwheel
            bm += 32
        End If


        Dim sz As String = "--------------" & ControlChars.CrLf
        sz += "Bitmap IOB:" & ControlChars.CrLf
        sz += bm.ToString & ControlChars.CrLf
        sz += "--------------" & ControlChars.CrLf & ControlChars.CrLf

        Dim CNvar As ComCNOsai.stVAR
        CNvar.nAddress = IniRead.nVar_NC_state
        CNvar.nBit = 0
        CNvar.nNumCn = 1
        CNvar.szVarName = ""

        Dim ret As Short
        ' Reads through CnOsai directly, so unlike Read_Nc_var it runs even when IniRead.b_debug
        ' is set.
        ret = M_cn_connection.CnOsai.ReadShortVar(CNvar, 1)
        sz += ControlChars.CrLf
        sz += "Variabile " & IniRead.nVar_NC_state.ToString & ": " & ret.ToString

    End Sub

    Private Function get_next_item_no_qty() As Boolean


        Return False

    End Function

    Private Sub check_and_start()

        If b_check_new_program Then
            If get_next_item_no_qty() Then
                start_machining()
                b_check_new_program = False
            End If
        End If


    End Sub

    Private Sub start_machining()

    End Sub
    Private Sub crea_programma()

    End Sub

    Private Sub set_dest_program_name()

    End Sub

    Private Sub set_b_machining_odd_prog(ByVal b As Boolean)

    End Sub

    Function my_f_____copy_file_to_nc(ByVal sz_Pc_file_name As String, ByVal sz_Nc_file_name As String) As Short

    End Function

    Sub my_f_____File_Delete(ByVal sz_to_delete As String)

    End Sub

    Function my_f_____copy_file_from_nc(ByVal sz_Nc_file_name As String, ByVal sz_Pc_file_name As String) As Short

    End Function
    Private Sub Display_machine_data()

    End Sub

End Module
