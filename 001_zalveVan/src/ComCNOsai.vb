''' <summary>
''' Wraps one CndexLinkDotNet.Cndex server object so the rest of the program can drive the CNC named
''' in NomeCn: it opens and closes a session, checks boot phase, status and mode, selects and starts
''' part programs, copies and deletes files, and reads or writes word, bit, double, text and
''' user-table variables. OpenSession must run first, because every session-based call passes the
''' number held in SessionOpened, which stays -1 until then. Each server call also receives ErrClass
''' and ErrNum. On failure a method stores text in ErrMsg, mostly built by what_happened from that
''' class/number pair, and returns False or a failure value. When Debug is True most methods skip
''' the server and return fixed results. The two Shared methods read the WinNBI registry key instead
''' of the server.
''' </summary>
Public Class ComCNOsai


    ''' <summary>
    ''' Failure result of several read methods: ReadShortVar and ReadBoolVar return it as the Short
    ''' -9999, ReadDoubleVar and ReadVarE widen it to -9999.0, and ReadDisMsg returns it as the text
    ''' "-9999". ReadVarMW, ReadVarL and the tool-offset reads use their own failure values instead.
    ''' </summary>
    Public Const ERRORVALUE As Integer = -9999

#Region "Boot Phase"
    'Emergency switching phase                                  Valore = 1 
    Public Const EMERG_SWITCH_PHASE As Short = 1
    'Hardware boot phase                                        Valore = 2
    Public Const HW_BOOT_PHASE As Short = 2
    'Software boot phase                                        Valore = 3 
    Public Const SW_BOOT_PHASE As Short = 3
    'System up phase (verifica idle del resto dei moduli).      Valore = 4 
    Public Const SYSTEM_UP_PHASE As Short = 4
    'Server control mode phase                                  Valore = 5 
    Public Const SERVER_MODE_PHASE As Short = 5
    'Remote setup phase                                         Valore = 6 
    Public Const REMOTE_SETUP_PHASE As Short = 6
    'Servicemode phase.                                         Valore = 7 
    Public Const SERVICE_MODE_PHASE As Short = 7
    'Ax parameters verification phase                           Valore = 8
    Public Const AX_PARAM_VERIFY_PHASE As Short = 8

#End Region


#Region "Connection Error Codes"


    'General errors
    'NO  ERROR!!! (se non riesco a creare il canale alla m/u)
    Public Const AB_NO_ERROR As Integer = 0

    'CNDEX Internal Error 
    Public Const AB_INIT_ERROR As Integer = &H101
    'CNDEX channel not opened
    Public Const AB_CHANNEL_NOT_OPENED As Integer = &H102
    'Session number error 
    Public Const AB_WRONG_SESSION_NUMBER As Integer = &H103
    'Session table full
    Public Const AB_TOO_MANY_OPENED_SESSION As Integer = &H104
    'Error from remote CN 
    Public Const AB_REMOTE_CNC_ERROR As Integer = &H105
    'Name too long 
    Public Const AB_NAME_TOO_LONG As Integer = &H106
    'Remote command in execution 
    Public Const AB_COMMAND_IN_EXECUTION As Integer = &H107
    'Communication channels busy  
    Public Const AB_CHANNELS_BUSY As Integer = &H108
    'If process number is <1 or >Max Proc. Num. 
    Public Const AB_WRONG_PROCESS_NUMBER As Integer = &H109
    'Error in Select mode parameters 
    Public Const AB_WRONG_SELECT_MODE As Integer = &H10A
    'Parameter out of range 
    Public Const AB_PARAM_OUT_OF_RANGE As Integer = &H10B
    'Callback must be null 
    Public Const AB_CALLBACK_MUST_BE_NULL As Integer = &H10C
    'Function called in wrong phase 
    Public Const AB_WRONG_SYNC_CODE As Integer = &H10D
    'Passed buffer size too small 
    Public Const AB_BUFFER_SIZE_ERROR As Integer = &H10E

    'ERRORI NETBIOS
    'GENERIC NETBIOS NETWORK ERROR (alt. causa = Windiag !)
    Public Const AB_NETB_NETWORK_ERROR As Integer = &H200
    'NetBIOS DUPLICATED LOCAL NAME (local CJA probably)
    Public Const AB_NETB_DUP_LOCAL_NAME As Integer = &H201
    'NetBIOS NAME TABLE FULL (too many CJA for one PC?)
    Public Const AB_NETB_NAME_TABLE_FULL As Integer = &H202
    'NetBIOS LOCAL SESSIONS TABLE FULL (too many Sessions
    'for one PC (irreparabile, restart PC)
    Public Const AB_NETB_LOCAL_SESS_TAB_FULL As Integer = &H203
    'NetBIOS name not registered on remote station
    '(programma remoto non stà girando)
    Public Const AB_NETB_NO_BODY_LISTENING As Integer = &H204
    'NetBIOS no answer from remote CN (ie. TSR not running ?)
    Public Const AB_NETB_NO_ASW_FROM_REMOTE As Integer = &H205
    'NetBIOS name used on remote station
    '(esiste già una CNI con lo stesso NetBIOS name?)
    Public Const AB_NETB_NAME_USED_ON_REMOTE As Integer = &H206
    'NetBIOS name deleted(page 180 networks handbook).
    'There must be two different CNI defined with the
    'same NetBIOS name but different ip address!!!
    Public Const AB_NETB_NAME_DELETED As Integer = &H207
    'NetBIOS name conflict(page 180 networks handbook).
    'There must be three different CNI defined with the
    'same NetBIOS name but different ip address!!!
    Public Const AB_NETB_NAME_CONFLICT As Integer = &H208
    'NetBIOS local and remote device incompatible
    'just another network error
    Public Const AB_NETB_INCOMPAT_REMOTE_DEV As Integer = &H209
    'NetBIOS session timeout (remote CL4 not running OR
    '....)
    Public Const AB_NETB_TIMEOUT As Integer = &H20A
    'generic error about netbios session
    'just another network error
    Public Const AB_NETB_SESSION_ERR As Integer = &H20B

    '****************************************************************
    '*   USER CODES ERROR                                           *
    '****************************************************************

    'some user error
    Public Const AB_USER_ERROR As Integer = &H300

#End Region
    'sync code parameter values
    Public Const NO_WAIT_CNC_ANSWER As Integer = 1
    Public Const WAIT_CNC_ANSWER As Integer = 2


    'Status di 
    ' 0 -> OFF
    ' 1 -> ON
    Public Const ON_ As Integer = 1
    Public Const OFF_ As Integer = 0

    'NC MODE
    'mode - MDI
    Public Const MDI As Integer = 1
    'mode - auto
    Public Const AUTO As Integer = 2
    'mode - semi
    Public Const SEMI As Integer = 3
    'mode - manual jog
    Public Const MANJOG As Integer = 4
    'mode - Inc Jog
    Public Const INCJOG As Integer = 5
    'mode - Profile
    Public Const PROFILE As Integer = 6
    'function - home
    Public Const HOME As Integer = 7


