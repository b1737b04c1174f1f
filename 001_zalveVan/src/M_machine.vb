''' <summary>
''' Thin bridge that stores the NC state variable into M_state_machine.machine_state and writes the
''' two program-ok variables named in IniRead.
''' </summary>
Module M_machine

    Sub get_machine_state()
        M_state_machine.machine_state = M_cn_connection.Read_Nc_var(IniRead.nVar_NC_state)
    End Sub

    Sub set_var_prg_1_ok(ByVal state As Integer)
        M_cn_connection.Write_NC_var(IniRead.nVar_prg_1_ok, state)
    End Sub
    Sub set_var_prg_2_ok(ByVal state As Integer)
        M_cn_connection.Write_NC_var(IniRead.nVar_prg_2_ok, state)
    End Sub

End Module
