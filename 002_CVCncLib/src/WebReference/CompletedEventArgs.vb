Imports System.ComponentModel

' The *CompletedEventArgs named by this namespace's *CompletedEventHandler delegates; zalveVan's
' WebReference.OPENcontrol raises them. Result is results(0), then the ByRef outputs in call order;
' an output of a type CVCncLib cannot see (zalveVan's own classes) is typed Object.
Namespace WebReference

    Public Class AxesRefCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class BootModeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class BootPhaseEnquiryCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Phase As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Phase = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class BootRebootCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class BootShutDownCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class CheckHistoryCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ThisBootMsgCounter As UInteger()
        Public ReadOnly Property AllBootMsgCounter As UInteger()
        Public ReadOnly Property ThisBootID As UInteger()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ThisBootMsgCounter = results(1) : AllBootMsgCounter = results(2) : ThisBootID = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class CycleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class DncDataCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class DncEofCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class DncInitCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class DncStopCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class EseCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class EseExCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class ExeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class GenerateUserKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property keyUser As String()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : keyUser = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetActiveAmpCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ActiveAmp As UShort
        Public ReadOnly Property RunningAmp As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ActiveAmp = results(1) : RunningAmp = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class GetActivePartProgramCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Level As UShort
        Public ReadOnly Property Main As String
        Public ReadOnly Property [Sub] As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Level = results(1) : Main = results(2) : [Sub] = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class GetActivePartProgramFullPathCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Level As UShort
        Public ReadOnly Property Main As String
        Public ReadOnly Property [Sub] As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Level = results(1) : Main = results(2) : [Sub] = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class GetAvailableCustomEventsCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property NumEvents As UShort
        Public ReadOnly Property EventData As MONCUSTOMEVENTINFO()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : NumEvents = results(1) : EventData = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class GetAxOriginNumCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property AxesNum As UShort
        Public ReadOnly Property AxOriginNum As AXORIGNUM()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : AxesNum = results(1) : AxOriginNum = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class GetAxesInfo3CompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetAxesPositionCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property NumAxis As UShort
        Public ReadOnly Property IntPos As GETINTDATA()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : NumAxis = results(1) : IntPos = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class GetBinaryFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetBlkNumCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property GetBlkNum1 As GETBLKNUMDATA
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : GetBlkNum1 = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetCNCRegKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ValueLen As Integer
        Public ReadOnly Property Value As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ValueLen = results(1) : Value = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class GetCodeNumberCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetDateTimeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetDriveBasicInfoCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property DriveBasicInfo As Object
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : DriveBasicInfo = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetExpireDataCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Day As UShort
        Public ReadOnly Property Month As UShort
        Public ReadOnly Property Year As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Day = results(1) : Month = results(2) : Year = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class GetFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetGCodeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property GCode As UShort()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : GCode = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetHWKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property HwKey As Byte()
        Public ReadOnly Property SecurLevel As Byte()
        Public ReadOnly Property Release As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : HwKey = results(1) : SecurLevel = results(2) : Release = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class GetMCodeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property MCode As UShort()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : MCode = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetMagazineTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RecordBuff As MAGAZINETABLEII
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RecordBuff = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetMarkerInfoCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property MarkerInfo As MARKERINFO
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : MarkerInfo = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetNcInfo1CompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property GetInfo As GETINFO1DATA
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : GetInfo = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetNcInfo2CompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property GetInfo As GETINFO2DATA
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : GetInfo = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetOffsetTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RecordBuff As OFFSETTABLEII
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RecordBuff = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetOptionsCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetOriginTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RecordBuff As Object
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RecordBuff = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetPTechSizesCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Ind1 As UInt16
        Public ReadOnly Property Ind2 As UInt16
        Public ReadOnly Property Ind3 As UInt16
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Ind1 = results(1) : Ind2 = results(2) : Ind3 = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class GetPartProgramLinesCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property PPLine1 As String
        Public ReadOnly Property PPLine2 As String
        Public ReadOnly Property PPLine3 As String
        Public ReadOnly Property PPLine4 As String
        Public ReadOnly Property PPLine5 As String
        Public ReadOnly Property PPLine6 As String
        Public ReadOnly Property PPLine7 As String
        Public ReadOnly Property PPLine8 As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : PPLine1 = results(1) : PPLine2 = results(2) : PPLine3 = results(3) : PPLine4 = results(4) : PPLine5 = results(5) : PPLine6 = results(6) : PPLine7 = results(7) : PPLine8 = results(8) : ErrClass = results(9) : ErrNum = results(10)
        End Sub
    End Class

    Public Class GetPartProgramLinesExCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property PPLine1 As Byte()
        Public ReadOnly Property PPLine2 As Byte()
        Public ReadOnly Property PPLine3 As Byte()
        Public ReadOnly Property PPLine4 As Byte()
        Public ReadOnly Property PPLine5 As Byte()
        Public ReadOnly Property PPLine6 As Byte()
        Public ReadOnly Property PPLine7 As Byte()
        Public ReadOnly Property PPLine8 As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : PPLine1 = results(1) : PPLine2 = results(2) : PPLine3 = results(3) : PPLine4 = results(4) : PPLine5 = results(5) : PPLine6 = results(6) : PPLine7 = results(7) : PPLine8 = results(8) : ErrClass = results(9) : ErrNum = results(10)
        End Sub
    End Class

    Public Class GetPocketTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RecordBuff As POCKETTABLEII
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RecordBuff = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetProcInInputCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ProcInfo As INPUTINFO
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ProcInfo = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetProcVarDoubleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Double
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetProcVarWordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetProcessConfNumCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ProcessConfNum As Byte
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ProcessConfNum = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetProcessStatusCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ProcStat As PROCDATA
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ProcStat = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetRemainingTimeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property remTime As Long
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : remTime = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetSecurityDataCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As SECURDATA
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetSelectedProcessCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ProcNum As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ProcNum = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetSerialNumberCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetServoParCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Double
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetSysTickCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property SysTick As Double
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : SysTick = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetToolNamesCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Tool As String
        Public ReadOnly Property ProgTool As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Tool = results(1) : ProgTool = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class GetToolTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RecordBuff As TOOLTABLEII
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RecordBuff = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetUserTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RecordBuff As USERTABLEII
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RecordBuff = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetVarCYCTIMECompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetVarJOGCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Double
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class GetVarRCMCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class HoldCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LoadPTechCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LoadTableFromFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LockTableIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSAddDriveCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSChangeFileAttribCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSCloseFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property FileID As UInt16
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : FileID = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSCopyFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSCreateDirCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSCreateFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSFindCloseCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSFindFirstCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property FindData As FILEFINDDATA
        Public ReadOnly Property Finder As UInteger
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : FindData = results(1) : Finder = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class LogFSFindNextCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property FindData As FILEFINDDATA
        Public ReadOnly Property Found As Boolean
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : FindData = results(1) : Found = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class LogFSGetDriveListCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property DriveName As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : DriveName = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSGetDrivePathCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property DrivePath As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : DrivePath = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSGetFileAttribCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Attrib As UInteger
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Attrib = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSGetFileSizeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Size As UInteger
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Size = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSGetHiddenDriveListCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property DriveName As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : DriveName = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSGetInfoCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Buffer As UInteger()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Buffer = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSGetNumDriveCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property NumHiddenDrive As UShort
        Public ReadOnly Property NumUserDrive As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : NumHiddenDrive = results(1) : NumUserDrive = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class LogFSGetSecurityLevelCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property SecurityLevel As SECURITYLEVEL
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : SecurityLevel = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSLongFileNamesCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property UseLongFileNames As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : UseLongFileNames = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSOpenFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property FileID As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : FileID = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSReadRecordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property DataSize As UInteger
        Public ReadOnly Property Record As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : DataSize = results(1) : Record = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class LogFSReloadDriveListCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSRemoveDirCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSRemoveDriveCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSRemoveFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSRenameCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSSetFileAttribCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class LogFSSetSecurityLevelCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property OldSecurityLevel As SECURITYLEVEL
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : OldSecurityLevel = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class LogFSWriteRecordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class MagConfigurePocketsCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class ManagePartProgramCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrString As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrString = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class MonAddVariableCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property VariableID As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : VariableID = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class MonCloseChannelCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class MonDeleteVariableCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class MonGetDryRunCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property numSampleRead As UShort
        Public ReadOnly Property readData As MONDRYRUN()
        Public ReadOnly Property timeBuffer As Long()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : numSampleRead = results(1) : readData = results(2) : timeBuffer = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class MonGetMovCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property numSampleRead As UShort
        Public ReadOnly Property readData As MONENTEMOVI()
        Public ReadOnly Property timeBuffer As Long()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : numSampleRead = results(1) : readData = results(2) : timeBuffer = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class MonGetVariableCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property NumSampleRead As UShort
        Public ReadOnly Property DataBuffer As Double()
        Public ReadOnly Property TimeBuffer As Long()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : NumSampleRead = results(1) : DataBuffer = results(2) : TimeBuffer = results(3) : ErrClass = results(4) : ErrNum = results(5)
        End Sub
    End Class

    Public Class MonGetVariableSCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property DataBuffer As Byte()
        Public ReadOnly Property TimeBuffer As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : DataBuffer = results(1) : TimeBuffer = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class MonOpenChannelCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ChannelID As UInteger
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ChannelID = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class MonStartSamplingCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class MonStopSamplingCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class PocketClosestCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Direction As Short
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property HorizontalDistance As Short
        Public ReadOnly Property VerticalDistance As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Direction = results(1) : Pocket = results(2) : HorizontalDistance = results(3) : VerticalDistance = results(4) : ErrClass = results(5) : ErrNum = results(6)
        End Sub
    End Class

    Public Class PocketNearestCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Pocket = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class PocketSearchCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Pocket = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class PutBinaryFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class PutFileCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class ReadCurrentAnomalyMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGANOMALY
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadCurrentEmergMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGEMERGENCY
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadCurrentErrorMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGERROR
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadErrMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property SysErrMsg As ERRMSG
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : SysErrMsg = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadHistoryAnomalyMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGANOMALY
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadHistoryEmergMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGEMERGENCY
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadHistoryErrorMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGERROR
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadHistoryLogMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Data As MSGLOGS
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Data = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarBoolCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Integer()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarByteCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Byte()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarDoubleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Double()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarDwordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As ULong()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarLongCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Long()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarShortCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Short()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarStringCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadNamedVarWordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As UShort()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadPartProgramMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property PartProgramMsg As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : PartProgramMsg = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadRemapDefinitionsCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Array As REMAPDEF()
        Public ReadOnly Property DefinitionsCnt As Integer
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Array = results(1) : DefinitionsCnt = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ReadStatisticsCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Long()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadStatisticsBaseFrequencyCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property baseFrequency As Long
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : baseFrequency = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadVarDoubleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As Double()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadVarTextCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Text As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Text = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadVarWordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property Value As UShort()
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : Value = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ReadWarningMsgCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property WarningMsg As String
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : WarningMsg = results(1) : ErrClass = results(2) : ErrNum = results(3)
        End Sub
    End Class

    Public Class ResetCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class ResetSingleTableIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class RestoreBackupMemoryCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class RestoreSingleTableCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SaveBackupMemoryCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SaveSingleTableCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SaveTablesCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SelectPartProgramCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SelectPartProgramFromDriveCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SelectProcAxisCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SelectProcessCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetActiveAmpCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetDateTimeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    Public Class SetFeedManOverCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetFeedRapidOverCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetFeedRateOverCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetIpAddressCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetMagazineTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetManMovDirectionCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetMdiStringCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetMdiStringExCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetOffsetTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetOriginTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetPocketTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetProcVarDoubleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetProcVarWordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetProcessModeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetSecurityDataCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetServoParCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetSpeedRateOverCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetToolTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetUserTabRecordIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetVarCYCTIMECompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetVarJOGCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetVarRCMCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SetVarUASCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SkipPProgBlockCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SndProcInpDataCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class SyncroCycleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class ToolLifeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property RemLife As Double
        Public ReadOnly Property ToolStatus As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : RemLife = results(1) : ToolStatus = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ToolLoadCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class ToolSameFamilyCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ToolInMaga As Short
        Public ReadOnly Property ToolsOutMaga As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ToolInMaga = results(1) : ToolsOutMaga = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ToolSearchCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ToolIndex As Short
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ToolIndex = results(1) : Pocket = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ToolSearchDirCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ToolIndex As Short
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ToolIndex = results(1) : Pocket = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ToolSearchLifeCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ToolIndex As Short
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ToolIndex = results(1) : Pocket = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ToolSearchLifeDirCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ToolIndex As Short
        Public ReadOnly Property Pocket As Short
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ToolIndex = results(1) : Pocket = results(2) : ErrClass = results(3) : ErrNum = results(4)
        End Sub
    End Class

    Public Class ToolUnloadCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class UnLockTableIICompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteActivationKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarBoolCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarByteCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarDoubleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarDwordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarLongCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarShortCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarStringCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteNamedVarWordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteRemapDefinitionsCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteVarDoubleCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteVarTextCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteVarWordCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

    Public Class WriteVarWordBitCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public ReadOnly Property Result As UShort
        Public ReadOnly Property ErrClass As UInteger
        Public ReadOnly Property ErrNum As UInteger
        Public Sub New(results() As Object, exception As Exception, cancelled As Boolean, userState As Object)
            MyBase.New(exception, cancelled, userState)
            If results Is Nothing Then Return
            Result = results(0) : ErrClass = results(1) : ErrNum = results(2)
        End Sub
    End Class

End Namespace