#Region "STATUSES VALUE"
    ''' <summary>
    ''' Byte constants, so they compare directly with the Byte that GetMachineStatus returns; that
    ''' method's failure value 0 and Debug value 255 fall outside 1 to 10.
    ''' </summary>
    Public Const IDLE_ As Byte = 1
    Public Const CYCLE_ As Byte = 2
    Public Const HOLDA_ As Byte = 3
    Public Const RUNH_ As Byte = 4

    Public Const HRUN_ As Byte = 5
    Public Const ERRO_ As Byte = 6
    Public Const WAIT_ As Byte = 7
    Public Const RESET_ As Byte = 8
    Public Const EMERG_ As Byte = 9
    Public Const INPUT_ As Byte = 10
#End Region

    'Klappencon ret values.
    'Number of elements in askPos variable and Asci value
    'of axes name for position acquisition in LG16 mode
    Public Const MAS As Integer = 6
    Public Const MBR As Integer = 4
    Public Const NUM_ELEM_SEL_AXI As Integer = 9
    'Define di tipo coordinata
    Public Const PROGPOS As Integer = 1
    Public Const INTPOS As Integer = 2
    Public Const TRANSDPOS As Integer = 3
    Public Const ERRPOS As Integer = 4
    'Common constants
    Public Const MAIN_PROGR_NAME_LEN As Integer = 55    '54+null

