''' <summary>
''' The settings M_cn_connection, M_machine and M_state_machine read: how to reach the NC (szNameNC
''' and which client: open control, no WinNBI, forced S10WLK32), debug/verbose, and the addresses of
''' the NC state and program-ok variables.
''' </summary>
Public Module IniRead
    Public b_debug As Boolean
    Public b_verbose As Boolean
    Public b_force_S10WLK32 As Boolean
    Public b_open_control As Boolean
    Public b_no_WinNBI As Boolean
    Public szNameNC As String = ""
    Public nVar_NC_state As Integer
    Public nVar_prg_1_ok As Integer
    Public nVar_prg_2_ok As Integer
End Module
