Imports System.Text

''' <summary>
''' Concrete control driver: the inherited fields (Connected, Debug, NomeCn, ErrClass, ErrNum,
''' ErrMsg and the m-prefixed error fields) carry connection state and the last error between calls.
''' </summary>
Public Class Open_Series
    Inherits ComCNOsai


    ''' <summary>
    ''' Proxy to the control's web service, assigned only in OpenSession; until OpenSession has run
    ''' it is Nothing, so any method that dereferences it throws NullReferenceException.
    ''' </summary>
    Private OsaiServer As OpenControl.OPENcontrolPortTypeClient

    'Opened
    Public Const L_CODE As Integer = 145


    'Costante locale
    Const NO_ERROR As UShort = 1
    ''' <summary>
    ''' Boot phase last reported by O_BootPhaseEnquiry; OpenSession forces it to 0 when the enquiry
    ''' throws, so a failed call can never leave an earlier 4 in place.
    ''' </summary>
    Private PhaseCN As Integer
    Private ProcessCN As Integer

    ''' <summary>
    ''' Only forwards address, debug flag and version to the base class; the proxy is not built
    ''' here, so construction alone never touches the network.
    ''' </summary>
    Public Sub New(ByVal szAddress As String, ByVal bIsDebug As Boolean, Optional sVersion As Short = 2)
        MyBase.New(szAddress, bIsDebug, sVersion)
    End Sub

    ''' <summary>
    ''' Connected is cleared before the attempt so a second call that fails does not leave an
    ''' earlier True standing; the function returns whatever Connected ends up as.
    ''' </summary>
    Public Overrides Function OpenSession() As Boolean
        'Interrogazione fase in cui si trova la parte operativa CN 
        Connected = False

        'creation of proxy client
        OsaiServer = New OpenControl.OPENcontrolPortTypeClient("OPENcontrol", "http://" + NomeCn + ":8080")

        ' A freshly constructed WCF client is in the Created state, so this guard holds on the
        ' normal path; the enquiry below is the first real network call and is where an
        ' unreachable control surfaces as an exception.
        If OsaiServer.State = System.ServiceModel.CommunicationState.Created Then
            Try
                ' Only the phase out-parameter decides the connection; the retval this function
                ' returns is discarded here.
                O_BootPhaseEnquiry(PhaseCN, ErrClass, ErrNum)
            Catch Ecc As Exception
                MsgBox("Controllo non connesso !!!" & vbCrLf & Ecc.Message)
                ' Setting the phase to 0 makes the test below fail, so after an exception the user
                ' sees two message boxes: the exception text and then the boot-phase box.
                PhaseCN = 0
            End Try

            ' Phase 4 is the only value accepted; any other phase, including 0 from the catch
            ' above, leaves Connected False and reports ErrNum from the enquiry.
            If PhaseCN = 4 Then Connected = True Else MsgBox("Boot phase " & ErrNum)
        End If

        OpenSession = Connected
    End Function

    ''' <summary>
    ''' Sends an empty BootPhaseEnquiry request and hands back the reply through ByRef arguments:
    ''' the phase and the error class and number, with the server's retval as the function result.
    ''' </summary>
    Private Function O_BootPhaseEnquiry(ByRef Phase As Integer, ByRef nErrClass As UShort, ByRef nErrNum As UShort) As Integer
        Dim oBootPhase As New OpenControl.BootPhaseEnquiry
        Dim osaiBootPhase As OpenControl.BootPhaseEnquiryR

        osaiBootPhase = OsaiServer.BootPhaseEnquiry(oBootPhase)
        nErrClass = osaiBootPhase.ErrClass
        nErrNum = osaiBootPhase.ErrNum
        Phase = osaiBootPhase.Phase
        Return osaiBootPhase.retval
    End Function



    ''' <summary>
    ''' Returns Nothing, which for a Boolean result is False; the proxy is left as it is.
    ''' </summary>
    Public Overrides Function CloseSession() As Boolean
        Return Nothing
    End Function

    'Legge la variabile stringa definita in macchina come $SC1 - $SC2 ecc...

    Public Overrides Function ReadSCVar(ByVal nIndex As Integer, ByVal nNumChar As Integer, Optional ByVal nProcess As Integer = 1) As String
        ' The request carries code 50 plus the index; for example nIndex 2 with nNumChar 20 asks
        ' the server for up to 20 characters of that string variable in process nProcess.
        Dim OsaiRVT As New OpenControl.ReadVarText
        Dim osaiRVTR As OpenControl.ReadVarTextR

        ' In debug mode the control is never contacted and the fixed text "OK" is returned, so
        ' callers run without hardware.
        If ((Debug = False)) Then
            OsaiRVT.Code = 50
            OsaiRVT.Index = nIndex
            OsaiRVT.Size = nNumChar
            OsaiRVT.Process = nProcess
            osaiRVTR = OsaiServer.ReadVarText(OsaiRVT)

            ' On failure the string of question marks is returned instead of the text, and ErrMsg
            ' combines a fixed line with the inherited what_happened() text built after ErrClass
            ' and ErrNum are set; callers must compare against that marker or check ErrNum to
            ' detect an error.
            If ((osaiRVTR.retval > 0)) Then
                ReadSCVar = osaiRVTR.Text
            Else
                ErrClass = osaiRVTR.ErrClass
                ErrNum = osaiRVTR.ErrNum
                ErrMsg = "Error on reading string variable" & vbCrLf & what_happened()
                Return "?????????????????????"
            End If
        Else
            ReadSCVar = "OK"
        End If
        Return ReadSCVar
    End Function

    Public Overrides Function WriteSCVar(ByVal nIndex As Integer, ByVal nNumChar As Integer, ByVal szText As String, Optional ByVal nProcess As Integer = 1) As Boolean
        ' Mirror of ReadSCVar: same code 50, with nNumChar sent as Len alongside the text itself;
        ' True on success or in debug mode, False with ErrClass, ErrNum and ErrMsg filled on a
        ' server error.
        Dim OsaiWVT As New OpenControl.WriteVarText
        Dim osaiWVTR As OpenControl.WriteVarTextR

        If ((Debug = False)) Then
            OsaiWVT.Code = 50
            OsaiWVT.Index = nIndex
            OsaiWVT.Len = nNumChar
            OsaiWVT.Process = nProcess
            OsaiWVT.Text = szText
            osaiWVTR = OsaiServer.WriteVarText(OsaiWVT)

            If ((osaiWVTR.retval > 0)) Then
                WriteSCVar = True
            Else
                ErrClass = osaiWVTR.ErrClass
                ErrNum = osaiWVTR.ErrNum
                ErrMsg = "Error on writing string variable" & vbCrLf & what_happened()
                Return False
            End If
        Else
            WriteSCVar = True
        End If
        Return WriteSCVar
    End Function

    '/* Metodi per lettura */
    Public Overrides Function ReadBoolVar(ByVal szVar As ComCNOsai.stVAR, Optional ByVal nProcess As Integer = 1) As Short
        ' Reads the whole 16-bit word at nAddress with code 21 and extracts a single bit from it
        ' client-side; unlike the writes, this read has no Debug short-circuit and always calls
        ' the server.
        Dim Osaireads As New OpenControl.ReadVarWord
        Dim osaiReadsr As OpenControl.ReadVarWordR

        Dim nValues(0) As Short

        Osaireads.NumVar = 1
        Osaireads.Process = nProcess
        Osaireads.Code = 21 '* B 29; 'lavoro con variabili booleane
        Osaireads.Index = szVar.nAddress
        osaiReadsr = OsaiServer.ReadVarWord(Osaireads)
        If ((osaiReadsr.retval > 0)) Then
            ' The unsigned word is made signed first, so a raw value of 65535 becomes -1 before
            ' the bit test.
            nValues(0) = UShortToShort(osaiReadsr.Value(0))

            ' 2 ^ nBit builds the mask. For example, word 5 with nBit 2 gives mask 4, and 5 And 4
            ' = 4, which is nonzero, so the result is 1; the same word with nBit 1 gives 5 And 2 =
            ' 0, so the result is 0.
            If (nValues(0) And (2 ^ szVar.nBit)) Then
                nValues(0) = 1
            Else
                nValues(0) = 0
            End If
            ReadBoolVar = nValues(0)
        Else
            ' ERRORVALUE comes from the base class and is returned in place of 0 or 1, so callers
            ' must test for it before using the result as a flag.
            Return ERRORVALUE
        End If
        Return ReadBoolVar
    End Function

    ''' <summary>
    ''' Uses the same code 21 word area as ReadBoolVar and WriteShortVar, reading one word and
    ''' returning it as a signed Short; no Debug check, so the server is always contacted.
    ''' </summary>
    Public Overrides Function ReadShortVar(ByVal szVar As ComCNOsai.stVAR, Optional ByVal nProcess As Integer = 1) As Short 'lettura di una variabile intera.
        Dim nValues(0) As Short
        Dim nVal1(-1) As UShort
        Dim Osaireads As New OpenControl.ReadVarWord
        Dim osaiReadsr As OpenControl.ReadVarWordR

        Osaireads.Code = 21 '* I 14
        Osaireads.Index = szVar.nAddress
        Osaireads.NumVar = 1
        Osaireads.Process = nProcess
        osaiReadsr = OsaiServer.ReadVarWord(Osaireads)

        '* Tutto ok lettura valori  

        If ((osaiReadsr.retval > 0)) Then
            ' For example, a raw word of 65534 is returned as -2; values up to 32767 pass through
            ' unchanged.
            ReadShortVar = UShortToShort(osaiReadsr.Value(0))
        Else
            ' On failure only the sentinel is returned; ErrClass and ErrNum are not updated by
            ' this method.
            Return ERRORVALUE
        End If
    End Function

    ''' <summary>
    ''' Reads one double with code 41, the same code WriteDoubleVar uses, so a value written there
    ''' reads back here at the same index.
    ''' </summary>
    Public Overrides Function ReadDoubleVar(ByVal szVar As ComCNOsai.stVAR, Optional ByVal nProcess As Integer = 1) As Double 'lettura di una variabile DOPPIA
        Dim OsaiDR As New OpenControl.ReadVarDouble
        Dim osaiDRr As OpenControl.ReadVarDoubleR

        OsaiDR.Code = 41 ' * G 1
        OsaiDR.Index = szVar.nAddress
        OsaiDR.NumVar = 1
        OsaiDR.Process = nProcess

        osaiDRr = OsaiServer.ReadVarDouble(OsaiDR)

        If ((osaiDRr.retval > 0)) Then
            ReadDoubleVar = osaiDRr.Value(0)
        Else
            ' -9999 marks failure; it is also a valid double, so callers cannot tell it from a
            ' real reading of that value.
            Return -9999
        End If
    End Function

    ''' <summary>
    ''' Same shape as ReadDoubleVar but with code 46, paired with WriteVarE; it returns -9999 on
    ''' failure.
    ''' </summary>
    Public Overrides Function ReadVarE(ByVal szVar As ComCNOsai.stVAR, Optional ByVal nProcess As Integer = 1) As Double
        Dim nValues(0) As Short
        Dim OsaiDR As New OpenControl.ReadVarDouble
        Dim osaiDRr As OpenControl.ReadVarDoubleR

        OsaiDR.Code = 46 ' * E
        OsaiDR.Index = szVar.nAddress
        OsaiDR.NumVar = 1
        OsaiDR.Process = nProcess


        osaiDRr = OsaiServer.ReadVarDouble(OsaiDR)
        If ((osaiDRr.retval > 0)) Then

            ReadVarE = osaiDRr.Value(0)

        Else
            Return -9999
        End If
    End Function

    ''' <summary>
    ''' Same double read using the shared L_CODE constant, so it stays aligned with WriteVarL; -9999
    ''' on failure.
    ''' </summary>
    Public Overrides Function ReadVarL(ByVal szVar As ComCNOsai.stVAR, Optional ByVal nProcess As Integer = 1) As Double
        Dim nValues(0) As Short
        Dim OsaiDR As New OpenControl.ReadVarDouble
        Dim osaiDRr As OpenControl.ReadVarDoubleR


        OsaiDR.Code = L_CODE ' * L 
        OsaiDR.Index = szVar.nAddress
        OsaiDR.NumVar = 1
        OsaiDR.Process = nProcess

        osaiDRr = OsaiServer.ReadVarDouble(OsaiDR)

        If ((osaiDRr.retval > 0)) Then
            ReadVarL = osaiDRr.Value(0)
        Else
            Return -9999
        End If
    End Function

    ''' <summary>
    ''' Reads one raw word with code 20 and returns it unsigned without sign conversion, so values
    ''' range from 0 to 65535.
    ''' </summary>
    Public Overrides Function ReadVarMW(ByVal szVar As ComCNOsai.stVAR, Optional ByVal nProcess As Integer = 1) As UShort
        Dim OsaiWR As New OpenControl.ReadVarWord
        Dim osaiWRr As OpenControl.ReadVarWordR

        OsaiWR.Code = 20 '* M24
        OsaiWR.Index = szVar.nAddress
        OsaiWR.NumVar = 1
        OsaiWR.Process = nProcess

        osaiWRr = OsaiServer.ReadVarWord(OsaiWR)
        If ((osaiWRr.retval > 0)) Then
            ReadVarMW = osaiWRr.Value(0)
        Else
            ' 9999 signals failure; since the range is 0 to 65535, a real word of 9999 looks the
            ' same to the caller.
            Return 9999
        End If
    End Function

    '/* Metodi per scrittura */
    Public Overrides Function WriteBoolVar(ByVal szVar As ComCNOsai.stVAR, ByVal nValue As Short, Optional ByVal nProcess As Integer = 1) As Boolean
        ' Uses the server's bit-write operation, so only bit nBit of the word at nAddress is
        ' changed; the other 15 bits are not read or rewritten by this client.
        Dim OsaiWBit As New OpenControl.WriteVarWordBit
        Dim osaiWBitr As OpenControl.WriteVarWordBitR
        Dim nValues(0) As Short  '/* Valori delle variabili per la scrittura */

        '/* Salva i valori da scrivere */
        nValues(0) = nValue

        '/* vanno messe sul CN */
        If ((Debug = False)) Then
            '* Scrittura variabili Opened */
            OsaiWBit.Code = 21 '* B 29; scrivo su M con 31  (wordBit)
            OsaiWBit.Process = nProcess
            OsaiWBit.Index = szVar.nAddress
            OsaiWBit.BitIndex = szVar.nBit
            ' nValue goes to BitValue as given; the conversion to the request's field type happens
            ' implicitly.
            OsaiWBit.BitValue = nValue
            osaiWBitr = OsaiServer.WriteVarWordBit(OsaiWBit)

            If ((osaiWBitr.retval <= 0)) Then

                ' On a retval of zero or less the error details are stored and False is returned;
                ' a debug session skips the call and reports True.
                ErrClass = osaiWBitr.ErrClass
                ErrNum = osaiWBitr.ErrNum
                ErrMsg = "Error on writing bool variable" & vbCrLf & what_happened()
                Return False
            Else
                WriteBoolVar = True
            End If
        Else
            WriteBoolVar = True
        End If
        Return WriteBoolVar
    End Function

    Public Overrides Function WriteShortVar(ByVal szVar As ComCNOsai.stVAR, ByVal nValue As Short, Optional ByVal nProcess As Integer = 1) As Boolean
        ' Writes a whole word to the code 21 area, replacing every bit that ReadBoolVar and
        ' WriteBoolVar address at the same index.
        Dim OsaiW As New OpenControl.WriteVarWord
        Dim Osaiwr As OpenControl.WriteVarWordR
        Dim nValues(0) As Short

        '/* Salva i valori da scrivere */
        nValues(0) = nValue

        '/* vanno messe sul CN */
        If ((Debug = False)) Then
            '* Scrittura variabili Opened */

            OsaiW.Code = 21 '* B 29; scrivo su M con 31
            OsaiW.NumVar = 1
            OsaiW.Process = nProcess
            OsaiW.Index = szVar.nAddress
            ' The request needs a one-element array; the signed value is re-encoded as unsigned,
            ' for example -1 is sent as 65535 and 100 as 100.
            OsaiW.Value = New UShort(0) {}
            OsaiW.Value(0) = ShortToUShort(nValues(0))
            Osaiwr = OsaiServer.WriteVarWord(OsaiW)

            ' Same success rule as the reads: retval above zero; otherwise ErrClass, ErrNum and
            ' ErrMsg are filled and False is returned.
            If ((Osaiwr.retval <= 0)) Then
                ErrClass = Osaiwr.ErrClass
                ErrNum = Osaiwr.ErrNum
                ErrMsg = "Error on writing short variable" & vbCrLf & what_happened()
                Return False
            Else
                WriteShortVar = True
            End If
        Else
            WriteShortVar = True
        End If
        Return WriteShortVar
    End Function

    Public Overrides Function WriteDoubleVar(ByVal szVar As ComCNOsai.stVAR, ByVal dValue As Double, Optional ByVal nProcess As Integer = 1) As Boolean
        ' Writes one double with code 41 into a one-element Value array; True on success or in
        ' debug mode.
        Dim Osaiw As New OpenControl.WriteVarDouble
        Dim Osaiwr As OpenControl.WriteVarDoubleR
        Dim nValues(0) As Double

        '/* Salva i valori da scrivere */
        nValues(0) = dValue

        '/* vanno messe sul CN */
        If ((Debug = False)) Then
            '* Scrittura variabili Opened */

            Osaiw.Code = 41  '* G 1
            Osaiw.NumVar = 1
            Osaiw.Process = nProcess
            Osaiw.Index = szVar.nAddress
            ' The Value array is created here because the request object is sent with a
            ' single-element array.
            Osaiw.Value = New Double(0) {}
            Osaiw.Value(0) = nValues(0)
            Osaiwr = OsaiServer.WriteVarDouble(Osaiw)

            If ((Osaiwr.retval <= 0)) Then
                ErrClass = Osaiwr.ErrClass
                ErrNum = Osaiwr.ErrNum
                ErrMsg = "Error on writing G DoubleVar " & vbCrLf & what_happened()
                Return False
            Else
                WriteDoubleVar = True
            End If
        Else
            WriteDoubleVar = True
        End If

        Return WriteDoubleVar
    End Function

    Public Overrides Function WriteVarE(ByVal szVar As ComCNOsai.stVAR, ByVal nValue As Double, Optional ByVal nProcess As Integer = 1) As Boolean
        ' Same pattern as WriteDoubleVar but with code 46, the code ReadVarE reads.
        Dim Osaiw As New OpenControl.WriteVarDouble
        Dim Osaiwr As OpenControl.WriteVarDoubleR
        Dim nValues(0) As Double

        nValues(0) = nValue

        If ((Debug = False)) Then


            Osaiw.Code = 46
            Osaiw.NumVar = 1
            Osaiw.Process = nProcess
            Osaiw.Index = szVar.nAddress
            Osaiw.Value = New Double(0) {}
            Osaiw.Value(0) = nValues(0)
            Osaiwr = OsaiServer.WriteVarDouble(Osaiw)

            If ((Osaiwr.retval <= 0)) Then
                ErrClass = Osaiwr.ErrClass
                ErrNum = Osaiwr.ErrNum
                ErrMsg = "Error on writing Write E DoubleVar variable" & vbCrLf & what_happened()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    Public Overrides Function WriteVarL(ByVal szVar As ComCNOsai.stVAR, ByVal nValue As Double, Optional ByVal nProcess As Integer = 1) As Boolean
        ' Same pattern with the shared L_CODE constant, matching ReadVarL.
        Dim Osaiw As New OpenControl.WriteVarDouble
        Dim Osaiwr As OpenControl.WriteVarDoubleR
        Dim nValues(0) As Double

        nValues(0) = nValue

        If ((Debug = False)) Then


            Osaiw.Code = L_CODE
            Osaiw.NumVar = 1
            Osaiw.Process = nProcess
            Osaiw.Index = szVar.nAddress
            Osaiw.Value = New Double(0) {}
            Osaiw.Value(0) = nValues(0)
            Osaiwr = OsaiServer.WriteVarDouble(Osaiw)

            If ((Osaiwr.retval <= 0)) Then
                ErrClass = Osaiwr.ErrClass
                ErrNum = Osaiwr.ErrNum
                ErrMsg = "Error on writing Write L DoubleVar variable" & vbCrLf & what_happened()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    '/* COMANDI Processo */

    Public Overrides Function SetAutoMode(Optional ByVal nProcess As Integer = 1) As Boolean
        ' Asks the server to switch process nProcess to Auto mode; there is no Debug
        ' short-circuit, so the request is always sent.
        Dim OsaiMode As New OpenControl.SetProcessModeR
        Dim osaiPM As New OpenControl.SetProcessMode
        osaiPM.Mode = OpenControl.ProcessMode.Auto
        osaiPM.ProcNum = nProcess

        OsaiMode = OsaiServer.SetProcessMode(osaiPM)

        ' Only a retval of exactly 0 counts as failure here, so a negative retval is reported as
        ' success, unlike the retval above zero rule used by the other methods; no error fields
        ' are set.
        If OsaiMode.retval = 0 Then Return False Else Return True

    End Function

    ''' <summary>
    ''' Fetches the full NcInfo1 block and returns only its modeselect field; a failed call returns
    ''' 0 without setting error fields.
    ''' </summary>
    Public Overrides Function GetModeSelected(Optional ByVal nProcess As Integer = 1) As Byte
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)
        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.modeselect
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Selects a part program by name for process nProcess and returns the server's retval in both
    ''' branches, so callers judge success by a result above zero; on failure the m-prefixed error
    ''' fields are also set.
    ''' </summary>
    Public Overrides Function ActivatePP(ByVal szPartPrg As String, Optional ByVal nProcess As UShort = 1) As Short

        Dim OsaiSPP As New OpenControl.SelectPartProgramFromDriveR
        Dim osaiSPPR As New OpenControl.SelectPartProgramFromDrive

        osaiSPPR.PPName = szPartPrg
        osaiSPPR.ProcNum = nProcess
        OsaiSPP = OsaiServer.SelectPartProgramFromDrive(osaiSPPR)

        If OsaiSPP.retval > 0 Then
            Return OsaiSPP.retval
        Else
            mErrMsg = "Error on activating part-program "
            mErrClass = OsaiSPP.ErrClass
            mErrNum = OsaiSPP.ErrNum
            Return OsaiSPP.retval
        End If


    End Function

    ''' <summary>
    ''' Returns the name of the main active program; on failure it records the error and returns the
    ''' base-class ERRORVALUE converted to a String.
    ''' </summary>
    Function GetActivePP(ByVal nProcess As Integer) As String
        Dim osaiAPP As New OpenControl.GetActivePartProgram
        Dim osaiAPPR As OpenControl.GetActivePartProgramR
        osaiAPP.ProcNum = nProcess
        osaiAPPR = OsaiServer.GetActivePartProgram(osaiAPP)
        If osaiAPPR.retval > 0 Then
            Return osaiAPPR.Main
        Else
            mErrMsg = "Error on reading Active Program "
            mErrClass = osaiAPPR.ErrClass
            mErrNum = osaiAPPR.ErrNum
            Return ERRORVALUE
        End If

    End Function


    ''' <summary>
    ''' Returns the raw NcInfo1 reply whether or not the call succeeded; on failure it also records
    ''' the error, so callers must check retval on the returned object before reading GetInfo.
    ''' </summary>
    Public Function NcInfo1Open(ByRef ncInfo As OpenControl.GetNcInfo1R, Optional nProcess As Integer = 1) As OpenControl.GetNcInfo1R
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)
        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR
        Else
            mErrMsg = "Error on reading NcInfo "
            mErrClass = OsaiProcessInfoR.ErrClass
            mErrNum = OsaiProcessInfoR.ErrNum
            Return OsaiProcessInfoR
        End If
    End Function

    ''' <summary>
    ''' Copies each field of the reply's GetInfo block into the caller's GETINFO1DATA structure; on
    ''' failure nothing is assigned, so ncInfo keeps whatever the caller passed in.
    ''' </summary>
    Public Overrides Function NcInfo1(ByRef ncInfo As CndexLinkDotNet.Cndex.GETINFO1DATA, Optional ByVal nProcess As Integer = 1) As Boolean
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)
        If OsaiProcessInfoR.retval > 0 Then
            ncInfo.actual_tool = OsaiProcessInfoR.GetInfo.actualtool
            ncInfo.actual_tool_off = OsaiProcessInfoR.GetInfo.actualtooloff
            ncInfo.auto_jog_ret = OsaiProcessInfoR.GetInfo.autojogret
            ncInfo.ax_sel = OsaiProcessInfoR.GetInfo.axsel
            ncInfo.block_retrace = OsaiProcessInfoR.GetInfo.blockretrace
            ncInfo.disable_slashed_blk = OsaiProcessInfoR.GetInfo.disableslashedblk
            ncInfo.dry_run = OsaiProcessInfoR.GetInfo.dryrun
            ncInfo.feed_mis_unit = OsaiProcessInfoR.GetInfo.feedmisunit
            ncInfo.feed_ov = OsaiProcessInfoR.GetInfo.feedov
            ncInfo.force_rapid_feed = OsaiProcessInfoR.GetInfo.forcerapidfeed
            ncInfo.jog_dir = OsaiProcessInfoR.GetInfo.jogdir
            ncInfo.jog_incr = OsaiProcessInfoR.GetInfo.jogincr
            ncInfo.last_nc_error = OsaiProcessInfoR.GetInfo.lastncerror
            ' The structure holds the program name as bytes, so the string is encoded with
            ' Encoding.ASCII; characters outside ASCII become '?' bytes.
            ncInfo.main_progr_name = Encoding.ASCII.GetBytes(OsaiProcessInfoR.GetInfo.mainprogrname)
            ncInfo.man_feed_ov = OsaiProcessInfoR.GetInfo.manfeedov
            ncInfo.mode_select = OsaiProcessInfoR.GetInfo.modeselect
            ncInfo.num_ax_sel = OsaiProcessInfoR.GetInfo.numaxsel
            ncInfo.optional_stop = OsaiProcessInfoR.GetInfo.optionalstop
            ncInfo.progr_feed = OsaiProcessInfoR.GetInfo.progrfeed
            ncInfo.progr_speed = OsaiProcessInfoR.GetInfo.progrspeed
            ncInfo.progr_tool = OsaiProcessInfoR.GetInfo.progrtool
            ncInfo.progr_tool_off = OsaiProcessInfoR.GetInfo.progrtooloff
            ncInfo.rapid_feed = OsaiProcessInfoR.GetInfo.rapidfeed
            ncInfo.rapid_override = OsaiProcessInfoR.GetInfo.rapidoverride
            ncInfo.rap_feed_ov = OsaiProcessInfoR.GetInfo.rapfeedov
            ncInfo.real_feed = OsaiProcessInfoR.GetInfo.realfeed
            ncInfo.real_speed = OsaiProcessInfoR.GetInfo.realspeed
            ncInfo.speed_ov = OsaiProcessInfoR.GetInfo.speedov
            ncInfo.status = OsaiProcessInfoR.GetInfo.status
            ncInfo.substatus = OsaiProcessInfoR.GetInfo.substatus

            Return True
        Else
            mErrMsg = "Error on reading NcInfo "
            mErrClass = OsaiProcessInfoR.ErrClass
            mErrNum = OsaiProcessInfoR.ErrNum
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reset is judged only from modeselect being 0; a server error returns False with the
    ''' m-prefixed error fields set.
    ''' </summary>
    Public Overrides Function IsResetStatus(Optional ByVal nProcess As Integer = 1) As Boolean
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)
        If OsaiProcessInfoR.retval > 0 Then
            If OsaiProcessInfoR.GetInfo.modeselect = 0 Then Return True Else Return False
        Else
            mErrMsg = "Error in IsResetStatus"
            mErrClass = OsaiProcessInfoR.ErrClass
            mErrNum = OsaiProcessInfoR.ErrNum
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the raw status byte from NcInfo1, or 0 on failure with the error recorded.
    ''' </summary>
    Public Overrides Function GetMachineStatus(Optional ByVal nProcess As Integer = 1) As Byte
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.status
        Else
            mErrMsg = "Error on reading Machine Status"
            mErrClass = OsaiProcessInfoR.ErrClass
            mErrNum = OsaiProcessInfoR.ErrNum
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the actual tool from NcInfo1, widened to Double; 0 on failure, with no error fields
    ''' set.
    ''' </summary>
    Public Overrides Function GetActualTool(Optional ByVal nProcess As Integer = 1) As Double
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.actualtool
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the actual tool offset number from NcInfo1, or 0 on failure.
    ''' </summary>
    Public Overrides Function GetActualCorr(Optional ByVal nProcess As Integer = 1) As UShort
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.actualtooloff
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads one record of the offset table by record number, independent of any process, and
    ''' returns the ValOrig of the first length entry; 0 on failure.
    ''' </summary>
    Public Overrides Function GetActualToolLen(ByVal nRecord As UInt32) As Double
        Dim osaiGetOffset As New OpenControl.GetOffsetTabRecordII
        Dim osaiGetOffsetR As OpenControl.GetOffsetTabRecordIIR
        osaiGetOffset.RecordNum = nRecord
        osaiGetOffsetR = OsaiServer.GetOffsetTabRecordII(osaiGetOffset)
        If osaiGetOffsetR.retval > 0 Then Return osaiGetOffsetR.RecordBuff.LenVal(0).ValOrig Else Return 0
    End Function

    ''' <summary>
    ''' Same record read, returning ValOrig of the first diameter entry.
    ''' </summary>
    Public Overrides Function GetActualToolDiam(ByVal nRecord As UInt32) As Double
        Dim osaiGetOffset As New OpenControl.GetOffsetTabRecordII
        Dim osaiGetOffsetR As OpenControl.GetOffsetTabRecordIIR
        osaiGetOffset.RecordNum = nRecord
        osaiGetOffsetR = OsaiServer.GetOffsetTabRecordII(osaiGetOffset)
        If osaiGetOffsetR.retval > 0 Then Return osaiGetOffsetR.RecordBuff.DiaVal(0).ValOrig Else Return 0
    End Function

    ''' <summary>
    ''' Same record read, but returns ActChangeVal of the first diameter entry rather than ValOrig.
    ''' </summary>
    Public Overrides Function GetActualToolDiam2(ByVal nRecord As UInt32) As Double
        Dim osaiGetOffset As New OpenControl.GetOffsetTabRecordII
        Dim osaiGetOffsetR As OpenControl.GetOffsetTabRecordIIR
        osaiGetOffset.RecordNum = nRecord
        osaiGetOffsetR = OsaiServer.GetOffsetTabRecordII(osaiGetOffset)
        If osaiGetOffsetR.retval > 0 Then Return osaiGetOffsetR.RecordBuff.DiaVal(0).ActChangeVal Else Return 0
    End Function

    ''' <summary>
    ''' The raw feed override is divided by 100 and narrowed to UShort; for example a raw 10000
    ''' gives 100, and the Double-to-UShort conversion rounds a fraction to the nearest integer.
    ''' </summary>
    Public Overrides Function GetFeedOverride(Optional ByVal nProcess As Integer = 1) As UShort
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.feedov / 100
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same division by 100 applied to the rapid feed override; 0 on failure.
    ''' </summary>
    Public Overrides Function GetRapidOverride(Optional ByVal nProcess As Integer = 1) As UShort
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.rapfeedov / 100
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same division by 100 applied to the spindle speed override; 0 on failure.
    ''' </summary>
    Public Overrides Function GetSpeedOverride(Optional ByVal nProcess As Integer = 1) As UShort
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.speedov / 100
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the rapid feed field unchanged; 0 on failure.
    ''' </summary>
    Public Overrides Function GetProgrammedRapid(Optional ByVal nProcess As Integer = 1) As Double
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.rapidfeed
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the programmed feed field unchanged; 0 on failure.
    ''' </summary>
    Public Overrides Function GetProgrammedFeed(Optional ByVal nProcess As Integer = 1) As Double
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.progrfeed
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the programmed speed field unchanged; 0 on failure.
    ''' </summary>
    Public Overrides Function GetProgrammedSpeed(Optional ByVal nProcess As Integer = 1) As Double
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)
        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.progrspeed
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the real feed field unchanged; 0 on failure.
    ''' </summary>
    Public Overrides Function GetActualFeed(Optional ByVal nProcess As Integer = 1) As Double
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.realfeed
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the real speed field unchanged; 0 on failure.
    ''' </summary>
    Public Overrides Function GetActualSpeed(Optional ByVal nProcess As Integer = 1) As Double
        Dim osaiProcessInfo As New OpenControl.GetNcInfo1
        Dim OsaiProcessInfoR As OpenControl.GetNcInfo1R
        osaiProcessInfo.ProcNum = nProcess
        OsaiProcessInfoR = OsaiServer.GetNcInfo1(osaiProcessInfo)

        If OsaiProcessInfoR.retval > 0 Then
            Return OsaiProcessInfoR.GetInfo.realspeed
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The logical drive is not used; the target is built as "PROGRAMS\\" plus the name, and since
    ''' Visual Basic strings have no escape sequences both backslashes stay in the path. The Integer
    ''' retval is narrowed to Short.
    ''' </summary>
    Public Overrides Function CopyFileToNC(ByVal sz_logical_drive As String, ByVal sz_source_filename As String, ByVal sz_dest_filename As String) As Short
        Return PutFile(sz_source_filename, "PROGRAMS\\" & sz_dest_filename, ErrClass, ErrNum, 0)
    End Function

    ''' <summary>
    ''' Sends the whole local file as one text payload to szTargetPath; errors are returned through
    ''' nErrClass and nErrNum, and the server's retval is the result.
    ''' </summary>
    Public Overrides Function PutFile(ByRef szPathFile As String, ByVal szTargetPath As String, ByRef nErrClass As UInt32, ByRef nErrNum As UInt32, ByRef FileSize As Integer) As Integer
        Dim osaiPF As New OpenControl.PutFile
        Dim osaiPFR As New OpenControl.PutFileR
        osaiPF.PathName = szTargetPath
        Dim strData As String = ""

        ' Reads the entire file into memory as UTF-8 text; a missing or unreadable file throws
        ' here, and nothing catches it, so the exception reaches the caller before any request is
        ' sent.
        strData = My.Computer.FileSystem.ReadAllText(szPathFile, System.Text.Encoding.UTF8)

        osaiPF.Data = strData

        ' The size sent is the string's character count, which replaces the FileSize argument; for
        ' example "G0 X1" gives 5, and text with non-ASCII characters has fewer characters than
        ' bytes on disk.
        osaiPF.Size = FileSize
        osaiPF.Size = strData.Length
        osaiPFR = OsaiServer.PutFile(osaiPF)
        nErrClass = osaiPFR.ErrClass
        nErrNum = osaiPFR.ErrNum
        PutFile = osaiPFR.retval

    End Function

    ''' <summary>
    ''' Returns the current part-program message for process nProcess, or an empty string on failure
    ''' with the error recorded.
    ''' </summary>
    Public Overrides Function ReadDisMsg(Optional ByVal nProcess As Integer = 1, Optional ByVal nMac As Integer = 1) As String
        Dim osai As New OpenControl.ReadPartProgramMsg
        Dim osair As OpenControl.ReadPartProgramMsgR
        osai.ProcNum = nProcess
        osair = OsaiServer.ReadPartProgramMsg(osai)
        If osair.retval > 0 Then
            Return osair.PartProgramMsg
        Else
            mErrMsg = "Error on reading DIS messages"
            mErrClass = osair.ErrClass
            mErrNum = osair.ErrNum
            Return ""
        End If

    End Function

    ''' <summary>
    ''' EightLines must already hold at least eight elements, or the first assignment past its end
    ''' throws IndexOutOfRangeException; on success slots 0 to 7 receive PPLine1 to PPLine8 in
    ''' order.
    ''' </summary>
    Public Overrides Function ReadPPLines(ByVal nProcess As Integer, ByRef EightLines() As String, ByRef nErrClass As UInt32, ByRef nErrNum As UInt32) As Boolean
        Dim osai As New OpenControl.GetPartProgramLines
        Dim osair As OpenControl.GetPartProgramLinesR
        osai.ProcNum = nProcess
        osair = OsaiServer.GetPartProgramLines(osai)
        If osair.retval > 0 Then
            EightLines(0) = osair.PPLine1
            EightLines(1) = osair.PPLine2
            EightLines(2) = osair.PPLine3
            EightLines(3) = osair.PPLine4
            EightLines(4) = osair.PPLine5
            EightLines(5) = osair.PPLine6
            EightLines(6) = osair.PPLine7
            EightLines(7) = osair.PPLine8
            Return True
        Else
            ' Failure details go to the m-prefixed error fields.
            mErrMsg = "Error on reading PP Lines"
            mErrClass = osair.ErrClass
            mErrNum = osair.ErrNum
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reinterprets a 16-bit unsigned value as two's-complement signed: anything above 32767 has
    ''' 65536 subtracted, so 65535 becomes -1 and 32768 becomes -32768, while 0 to 32767 pass
    ''' through unchanged.
    ''' </summary>
    Function UShortToShort(ByVal usValue As UShort) As Short
        ' Converts a UShort value to a Short
        Dim bits As Byte = 16

        ' 2 ^ yields a Double, so the comparison and subtraction run in Double before CType
        ' converts the result back to Short; it always lands between -32768 and -1.
        If usValue > 2 ^ (bits - 1) - 1 Then
            UShortToShort = CType((usValue - (2 ^ bits)), Short)
        Else
            UShortToShort = usValue
        End If
    End Function

    ''' <summary>
    ''' Inverse of UShortToShort: a negative value has 65536 added, so -1 becomes 65535 and -2
    ''' becomes 65534; zero and positive values are unchanged.
    ''' </summary>
    Function ShortToUShort(ByVal sValue As Short) As UShort
        ' Converts a Short value to a UShort
        Dim bits As Byte = 16

        ' The result of the addition always lies between 32768 and 65535, so the CType to UShort
        ' cannot overflow.
        If sValue < 0 Then
            ShortToUShort = CType((sValue + (2 ^ bits)), UShort)
        Else
            ShortToUShort = sValue
        End If
    End Function

End Class