#Region "protected var and const"
    Protected Const ERRORE_OSAI As Integer = 0
    '####################################################################
    '####            MEMBER VARIABLES                                        ####
    '####################################################################

    'Data members
    Protected mConnected As Boolean
    ''' <summary>
    ''' Session number: -1 from the constructor until OpenSession hands it to OpenSession_C, then
    ''' passed as the first argument of every session-based server call. CloseSession does not reset
    ''' it.
    ''' </summary>
    Protected mSessionOpened As Short
    Protected mNomeCN As String
    Protected mDebug As Boolean
    Protected mVersion As Short
    ''' <summary>
    ''' ErrClass and ErrNum are given to every server call and read afterwards by what_happened and
    ''' the inline messages; Str and Hex format these Long values directly.
    ''' </summary>
    Protected mErrClass As Long
    Protected mErrNum As Long
    ''' <summary>
    ''' Holds the text of the last failure; successful calls do not clear it, so it can still
    ''' describe an earlier error.
    ''' </summary>
    Protected mErrMsg As String
    Protected mCommunicationError As Boolean
#End Region
    ''' <summary>
    ''' One Cndex object created with each instance and used by every instance method that contacts
    ''' the CN; the Shared methods never touch it.
    ''' </summary>
    Private Server As New CndexLinkDotNet.Cndex

    'Const Down Class
    Const NETBIOS_class As Integer = 3
    Const No_callname_err As Integer = 20

    Const CNC_Error_class As Integer = 4
    Const CL4_Syntax_error As Integer = 1
    Const CL4_Format_error As Integer = 8
    Const CL4_Undefined_symbol As Integer = 9
    Const CL4_Duplicated_label As Integer = 53
    Const CL4_Label_too_long As Integer = 55
    Const CL4_Sub_Table_overflow As Integer = 56
    Const CL4_Label_Table_overflow As Integer = 57
    Const CL4_Part_program_handling_error As Integer = 65
    Const CL4_Part_program_not_found As Integer = 66

    Const CNDEX_INTERFACE_class As Integer = 10
    Const ERR_SERVER_ALREADY_CREATED As Integer = 1
    Const ERR_CREATING_SERVER_OBJECT As Integer = 2
    Const ERR_SERVER_NOT_CREATED As Integer = 3
    Const ERR_INVALID_PARAMETER As Integer = 4
    Const ERR_OPTION_NOT_ENABLED As Integer = 5

    '####################################################################
    '####             CONSTRUCTOR                                    ####
    '####################################################################
    Public Sub New(ByVal szCN As String, ByVal bIsDebug As Boolean, Optional ByVal sVersion As Short = 2)
        ' A new object starts disconnected, with session -1 and no error, until OpenSession runs;
        ' sVersion defaults to 2.
        Me.Connected = False
        Me.SessionOpened = -1
        Me.ErrClass = 0
        Me.ErrNum = 0
        Me.ErrMsg = ""
        Me.NomeCn = szCN
        Me.Debug = bIsDebug
        Me.Version = sVersion
    End Sub

    '####################################################################
    '####                                PROPERTIES                      ####
    '####################################################################

    Public Property Connected() As Boolean
        Get
            Return mConnected
        End Get
        Set(ByVal Value As Boolean)
            mConnected = Value
        End Set
    End Property
    Public Property ErrClass() As Long
        Get
            Return mErrClass
        End Get
        Set(ByVal Value As Long)
            mErrClass = Value
        End Set
    End Property
    Public Property ErrNum() As Long
        Get
            Return mErrNum
        End Get
        Set(ByVal Value As Long)
            mErrNum = Value
        End Set
    End Property
    Public Property SessionOpened() As Short
        Get
            Return mSessionOpened
        End Get
        Set(ByVal Value As Short)
            mSessionOpened = Value
        End Set
    End Property
    Public Property NomeCn() As String
        Get
            Return mNomeCN
        End Get
        Set(ByVal Value As String)
            mNomeCN = Value
        End Set
    End Property
    Public Property Debug() As Boolean
        Get
            Return mDebug
        End Get
        Set(ByVal Value As Boolean)
            mDebug = Value
        End Set
    End Property
    Public Property Version() As Short
        Get
            Return mVersion
        End Get
        Set(ByVal Value As Short)
            mVersion = Value
        End Set
    End Property

    Public Property ErrMsg() As String
        Get
            Return mErrMsg
        End Get
        Set(ByVal Value As String)
            mErrMsg = Value
        End Set
    End Property

    Public Property Communication() As Boolean
        Get
            Return mCommunicationError
        End Get
        Set(ByVal Value As Boolean)
            mCommunicationError = Value
        End Set
    End Property

    ''' <summary>
    ''' Address of one CN variable: the word, double and L methods use nAddress as its index, and
    ''' the bit methods also use nBit as the bit position inside that word.
    ''' </summary>
    Public Structure stVAR
        Dim szVarName As String
        Dim nAddress As Integer
        Dim nBit As Integer
        Dim nNumCn As Integer
    End Structure

    '###################################################################
    '####                                METHODS                                    ####
    '###################################################################

    Public Overridable Function ReadDisMsg(Optional ByVal nProcess As Integer = 1, Optional ByVal nMac As Integer = 1) As String

        ' Debug mode returns this empty string unchanged, so an empty result can mean either Debug
        ' or a CN with no message.
        Dim sz As String = ""

        Dim a As Short

        If Debug = False Then
            ' Only a zero result counts as failure; any other value returns the text the call
            ' placed in sz.
            a = Server.ReadPartProgramMsg_C(SessionOpened, nProcess, sz, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = "Error on reading DIS Messages " + vbCrLf + what_happened()
                ' CShort(ERRORVALUE).ToString() yields "-9999", so callers must test the returned
                ' text against that string to detect failure.
                Return CShort(ERRORVALUE).ToString()
            Else
                Return sz
            End If
        Else
            Return sz
        End If

    End Function

    Public Overridable Function OpenSession() As Boolean

        Dim a As Short

        If Debug = False Then
            ' The Short result is used as a Boolean, so any nonzero value counts as success and
            ' sets Connected.
            a = Server.OpenSession_C(NomeCn, SessionOpened, ErrClass, ErrNum)
            If a Then
                Connected = True
            Else
                Connected = False
                ErrMsg = "Error on open session" & vbCrLf & what_happened()
            End If
        ElseIf Debug = True Then
            ' Debug mode reports a connection without contacting the CN and leaves SessionOpened
            ' at its current value.
            Connected = True
        End If

        ' Returns the value now held in Connected, so callers can read either one.
        Return Connected

    End Function

    Public Overridable Function CloseSession() As Boolean

        Dim a As Short

        If Debug = False Then
            ' Uses the session number from OpenSession; a nonzero result counts as success.
            a = Server.CloseSession_C(SessionOpened, ErrClass, ErrNum)
            If a Then
                CloseSession = True

            Else
                ErrMsg = "Error on closing session" + vbCrLf + what_happened()
                CloseSession = False
            End If
        ElseIf Debug = True Then
            CloseSession = True
        End If
        ' Runs after both branches, so even a failed close leaves Connected False while
        ' SessionOpened keeps its old number.
        Connected = False


    End Function

    'VERIFICARE SE LA CN è IN RUNNING O IN BOOT
    Public Overridable Function Is_NC_running() As Boolean
        Dim a As Short
        Dim nPhase As Short

        ' Unlike most methods here, this call is made whether or not Debug is set.
        a = Server.BootPhaseEnquiry_C(SessionOpened, nPhase, ErrClass, ErrNum)

        If a = 0 Then
            ' Builds the raw class/number text itself instead of calling what_happened, so known
            ' codes are not translated into readable text here.
            ErrMsg = "Error on BootPhaseEnquiry_C" & vbCrLf & _
                     "Class: " + Str(ErrClass) & "  Number: 0x" & Hex(ErrNum)
            Return False
        End If

        ' Only phase 4 counts as running. During the hardware boot phase nPhase is 2 and the
        ' result is False, the same value a failed enquiry returns.
        If nPhase <> SYSTEM_UP_PHASE Then
            Return False
        Else
            Return True
        End If

    End Function

    'STARTA IL PART PROGRAM PRECEDENTEMENTE IMPOSTATA CON SELECT PART PROGRAM
    Public Overridable Function StartPP() As Boolean

        Dim a As Short
        ' Process 1 and cycle mode 1 are fixed, so this always starts the cycle of process 1,
        ' whichever process the program was selected on.
        Dim nProcess As Integer = 1
        Dim nCycleMode As Integer = 1

        If Debug = False Then
            ' Only a zero result fails; any nonzero value falls through to the True at the end.
            a = Server.Cycle_C(SessionOpened, nProcess, nCycleMode, ErrClass, ErrNum)

            If a = 0 Then
                ErrMsg = "Error on Cycle_C" & vbCrLf & vbCrLf & what_happened()
                Return False
            End If
        ElseIf Debug = True Then

        End If

        ' Also reached in Debug mode, which skips the server entirely.
        Return True

    End Function

    'COPIA UN FILE DAL PC ALLA CN
    Public Overridable Function CopyFileToNC(ByVal sz_logical_drive As String, ByVal sz_source_filename As String, ByVal sz_dest_filename As String) As Short

        Dim bytes_copiati_verso_la_cn As Short
        If Debug = False Then

            ' Copies from the PC drive named by sz_logical_drive to the CN named NomeCn without
            ' using SessionOpened. The Short result is treated as a count, and zero or below is
            ' failure.
            bytes_copiati_verso_la_cn = Server.LogFSTransferFileW_C(sz_logical_drive, _
                                                               sz_source_filename, _
                                                              NomeCn, _
                                                               sz_dest_filename, ErrClass, ErrNum)
            If bytes_copiati_verso_la_cn <= 0 Then
                ErrMsg = "Error on CopyFileToNC" + vbCrLf + what_happened()
                ' Besides storing ErrMsg, shows it in a modal message box, so the call blocks
                ' until the user closes it.
                MsgBox(ErrMsg)
            End If

        Else
            ' Debug reports one byte copied, so callers testing for a positive count see success.
            bytes_copiati_verso_la_cn = 1
        End If

        Return bytes_copiati_verso_la_cn

    End Function
    'COPIA UN FILE DALLA CN AL PC
    Public Overridable Function CopyFileFromNc(ByVal sz_logical_drive As String, ByVal sz_source_filename As String, ByVal sz_dest_filename As String) As Short

        Dim bytes_copiati_verso_il_pc As Short

        If Debug = False Then

            ' Same transfer call as CopyFileToNC with the node arguments swapped, so the CN is the
            ' source and the PC drive the destination.
            bytes_copiati_verso_il_pc = Server.LogFSTransferFileW_C(NomeCn, _
                                           sz_source_filename, _
                                           sz_logical_drive, _
                                           sz_dest_filename, ErrClass, ErrNum)

            If bytes_copiati_verso_il_pc <= 0 Then
                ErrMsg = "Error on CopyFileFromNc" + vbCrLf + what_happened()
                MsgBox(ErrMsg)
            End If

        Else
            bytes_copiati_verso_il_pc = 1

        End If

        Return bytes_copiati_verso_il_pc

    End Function
    Public Overridable Function DeleteFileOnNC(ByVal sz_pathname As String, ByVal sz_filename As String) As Short

        Dim removed_file As Short
        Dim num_drive As Long
        Dim drive_from_pp_selection As Long

        If Debug = False Then

            removed_file = Server.LogFSGetNumDrive_C(SessionOpened, num_drive, drive_from_pp_selection, ErrClass, ErrNum)

            ' Only this removal's result reaches the return value; zero or less is failure and is
            ' also shown in a message box.
            removed_file = Server.LogFSRemoveFile_C(SessionOpened, sz_pathname, sz_filename, ErrClass, ErrNum)

            If removed_file <= 0 Then
                ErrMsg = "Error on DeleteFileOnNC" + vbCrLf + what_happened()
                MsgBox(ErrMsg)
            End If

        Else
            ' Debug reports success with 1 without contacting the CN.
            removed_file = 1

        End If

        Return removed_file

    End Function
#Region "VARIABLE MANAGEMENT"


    'BOOLEAN VARIABLE MANAGEMENT
    Public Overridable Function ReadBoolVar(ByVal szVar As stVAR, Optional ByVal nProcess As Integer = 1) As Short
        ' One-element buffer because ReadVarWord_C takes an array; with a count of 1 only the word
        ' at nAddress is read.
        Dim nBufRead(0) As Short
        Dim nMaxNumVarToRead As Integer = 1
        Dim a As Short
        If Debug = False Then
            nBufRead(0) = 0
            ' Reads the whole word with area code 21, the same word ReadShortVar returns, and
            ' extracts the bit afterwards.
            a = Server.ReadVarWord_C(SessionOpened, 21, nProcess, szVar.nAddress, nMaxNumVarToRead, nBufRead, ErrClass, ErrNum)
            ' Comparing the Short with False tests for 0, so only a zero result is treated as
            ' failure.
            If a = False Then
                ErrMsg = "Error on reading bool variable" & vbCrLf & _
                         "Class: " + Str(ErrClass) & "  Number: 0x" & Hex(ErrNum)
                Return ERRORVALUE
            Else
                ' 2 ^ nBit is a Double, so the And works on whole numbers converted to Long. With
                ' nBit 3 the mask is 8: a word of &HA gives 8 and stores 1, while &H2 gives 0 and
                ' stores 0.
                If (nBufRead(0) And 2 ^ szVar.nBit) Then
                    nBufRead(0) = 1
                Else
                    nBufRead(0) = 0
                End If
            End If
            Return nBufRead(0)
        Else
            ' Debug reports the bit as set.
            Return 1
        End If
    End Function
    Public Overridable Function WriteBoolVar(ByVal szVar As stVAR, ByVal nValue As Short, _
                                                 Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short
        If Debug = False Then
            ' Writes through the bit-level call with nAddress and nBit, while ReadBoolVar reads
            ' the whole word. nValue is passed on as given, not reduced to 0 or 1.
            a = Server.WriteVarWordBit_C(SessionOpened, 21, nProcess, szVar.nAddress, szVar.nBit, nValue, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on writing bool variable" & vbCrLf & _
                         "Class: " + Str(ErrClass) & "  Number: 0x" & Hex(ErrNum)
                Return False
            End If
        Else

        End If
        ' Debug mode reaches here without a server call.
        Return True
    End Function
    'SHORT VARIABLE MANAGEMENT
    Public Overridable Function ReadShortVar(ByVal szVar As stVAR, Optional ByVal nProcess As Integer = 1) As Short

        'Legge 1 sola variabile di tipo W
        Dim nBufRead(0) As Short
        Dim nMaxNumVarToRead As Integer = 1
        Dim a As Short
        If Debug = False Then

            nBufRead(0) = 0
            ' Same area code and one-word buffer as ReadBoolVar, but the raw signed word is
            ' returned; a stored value of -9999 looks the same as ERRORVALUE to the caller.
            a = Server.ReadVarWord_C(SessionOpened, 21, nProcess, szVar.nAddress, nMaxNumVarToRead, nBufRead, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on ReadVarWord_C" + vbCrLf + what_happened()
                Return ERRORVALUE
            Else
                Return nBufRead(0)
            End If
        Else
            Return 1
        End If

    End Function
    Public Overridable Function WriteShortVar(ByVal szVar As stVAR, ByVal nValue As Short, _
                          Optional ByVal nProcess As Integer = 1) As Boolean

        Dim nBufWrite(0) As Short

        Dim nMaxNumVarToWrite As Integer = 1
        Dim a As Short

        ' The buffer is filled before the Debug test, but only the non-Debug branch sends it.
        nBufWrite(0) = nValue
        If Debug = False Then
            ' Area 21 and a count of 1 match ReadShortVar, so this writes the word that
            ' ReadShortVar and ReadBoolVar read back.
            a = Server.WriteVarWord_C(SessionOpened, 21, nProcess, szVar.nAddress, nMaxNumVarToWrite, nBufWrite, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on writing short variable" + vbCrLf + what_happened()
                Return False
            End If
        Else
        End If

        Return True
    End Function
    'DOUBLE VARIABLE MANAGEMENT
    Public Overridable Function ReadDoubleVar(ByVal szVar As stVAR, Optional ByVal nProcess As Integer = 1) As Double

        Dim nBufRead(0) As Double
        Dim nMaxNumVarToRead As Integer = 1
        Dim a As Short
        If Debug = False Then

            nBufRead(0) = 0
            ' Area code 41 with a one-element Double buffer; on failure ERRORVALUE is widened to
            ' -9999.0.
            a = Server.ReadVarDouble_C(SessionOpened, 41, nProcess, szVar.nAddress, nMaxNumVarToRead, nBufRead, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on reading double variable" & vbCrLf & what_happened()
                Return ERRORVALUE
            Else
                Return nBufRead(0)
            End If
        Else
            Return 1
        End If

    End Function
    Public Overridable Function WriteDoubleVar(ByVal szVar As stVAR, ByVal nValue As Double, Optional ByVal nProcess As Integer = 1) As Boolean
        Dim nBufWrite(0) As Double
        Dim nMaxNumVarToWrite As Integer = 1
        Dim a As Short

        nBufWrite(0) = nValue
        If Debug = False Then
            ' Writes the same area-41 slot that ReadDoubleVar reads.
            a = Server.WriteVarDouble_C(SessionOpened, 41, nProcess, szVar.nAddress, nMaxNumVarToWrite, nBufWrite, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on writing double variable" & vbCrLf & what_happened()
                Return False
            End If
        Else
        End If

        Return True
    End Function
    'GESTIONE VARIABILI E

    Public Overridable Function ReadVarE(ByVal szVar As stVAR, Optional ByVal nProcess As Integer = 1) As Double

        Dim nBufRead(0) As Double
        Dim nMaxNumVarToRead As Integer = 1
        Dim a As Short
        If Debug = False Then

            nBufRead(0) = 0
            ' Same read as ReadDoubleVar but with area code 46. The failure text is shared with
            ' ReadDoubleVar, so ErrMsg alone does not say which method failed.
            a = Server.ReadVarDouble_C(SessionOpened, 46, nProcess, szVar.nAddress, nMaxNumVarToRead, nBufRead, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on reading double variable" & vbCrLf & what_happened()
                Return ERRORVALUE
            Else
                Return nBufRead(0)
            End If
        Else
            Return 1
        End If

    End Function
    Public Overridable Function WriteVarE(ByVal szVar As stVAR, ByVal nValue As Double, Optional ByVal nProcess As Integer = 1) As Boolean

        Dim nBufWrite(0) As Double
        Dim nMaxNumVarToWrite As Integer = 1
        Dim a As Short

        nBufWrite(0) = nValue
        If Debug = False Then
            ' Writes the area-46 slot that ReadVarE reads; its failure text matches
            ' WriteDoubleVar's.
            a = Server.WriteVarDouble_C(SessionOpened, 46, nProcess, szVar.nAddress, nMaxNumVarToWrite, nBufWrite, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on writing double variable" & vbCrLf & what_happened()
                Return False
            End If
        Else
        End If

        Return True

    End Function

    'GESTIONE VARIABILI L

    Public Overridable Function ReadVarL(ByVal szVar As stVAR, Optional ByVal nProcess As Integer = 1) As Double

        ' A USER_TABLE record carries four doubles, user1 to user4, and each L address selects one
        ' of them in one record.
        Dim user_table_data As CndexLinkDotNet.Cndex.USER_TABLE
        Dim num_record As Short
        Dim num_campo As Short
        Dim double_value As Double

        If Debug = False Then

            'L Address \ 4 + 1 = tabella
            num_record = szVar.nAddress \ 4 + 1


            'L Address % 4 + 1 = num_campo
            num_campo = (szVar.nAddress Mod 4) + 1

            ' Example: nAddress 9 gives record 9 \ 4 + 1 = 3 and field 9 Mod 4 + 1 = 2, so the
            ' value comes from user2 of record 3; addresses 0 to 3 share record 1. Failure returns
            ' -99999.99 rather than ERRORVALUE.
            If Server.GetUserTabRecord_C(SessionOpened, num_record, user_table_data, ErrClass, ErrNum) = False Then
                ErrMsg = "Error on reading L variable" & vbCrLf & what_happened()
                Return -99999.99
            End If

            ' A negative address yields a field of 0 or less, for example -1 gives field 0. No
            ' Case matches that, so double_value stays 0.
            Select Case num_campo
                Case 1
                    double_value = user_table_data.user1
                Case 2
                    double_value = user_table_data.user2
                Case 3
                    double_value = user_table_data.user3
                Case 4
                    double_value = user_table_data.user4
            End Select

            Return double_value

        Else
            ' Debug returns 0, where the other variable reads return 1.
            Return 0
        End If

    End Function
    Public Overridable Function WriteVarL(ByVal szVar As stVAR, ByVal nValue As Double, Optional ByVal nProcess As Integer = 1) As Boolean

        ' Read-modify-write: the whole record is fetched, one of its four fields is replaced, and
        ' the record is written back, so the other three fields keep the values read here.
        Dim user_table_data As New CndexLinkDotNet.Cndex.USER_TABLE
        Dim num_record As Short
        Dim num_campo As Short


        If Debug = False Then

            'L Address \ 4 + 1 = tabella
            num_record = szVar.nAddress \ 4 + 1

            'L Address % 4 + 1 = num_campo
            num_campo = (szVar.nAddress Mod 4) + 1

            ' If the read fails, the method returns before any write call.
            If Server.GetUserTabRecord_C(SessionOpened, num_record, user_table_data, ErrClass, ErrNum) = False Then
                ErrMsg = "Error on read L variable" + vbCrLf + what_happened()
                Return False
            End If

            ' Example: nAddress 6 gives record 2 and field 3, so user3 of record 2 takes nValue.
            Select Case num_campo
                Case 1
                    user_table_data.user1 = nValue
                Case 2
                    user_table_data.user2 = nValue
                Case 3
                    user_table_data.user3 = nValue
                Case 4
                    user_table_data.user4 = nValue
            End Select

            ' A write that fails after a successful read still returns False, with its own
            ' message.
            If Server.SetUserTabRecord_C(SessionOpened, num_record, user_table_data, ErrClass, ErrNum) = False Then
                ErrMsg = "Error on writing L variable" + vbCrLf + what_happened()
                Return False
            End If

        Else

        End If

        Return True


    End Function

    'GESTIONE VARIABILI SC
    Public Overridable Function ReadSCVar(ByVal nIndex As Integer, ByVal nNumChar As Integer, Optional ByVal nProcess As Integer = 1) As String

        Dim nBufRead As String = ""
        Dim a As Short

        If Debug = False Then
            ' Area code 50; nIndex selects the variable and nNumChar the character count passed to
            ' the server.
            a = Server.ReadVarText_C(SessionOpened, 50, nProcess, nIndex, nNumChar, nBufRead, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on reading SC variable" + vbCrLf + what_happened()
                ' An empty string marks failure, the same result an empty text would give.
                Return ""
            Else
                Return nBufRead
            End If
        Else
            ' Debug returns a fixed marker text instead of an empty string.
            Return "SC VAR - DEBUG"
        End If

    End Function
    Public Overridable Function WriteSCVar(ByVal nIndex As Integer, ByVal nNumChar As Integer, _
                                                     ByVal szText As String, Optional ByVal nProcess As Integer = 1) As Boolean
        Dim a As Short

        If Debug = False Then
            ' szText and nNumChar go to the server together; this method does not compare the text
            ' length with nNumChar.
            a = Server.WriteVarText_C(SessionOpened, 50, nProcess, nIndex, nNumChar, szText, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on writing SC variable" + vbCrLf + what_happened()
                Return False
            End If
        Else

        End If

        Return True

    End Function
    Public Overridable Function ReadVarMW(ByVal szVar As stVAR, Optional ByVal nProcess As Integer = 1) As UShort

        Dim nBufRead(0) As Short
        Dim nMaxNumVarToRead As Short = 1
        Dim a As Short
        If Debug = False Then

            nBufRead(0) = 0
            ' The area argument here is No_callname_err, value 20, where the other word reads pass
            ' 21.
            a = Server.ReadVarWord_C(SessionOpened, No_callname_err, nProcess, szVar.nAddress, nMaxNumVarToRead, nBufRead, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on reading MW variable" + vbCrLf + what_happened()
                ' UShort cannot hold ERRORVALUE, so failure returns 9999, which a stored word of
                ' 9999 would also give.
                Return 9999
            Else
                ' &HFFFF is the Integer 65535, so the Short widens with its sign and the mask
                ' keeps the low 16 bits: -1 becomes 65535 and CUShort accepts it.
                Return CUShort(nBufRead(0) And &HFFFF)
            End If
        Else
            Return 1
        End If

    End Function
    Public Overridable Function ReadMultipleVarMW(ByVal nAddress As Integer, ByRef nValues() As Short, ByVal nNumVarToRead As Short, _
                                                 Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short
        If Debug = False Then

            ' The caller sizes nValues for nNumVarToRead words read from nAddress onward; an empty
            ' array throws here before any server call.
            nValues(0) = 0
            a = Server.ReadVarWord_C(SessionOpened, No_callname_err, nProcess, nAddress, nNumVarToRead, nValues, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on reading multiple MW variable" + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If

        Else
            ' Debug returns True and leaves nValues as the caller passed it.
            Return True
        End If

    End Function
#End Region
    Public Overridable Function ReadWarning(ByRef szText As String) As Boolean

        Dim a As Short

        If Debug = False Then
            ' szText is handed to the server call, and the caller reads it after a True result.
            a = Server.ReadWarningMsg_C(SessionOpened, szText, ErrClass, ErrNum)
            If a = False Then
                ErrMsg = "Error on reading Warning Messages" + vbCrLf + what_happened()
                Return False

            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function
    Public Overridable Function GetActiveProgram(ByVal nProcess As Integer) As String

        ' nFunc is fixed at 1, and only szPartPrg is returned to the caller.
        Dim nFunc As Short = 1
        Dim szPartPrg As String = ""
        Dim szPath As String = ""
        Dim a As Short

        If Debug = False Then
            a = Server.GetActivePartProgram_C(SessionOpened, nProcess, nFunc, szPartPrg, szPath, ErrClass, ErrNum)
            If a = 0 Then
                Me.ErrMsg = "Error on GetActivePartProgram_C" + vbCrLf + what_happened()
                ' Failure returns the text "Error" and Debug returns "OK", so callers can tell
                ' these apart from program names only by those strings.
                Return "Error"
            Else
                szPartPrg = Replace(szPartPrg, vbNullChar, "")  'OSAI RETURN VALUE WITH A NULL CHARACTER
                Return szPartPrg
            End If
        Else
            Return "OK"
        End If

    End Function
    Public Overridable Function IsResetStatus(Optional ByVal nProcess As Integer = 1) As Boolean

        Dim nInfoData As CndexLinkDotNet.Cndex.GETINFO1DATA
        Dim a As Short
        ' Called even in Debug mode. A mode_select of 0 counts as reset, and any other mode, such
        ' as AUTO with 2, gives False. A failed call also gives False without writing ErrMsg.
        a = Server.GetNcInfo1_C(SessionOpened, nProcess, nInfoData, ErrClass, ErrNum)

        If a > 0 Then
            If nInfoData.mode_select = 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
    Public Overridable Function NcInfo1(ByRef ncInfo As CndexLinkDotNet.Cndex.GETINFO1DATA, Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short
        If Debug = False Then
            ' ncInfo is passed through to the server; in Debug mode it is returned as the caller
            ' passed it.
            a = Server.GetNcInfo1_C(SessionOpened, nProcess, ncInfo, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = "Error on reading NcInfo1" + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function
    Public Overridable Function NcInfo2(ByRef ncInfo As CndexLinkDotNet.Cndex.GETINFO2DATA, Optional ByVal nProcess As Integer = 1) As Boolean
        Dim a As Short

        If Debug = False Then
            ' Same pattern as NcInfo1, but for the second info block.
            a = Server.GetNcInfo2_C(SessionOpened, nProcess, ncInfo, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = "Error on reading NcInfo2" + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function
    Public Overridable Function NcProcessStatus(ByRef ncInfo As CndexLinkDotNet.Cndex.PROCDATA, Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short

        If Debug = False Then
            ' Passes the caller's PROCDATA to the server for process nProcess; zero from the
            ' server means failure.
            a = Server.GetProcessStatus_C(SessionOpened, nProcess, ncInfo, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = "Error on GetProcessStatus_C" + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function
    Public Overridable Function GetAxesValue(ByRef AxesData() As CndexLinkDotNet.Cndex.GETINTDATA, _
                                ByVal AsciiNameAxe As Byte, _
                                ByVal nTypeCoord As Integer, _
                                Optional ByVal nProcess As Integer = 1) As Boolean

        ' nNumAxes is 1, so a single axis is requested for AsciiNameAxe and the coordinate type
        ' nTypeCoord.
        Dim nNumAxes As Short = 1
        Dim a As Short

        If Debug = False Then

            a = Server.GetAxesPosition_C(SessionOpened, nProcess, AsciiNameAxe, nTypeCoord, nNumAxes, AxesData, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = "Error on reading Axes Data" + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If

        Else

        End If

        ' Debug reaches here and reports True with AxesData unchanged.
        Return True

    End Function
    Public Overridable Function GetMachineStatus(Optional ByVal nProcess As Integer = 1) As Byte

        Dim nInfoData As CndexLinkDotNet.Cndex.GETINFO1DATA
        Dim a As Short
        If Debug = False Then
            a = Server.GetNcInfo1_C(SessionOpened, nProcess, nInfoData, ErrClass, ErrNum)
            If a > 0 Then
                Return nInfoData.status
            Else
                ErrMsg = "Error on reading Machine Status" + vbCrLf + what_happened()
                ' Returns 0 on failure and 255 in Debug, both outside the status constants 1 to
                ' 10.
                Return 0
            End If
        Else
            Return 255
        End If

    End Function
    Public Overridable Function GetModeSelected(Optional ByVal nProcess As Integer = 1) As Byte

        Dim nInfoData As CndexLinkDotNet.Cndex.GETINFO1DATA
        Dim a As Short
        If Debug = False Then
            a = Server.GetNcInfo1_C(SessionOpened, nProcess, nInfoData, ErrClass, ErrNum)
            If a > 0 Then
                ' mode_select is returned as is. IsResetStatus treats 0 as reset, and 0 is also
                ' this method's failure value.
                Return nInfoData.mode_select
            Else
                ErrMsg = "Error on reading Machine Mode" + vbCrLf + what_happened()
                Return 0
            End If
        Else
            Return 255
        End If
    End Function
    Public Overridable Function SetAutoMode(Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short

        If Debug = False Then
            ' Same server call as SetMode with AUTO (2) fixed, but with a what_happened message.
            a = Server.SetProcessMode_C(SessionOpened, nProcess, AUTO, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = "Error on SetAutoMode" + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function
    Public Overridable Function ActivateProgramOnNC(ByRef szNamePrg As String, Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short

        If Debug = False Then
            a = Server.SelectPartProgram_C(SessionOpened, nProcess, szNamePrg, ErrClass, ErrNum)
            If a = 0 Then
                ' The message starts with text from Message.msg(112), followed by the program
                ' name.
                ErrMsg = Message.msg(112) + szNamePrg + vbCrLf + what_happened()
                Return False
            Else
                Return True
            End If
        Else

        End If

        Return True

    End Function
    Public Overridable Function ActivatePP(ByVal szPartPrg As String, _
                                       Optional ByVal nProcess As UShort = 1) As Short


        ' The Boolean result becomes a Short, so success returns -1 and failure 0. szPartPrg is
        ' ByVal here, so nothing ActivateProgramOnNC does to its ByRef argument reaches this
        ' caller.
        Return Me.ActivateProgramOnNC(szPartPrg, nProcess)

    End Function
    Public Overridable Function SetMode(ByVal nMode As Short, Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short

        If Debug = False Then
            ' nMode goes to the server unchecked.
            a = Server.SetProcessMode_C(SessionOpened, nProcess, nMode, ErrClass, ErrNum)
            If a = 0 Then
                ' Uses Message.msg(119) and the raw class and number instead of what_happened, so
                ' known codes stay untranslated.
                ErrMsg = Message.msg(119) + vbCrLf + _
                         "Class: " + Str(ErrClass) + "  Number: 0x" & Hex(ErrNum)
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function
    Public Overridable Function SetMdiString(ByRef szString As String, Optional ByVal nProcess As Integer = 1) As Boolean

        Dim a As Short

        If Debug = False Then
            ' szString is handed to the server for process nProcess; failure text comes from
            ' Message.msg(120) with the raw codes.
            a = Server.SetMdiString_C(SessionOpened, nProcess, szString, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = Message.msg(120) + vbCrLf + _
                         "Class: " + Str(ErrClass) + "  Number: 0x" & Hex(ErrNum)
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If


    End Function
    '****************************************************************************
    '--------------------- Funzioni per gestire variabili vere della CN --------
    '****************************************************************************

    Public Overridable Function GetActualTool(Optional ByVal nProcess As Integer = 1) As Double
        ' This base version returns 0 without contacting the CN, as do the other Get functions
        ' down to GetActualSpeed. Because they are Overridable, a derived class can return its own
        ' values.
        Return 0
    End Function
    Public Overridable Function GetActualCorr(Optional ByVal nProcess As Integer = 1) As UShort
        Return 0
    End Function
    Public Overridable Function GetFeedOverride(Optional ByVal nProcess As Integer = 1) As UShort
        Return 0
    End Function
    Public Overridable Function GetRapidOverride(Optional ByVal nProcess As Integer = 1) As UShort
        Return 0
    End Function
    Public Overridable Function GetSpeedOverride(Optional ByVal nProcess As Integer = 1) As UShort
        Return 0
    End Function
    Public Overridable Function GetProgrammedRapid(Optional ByVal nProcess As Integer = 1) As Double
        Return 0
    End Function
    Public Overridable Function GetProgrammedFeed(Optional ByVal nProcess As Integer = 1) As Double
        Return 0
    End Function
    Public Overridable Function GetProgrammedSpeed(Optional ByVal nProcess As Integer = 1) As Double
        Return 0
    End Function
    Public Overridable Function GetActualFeed(Optional ByVal nProcess As Integer = 1) As Double
        Return 0
    End Function
    Public Overridable Function GetActualSpeed(Optional ByVal nProcess As Integer = 1) As Double
        Return 0
    End Function
    Public Overridable Function GetActualToolLen(ByVal nRecord As UInteger) As Double

        Dim a As Short
        Dim nOffsetRecord As CndexLinkDotNet.Cndex.OFFSET_TABLE

        If Debug = False Then
            ' nRecord selects the offset-table record and tactl1 is returned. Failure gives
            ' -999998.999 and Debug gives 10.
            a = Server.GetOffsetTabRecord_C(SessionOpened, nRecord, nOffsetRecord, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = Message.msg(120) + vbCrLf + _
                         "Class: " + Str(ErrClass) + "  Number: 0x" & Hex(ErrNum)
                Return -999998.999
            Else
                Return nOffsetRecord.tactl1
            End If
        Else
            Return 10
        End If


    End Function
    Public Overridable Function GetActualToolDiam(ByVal nRecord As UInteger) As Double

        Dim a As Short
        Dim nOffsetRecord As CndexLinkDotNet.Cndex.OFFSET_TABLE

        If Debug = False Then
            ' Same record read as GetActualToolLen, returning tdiameter; failure gives -999997.999
            ' and Debug gives 20.
            a = Server.GetOffsetTabRecord_C(SessionOpened, nRecord, nOffsetRecord, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = Message.msg(120) + vbCrLf + _
                         "Class: " + Str(ErrClass) + "  Number: 0x" & Hex(ErrNum)
                Return -999997.999
            Else
                Return nOffsetRecord.tdiameter
            End If
        Else
            Return 20
        End If


    End Function
    Public Overridable Function GetActualToolDiam2(ByVal nRecord As UInteger) As Double
        Dim a As Short
        Dim nOffsetRecord As CndexLinkDotNet.Cndex.OFFSET_TABLE

        If Debug = False Then
            ' Same record read again, returning tcacdiam with the same failure and Debug values as
            ' GetActualToolDiam.
            a = Server.GetOffsetTabRecord_C(SessionOpened, nRecord, nOffsetRecord, ErrClass, ErrNum)
            If a = 0 Then
                ErrMsg = Message.msg(120) + vbCrLf + _
                         "Class: " + Str(ErrClass) + "  Number: 0x" & Hex(ErrNum)
                Return -999997.999
            Else
                Return nOffsetRecord.tcacdiam
            End If
        Else
            Return 20
        End If
    End Function
    Public Overridable Function PutFile(ByRef szPathFile As String, ByVal szTargetPath As String, ByRef nErrClass As UInteger, ByRef nErrNum As UInteger, ByRef FileSize As Integer) As Integer
        ' Returns 0 and leaves every ByRef argument unchanged.
        Return 0
    End Function

    'Funzioni che si interfacciano al COMMS di Servizio
    Public Overridable Function ReadPPLines(ByVal nProcess As Integer, _
                                             ByRef EightLines() As String, _
                                             ByRef nErrClass As UInteger, _
                                             ByRef nErrNum As UInteger) As Boolean
        ' Returns True and leaves EightLines and the error arguments unchanged.
        Return True
    End Function

    Public Shared Function GetWinnbi(Optional ByRef DotNet As Boolean = False) As Boolean
        ' Threshold version: any WinNBI subkey at 3.1.1 or above sets DotNet.
        Dim ver As System.Version = New System.Version("3.1.1")

        Dim vers() As String
        Dim found_version As Boolean = False

        Try

            ' OpenSubKey returns Nothing when the key is missing, so GetSubKeyNames then throws
            ' and the Catch returns False.
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\OSAI\WinNBI")
                vers = key.GetSubKeyNames()
            End Using
            'we asume that the first key is the last version
            'should restrict only to last if more than one version

            If vers.Count > 1 Then
                ' Several subkeys only produce a warning; the loop below still checks every one.
                MessageBox.Show("more versions of WinNBI found." + vbCrLf + "Please ckeck keys in HKEY_LOCAL_MACHINE\SOFTWARE\OSAI\WinNBI", "Error on GetWinnbi", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If


            ' Pads a three-character first name so the Substring(3, 1) test below has a fourth
            ' character: "3.0" becomes "3.00", which the rewrite turns into "3.0.0". An empty
            ' subkey list throws on vers(0) and ends in the Catch.
            If vers(0).Length < 4 Then
                vers(0) = vers(0) + "0"
            End If

            ' Turns a two-digit minor such as "3.05" into "3.0.5", because System.Version would
            ' read "3.05" as major 3, minor 5, which compares above 3.1.1. The loop applies the
            ' same rewrite to the other names.
            If (vers(0).Substring(0, 3) = "3.0") And (vers(0).Substring(3, 1) <> ".") Then
                vers(0) = Replace(vers(0), "3.0", "3.0.")

            End If

            ' Example: "3.05" becomes 3.0.5, which is below 3.1.1, so DotNet is unchanged. A first
            ' name "3.1", padded to "3.10", parses as 3.10 and sets DotNet.
            For Each current As String In vers
                Dim cur As String = current
                If (cur.Length >= 4) AndAlso (cur.Substring(0, 3) = "3.0") AndAlso (cur.Substring(3, 1) <> ".") Then
                    cur = Replace(cur, "3.0", "3.0.")
                End If
                ' A name System.Version cannot parse throws and ends in the Catch with False, even
                ' if an earlier name already set DotNet.
                If New System.Version(cur) >= ver Then
                    ' DotNet is only ever set to True here, so a caller variable that is already
                    ' True comes back True whatever the registry holds.
                    DotNet = True
                End If
                ' Set for each name that parses, so a single parseable subkey is enough for a True
                ' result.
                found_version = True
            Next
        Catch ex As Exception
            ' The message box is skipped when IniRead.b_force_S10WLK32 is set, but the result is
            ' still False.
            If Not IniRead.b_force_S10WLK32 Then
                MsgBox("Unable to get WinNbi version... " & ex.ToString, MsgBoxStyle.Critical, "error in GetWinnbi")
            End If
            found_version = False
        End Try
        Return found_version
    End Function
    Public Shared Function GetWinnbi_version() As String
        Try
            Dim versions() As String
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\OSAI\WinNBI")
                versions = key.GetSubKeyNames()
            End Using

            ' Only the exact names "3.05" and "3.03" are rewritten; other names are returned as
            ' stored, and only the first subkey is considered.
            If versions(0) = "3.05" Then
                versions(0) = "3.0.5"
            End If

            If versions(0) = "3.03" Then
                versions(0) = "3.0.3"
            End If

            Return versions(0)
        Catch ex As Exception
            MsgBox("Unable to get WinNbi version... " & ex.ToString, MsgBoxStyle.Critical, "error in GetWinnbi_version")
            ' Any failure, including a missing key, shows a message and returns "0.9.99".
            Return "0.9.99"
        End Try
    End Function

    Public Function what_happened() As String
        Dim str_return As String
        ' Default text for any pair not listed below. Str puts a space before non-negative
        ' numbers, so class 4 number 2 gives "Class:  4  Number: 0x2".
        str_return = "Class: " + Str(ErrClass) + "  Number: 0x" & Hex(ErrNum)


        ' Example: class 4 number 9 becomes "Undefined symbol", and class 3 number 20 (hex 14)
        ' becomes the connection hint. A listed class with an unlisted number keeps the default
        ' text.
        Select Case ErrClass
            Case NETBIOS_class
                Select Case ErrNum

                    Case No_callname_err
                        str_return = "Please verify connection ( cable etc. )" & vbCrLf & vbCrLf & _
                                     "( No call name - Class 3 err 0x14 )"
                End Select

            Case CNC_Error_class
                Select Case ErrNum
                    Case CL4_Syntax_error
                        str_return = "Syntax error" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 1 )"
                    Case CL4_Format_error
                        str_return = "Format error" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 8 )"
                    Case CL4_Undefined_symbol
                        str_return = "Undefined symbol" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 9 )"
                    Case CL4_Duplicated_label
                        str_return = "Duplicated label" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 53 )"
                    Case CL4_Label_too_long
                        str_return = "Label too long" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 55 )"
                    Case CL4_Sub_Table_overflow
                        str_return = "Subroutine Table overflow" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 56 )"
                    Case CL4_Label_Table_overflow
                        str_return = "Label Table overflow" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 57 )"
                    Case CL4_Part_program_handling_error
                        str_return = "Part_program_handling_error" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 65 )"
                    Case CL4_Part_program_not_found
                        str_return = "Part_program_not_found" & vbCrLf & vbCrLf & _
                                     "( Class 4 err 66 )"
                End Select

            Case CNDEX_INTERFACE_class
                Select Case ErrNum
                    Case ERR_SERVER_ALREADY_CREATED
                        str_return = "CNDEX server already created ( Class 10 err 1 )"
                    Case ERR_CREATING_SERVER_OBJECT
                        str_return = "Error creating CNDEX server ( Class 10 err 2 )"
                    Case ERR_SERVER_NOT_CREATED
                        str_return = "CNDEX server never created or already released ( Class 10 err 3 )"
                    Case ERR_INVALID_PARAMETER
                        str_return = "Invalid value for one or more parameters ( Class 10 err 4 )"
                    Case ERR_OPTION_NOT_ENABLED
                        ' This text starts with a line break, unlike the other class 10 texts.
                        str_return = vbCrLf & "The 'A06 CndexLink communication' option is not enabled on connected CNC ( Class 10 err 5 )"
                End Select
        End Select
        Return str_return
    End Function
End Class
