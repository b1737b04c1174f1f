Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OPENcontrol", [Namespace]:="OPENcontrol.wsdl")>  _
    Partial Public Class OPENcontrol
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field in this list holds a SendOrPostCallback for one service operation. Every
        ''' field has a matching Public Event below with the same stem, so XxxOperationCompleted
        ''' pairs with XxxCompleted. Keep the two lists in step when an operation is added, renamed
        ''' or removed.
        ''' </summary>
        Private BootPhaseEnquiryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' BootRebootOperationCompleted pairs with the BootRebootCompleted event, declared with
        ''' BootRebootCompletedEventHandler. A SendOrPostCallback takes one Object argument and
        ''' returns nothing. Like every reference-type field, it holds Nothing until assigned, and
        ''' invoking a delegate that is Nothing raises NullReferenceException.
        ''' </summary>
        Private BootRebootOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' BootShutDownOperationCompleted pairs with BootShutDownCompleted. It keeps the capital D
        ''' as written, so a text search for the pair must use the same spelling in both names.
        ''' </summary>
        Private BootShutDownOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' BootModeOperationCompleted pairs with BootModeCompleted. It is a separate slot from
        ''' BootReboot and BootShutDown, so assigning it leaves those two unchanged.
        ''' </summary>
        Private BootModeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetHWKeyOperationCompleted pairs with GetHWKeyCompleted and
        ''' GetHWKeyCompletedEventHandler. Because the field is Private, only code inside
        ''' OPENcontrol can assign it, while code outside the class sees only the Public event.
        ''' </summary>
        Private GetHWKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The field order here has no effect at runtime. Moving or regrouping these declarations
        ''' changes nothing about how the calls behave.
        ''' </summary>
        Private ReadVarWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadVarDoubleOperationCompleted pairs with ReadVarDoubleCompleted. It is the Double
        ''' counterpart of ReadVarWord, and the two keep separate fields, so assigning one leaves
        ''' the other as it was.
        ''' </summary>
        Private ReadVarDoubleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteVarWordOperationCompleted pairs with WriteVarWordCompleted. It is distinct from
        ''' WriteVarWordBit on the next declaration, which has its own field, event and handler
        ''' type.
        ''' </summary>
        Private WriteVarWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteVarWordBitOperationCompleted pairs with WriteVarWordBitCompleted and
        ''' WriteVarWordBitCompletedEventHandler. Its name differs from WriteVarWord only by the Bit
        ''' stem, so a rename of either must keep the two names apart, or the declarations clash.
        ''' </summary>
        Private WriteVarWordBitOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteVarDoubleOperationCompleted pairs with WriteVarDoubleCompleted. Together with
        ''' ReadVarDouble, it forms the Double read and write pair of the plain Var group.
        ''' </summary>
        Private WriteVarDoubleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadVarTextOperationCompleted pairs with ReadVarTextCompleted as the read half of the
        ''' Text pair. The write half, WriteVarText, is on the next declaration.
        ''' </summary>
        Private ReadVarTextOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteVarTextOperationCompleted pairs with WriteVarTextCompleted. It closes the plain Var
        ''' group of seven fields: three reads (Word, Double and Text) and four writes (Word,
        ''' WordBit, Double and Text).
        ''' </summary>
        Private WriteVarTextOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarBoolOperationCompleted pairs with ReadNamedVarBoolCompleted. It opens the
        ''' ReadNamedVar run of eight type stems in this order: Bool, Byte, Short, Word, Long,
        ''' Dword, Double and String.
        ''' </summary>
        Private ReadNamedVarBoolOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarByteOperationCompleted pairs with ReadNamedVarByteCompleted. The field name
        ''' is built as ReadNamedVar plus Byte plus OperationCompleted, and the event name as
        ''' ReadNamedVar plus Byte plus Completed.
        ''' </summary>
        Private ReadNamedVarByteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarShortOperationCompleted pairs with ReadNamedVarShortCompleted and
        ''' ReadNamedVarShortCompletedEventHandler.
        ''' </summary>
        Private ReadNamedVarShortOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarWordOperationCompleted pairs with ReadNamedVarWordCompleted. It is distinct
        ''' from ReadVarWord, which lacks the Named stem and has its own field and event.
        ''' </summary>
        Private ReadNamedVarWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarLongOperationCompleted pairs with ReadNamedVarLongCompleted. Long is matched
        ''' literally as part of the name in both declarations.
        ''' </summary>
        Private ReadNamedVarLongOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarDwordOperationCompleted pairs with ReadNamedVarDwordCompleted. The stem is
        ''' spelled Dword, with a lowercase w, in both places.
        ''' </summary>
        Private ReadNamedVarDwordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarDoubleOperationCompleted pairs with ReadNamedVarDoubleCompleted. It is a
        ''' separate slot from ReadVarDouble and GetProcVarDouble.
        ''' </summary>
        Private ReadNamedVarDoubleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadNamedVarStringOperationCompleted closes the read run and pairs with
        ''' ReadNamedVarStringCompleted. The write run below repeats the same eight type stems in
        ''' the same order.
        ''' </summary>
        Private ReadNamedVarStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarBoolOperationCompleted opens the write run and pairs with
        ''' WriteNamedVarBoolCompleted. Each WriteNamedVar field mirrors the ReadNamedVar field with
        ''' the same type stem but keeps its own slot and event.
        ''' </summary>
        Private WriteNamedVarBoolOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarByteOperationCompleted pairs with WriteNamedVarByteCompleted and
        ''' WriteNamedVarByteCompletedEventHandler.
        ''' </summary>
        Private WriteNamedVarByteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarShortOperationCompleted pairs with WriteNamedVarShortCompleted.
        ''' </summary>
        Private WriteNamedVarShortOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarWordOperationCompleted pairs with WriteNamedVarWordCompleted. It is
        ''' distinct from WriteVarWord and WriteVarWordBit.
        ''' </summary>
        Private WriteNamedVarWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarLongOperationCompleted pairs with WriteNamedVarLongCompleted.
        ''' </summary>
        Private WriteNamedVarLongOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarDwordOperationCompleted pairs with WriteNamedVarDwordCompleted, with the
        ''' same Dword spelling as the read side.
        ''' </summary>
        Private WriteNamedVarDwordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarDoubleOperationCompleted pairs with WriteNamedVarDoubleCompleted.
        ''' </summary>
        Private WriteNamedVarDoubleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteNamedVarStringOperationCompleted pairs with WriteNamedVarStringCompleted. With it,
        ''' the two NamedVar runs total sixteen fields: eight reads and eight writes.
        ''' </summary>
        Private WriteNamedVarStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadWarningMsgOperationCompleted pairs with ReadWarningMsgCompleted. It stands apart
        ''' from ReadErrMsg and the ReadHistory and ReadCurrent message fields further down, each of
        ''' which has its own slot.
        ''' </summary>
        Private ReadWarningMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Many names in this block end in "II" as part of the name itself. Keep the suffix when
        ''' matching a field to its event, because the event names carry it too.
        ''' </summary>
        Private ResetSingleTableIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LockTableIIOperationCompleted pairs with LockTableIICompleted. Its counterpart,
        ''' UnLockTableII, is the next declaration.
        ''' </summary>
        Private LockTableIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UnLockTableIIOperationCompleted pairs with UnLockTableIICompleted. Visual Basic
        ''' identifiers ignore case, so a second field spelled UnlockTableIIOperationCompleted would
        ''' clash with this one as a duplicate declaration.
        ''' </summary>
        Private UnLockTableIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetOriginTabRecordIIOperationCompleted pairs with GetOriginTabRecordIICompleted. From
        ''' here the table fields come in Get and Set pairs for Origin, Tool, Offset, User, Magazine
        ''' and Pocket, six pairs in all.
        ''' </summary>
        Private GetOriginTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetOriginTabRecordIIOperationCompleted pairs with SetOriginTabRecordIICompleted as the
        ''' Set half of the Origin pair.
        ''' </summary>
        Private SetOriginTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetToolTabRecordIIOperationCompleted pairs with GetToolTabRecordIICompleted.
        ''' </summary>
        Private GetToolTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetToolTabRecordIIOperationCompleted pairs with SetToolTabRecordIICompleted.
        ''' </summary>
        Private SetToolTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetOffsetTabRecordIIOperationCompleted pairs with GetOffsetTabRecordIICompleted.
        ''' </summary>
        Private GetOffsetTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetOffsetTabRecordIIOperationCompleted pairs with SetOffsetTabRecordIICompleted.
        ''' </summary>
        Private SetOffsetTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUserTabRecordIIOperationCompleted pairs with GetUserTabRecordIICompleted.
        ''' </summary>
        Private GetUserTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetUserTabRecordIIOperationCompleted pairs with SetUserTabRecordIICompleted.
        ''' </summary>
        Private SetUserTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetMagazineTabRecordIIOperationCompleted pairs with GetMagazineTabRecordIICompleted.
        ''' </summary>
        Private GetMagazineTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetMagazineTabRecordIIOperationCompleted pairs with SetMagazineTabRecordIICompleted.
        ''' </summary>
        Private SetMagazineTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPocketTabRecordIIOperationCompleted pairs with GetPocketTabRecordIICompleted.
        ''' </summary>
        Private GetPocketTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetPocketTabRecordIIOperationCompleted closes the six Get and Set pairs and pairs with
        ''' SetPocketTabRecordIICompleted.
        ''' </summary>
        Private SetPocketTabRecordIIOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SaveTablesOperationCompleted has no II suffix, unlike the table-record fields above. Its
        ''' event, SaveTablesCompleted, keeps the plural Tables.
        ''' </summary>
        Private SaveTablesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RestoreSingleTableOperationCompleted pairs with RestoreSingleTableCompleted. It is
        ''' separate from ResetSingleTableII, which differs both in its verb and in the II suffix.
        ''' </summary>
        Private RestoreSingleTableOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SaveSingleTableOperationCompleted pairs with SaveSingleTableCompleted and is distinct
        ''' from the plural SaveTables.
        ''' </summary>
        Private SaveSingleTableOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SaveBackupMemoryOperationCompleted pairs with SaveBackupMemoryCompleted.
        ''' RestoreBackupMemory, on the next declaration, is its separate counterpart.
        ''' </summary>
        Private SaveBackupMemoryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RestoreBackupMemoryOperationCompleted pairs with RestoreBackupMemoryCompleted and
        ''' RestoreBackupMemoryCompletedEventHandler.
        ''' </summary>
        Private RestoreBackupMemoryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolSearchOperationCompleted pairs with ToolSearchCompleted. It opens four search
        ''' variants that differ by the Life and Dir stems: ToolSearch, ToolSearchLife,
        ''' ToolSearchDir and ToolSearchLifeDir.
        ''' </summary>
        Private ToolSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolSearchLifeOperationCompleted pairs with ToolSearchLifeCompleted.
        ''' </summary>
        Private ToolSearchLifeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolSearchDirOperationCompleted pairs with ToolSearchDirCompleted.
        ''' </summary>
        Private ToolSearchDirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolSearchLifeDirOperationCompleted pairs with ToolSearchLifeDirCompleted. The stems run
        ''' Life and then Dir in both the field name and the event name.
        ''' </summary>
        Private ToolSearchLifeDirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolSameFamilyOperationCompleted pairs with ToolSameFamilyCompleted.
        ''' </summary>
        Private ToolSameFamilyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolLoadOperationCompleted pairs with ToolLoadCompleted. ToolUnload, on the next
        ''' declaration, has its own slot.
        ''' </summary>
        Private ToolLoadOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolUnloadOperationCompleted pairs with ToolUnloadCompleted.
        ''' </summary>
        Private ToolUnloadOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PocketSearchOperationCompleted pairs with PocketSearchCompleted. It opens three Pocket
        ''' fields, Search, Closest and Nearest, each with its own slot.
        ''' </summary>
        Private PocketSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PocketClosestOperationCompleted pairs with PocketClosestCompleted.
        ''' </summary>
        Private PocketClosestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PocketNearestOperationCompleted pairs with PocketNearestCompleted. Closest and Nearest
        ''' are separate names here and do not share a field or an event.
        ''' </summary>
        Private PocketNearestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ToolLifeOperationCompleted pairs with ToolLifeCompleted. It is a different slot from
        ''' ToolSearchLife.
        ''' </summary>
        Private ToolLifeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LoadTableFromFileOperationCompleted pairs with LoadTableFromFileCompleted and
        ''' LoadTableFromFileCompletedEventHandler.
        ''' </summary>
        Private LoadTableFromFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MagConfigurePocketsOperationCompleted pairs with MagConfigurePocketsCompleted. The Mag
        ''' prefix is kept as written in both names.
        ''' </summary>
        Private MagConfigurePocketsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The cycle, reset, hold and override operations each have their own field and event.
        ''' Completion of one of these does not share a callback with the others.
        ''' </summary>
        Private CycleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SyncroCycleOperationCompleted pairs with SyncroCycleCompleted, spelled Syncro in both
        ''' places.
        ''' </summary>
        Private SyncroCycleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ResetOperationCompleted pairs with ResetCompleted. This short name is separate from
        ''' ResetSingleTableII.
        ''' </summary>
        Private ResetOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' HoldOperationCompleted pairs with HoldCompleted and HoldCompletedEventHandler.
        ''' </summary>
        Private HoldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetFeedManOverOperationCompleted pairs with SetFeedManOverCompleted. It opens four
        ''' Set…Over fields: FeedMan, FeedRate, FeedRapid and SpeedRate.
        ''' </summary>
        Private SetFeedManOverOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetFeedRateOverOperationCompleted pairs with SetFeedRateOverCompleted.
        ''' </summary>
        Private SetFeedRateOverOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetFeedRapidOverOperationCompleted pairs with SetFeedRapidOverCompleted.
        ''' </summary>
        Private SetFeedRapidOverOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetSpeedRateOverOperationCompleted pairs with SetSpeedRateOverCompleted. It is the only
        ''' one of the four whose stem begins with Speed rather than Feed.
        ''' </summary>
        Private SetSpeedRateOverOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetManMovDirectionOperationCompleted pairs with SetManMovDirectionCompleted.
        ''' </summary>
        Private SetManMovDirectionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetVarJOGOperationCompleted pairs with GetVarJOGCompleted. The uppercase stems JOG, UAS,
        ''' RCM and CYCTIME keep their casing in the field, event and handler names.
        ''' </summary>
        Private GetVarJOGOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetVarJOGOperationCompleted pairs with SetVarJOGCompleted.
        ''' </summary>
        Private SetVarJOGOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetVarUASOperationCompleted pairs with SetVarUASCompleted. Unlike JOG, RCM and CYCTIME,
        ''' the UAS stem has only a Set field in this list, with no Get field beside it.
        ''' </summary>
        Private SetVarUASOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetVarRCMOperationCompleted pairs with GetVarRCMCompleted.
        ''' </summary>
        Private GetVarRCMOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetVarRCMOperationCompleted pairs with SetVarRCMCompleted.
        ''' </summary>
        Private SetVarRCMOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetVarCYCTIMEOperationCompleted pairs with GetVarCYCTIMECompleted.
        ''' </summary>
        Private GetVarCYCTIMEOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetVarCYCTIMEOperationCompleted pairs with SetVarCYCTIMECompleted.
        ''' </summary>
        Private SetVarCYCTIMEOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProcVarWordOperationCompleted pairs with GetProcVarWordCompleted. The ProcVar fields
        ''' use Get and Set, where the plain Var fields use Read and Write.
        ''' </summary>
        Private GetProcVarWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetProcVarWordOperationCompleted pairs with SetProcVarWordCompleted.
        ''' </summary>
        Private SetProcVarWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProcVarDoubleOperationCompleted pairs with GetProcVarDoubleCompleted.
        ''' </summary>
        Private GetProcVarDoubleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetProcVarDoubleOperationCompleted pairs with SetProcVarDoubleCompleted.
        ''' </summary>
        Private SetProcVarDoubleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetMdiStringOperationCompleted pairs with SetMdiStringCompleted and
        ''' SetMdiStringCompletedEventHandler.
        ''' </summary>
        Private SetMdiStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetProcessModeOperationCompleted pairs with SetProcessModeCompleted.
        ''' </summary>
        Private SetProcessModeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SelectProcessOperationCompleted pairs with SelectProcessCompleted. GetSelectedProcess is
        ''' a separate slot, so assigning one leaves the other as it was.
        ''' </summary>
        Private SelectProcessOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSelectedProcessOperationCompleted pairs with GetSelectedProcessCompleted.
        ''' </summary>
        Private GetSelectedProcessOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SelectProcAxisOperationCompleted pairs with SelectProcAxisCompleted.
        ''' </summary>
        Private SelectProcAxisOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SelectPartProgramOperationCompleted pairs with SelectPartProgramCompleted.
        ''' SelectPartProgramFromDrive is a separate field with a longer stem.
        ''' </summary>
        Private SelectPartProgramOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SelectPartProgramFromDriveOperationCompleted pairs with
        ''' SelectPartProgramFromDriveCompleted.
        ''' </summary>
        Private SelectPartProgramFromDriveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetActivePartProgramOperationCompleted pairs with GetActivePartProgramCompleted. It is
        ''' distinct from the FullPath variant that follows.
        ''' </summary>
        Private GetActivePartProgramOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetActivePartProgramFullPathOperationCompleted pairs with
        ''' GetActivePartProgramFullPathCompleted.
        ''' </summary>
        Private GetActivePartProgramFullPathOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPartProgramLinesOperationCompleted pairs with GetPartProgramLinesCompleted and
        ''' GetPartProgramLinesCompletedEventHandler.
        ''' </summary>
        Private GetPartProgramLinesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAxOriginNumOperationCompleted pairs with GetAxOriginNumCompleted. Its stem uses Ax,
        ''' while GetAxesPosition uses Axes, so a search on one spelling misses the other.
        ''' </summary>
        Private GetAxOriginNumOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAxesPositionOperationCompleted pairs with GetAxesPositionCompleted.
        ''' </summary>
        Private GetAxesPositionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The numeric suffixes in GetNcInfo1 and GetNcInfo2 belong to the names. They must stay
        ''' identical here and in the matching event names.
        ''' </summary>
        Private GetNcInfo1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetNcInfo2OperationCompleted pairs with GetNcInfo2Completed and
        ''' GetNcInfo2CompletedEventHandler.
        ''' </summary>
        Private GetNcInfo2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetToolNamesOperationCompleted pairs with GetToolNamesCompleted.
        ''' </summary>
        Private GetToolNamesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProcessStatusOperationCompleted pairs with GetProcessStatusCompleted.
        ''' </summary>
        Private GetProcessStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetBlkNumOperationCompleted pairs with GetBlkNumCompleted.
        ''' </summary>
        Private GetBlkNumOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadErrMsgOperationCompleted pairs with ReadErrMsgCompleted. Its stem is abbreviated
        ''' Err, while ReadHistoryErrorMsg and ReadCurrentErrorMsg spell out Error.
        ''' </summary>
        Private ReadErrMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadPartProgramMsgOperationCompleted pairs with ReadPartProgramMsgCompleted.
        ''' </summary>
        Private ReadPartProgramMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetGCodeOperationCompleted pairs with GetGCodeCompleted. GetMCode, on the next
        ''' declaration, is its separate sibling.
        ''' </summary>
        Private GetGCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetMCodeOperationCompleted pairs with GetMCodeCompleted.
        ''' </summary>
        Private GetMCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SkipPProgBlockOperationCompleted pairs with SkipPProgBlockCompleted, with the double P
        ''' kept in both names.
        ''' </summary>
        Private SkipPProgBlockOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Ese, EseEx and Exe are three separate operations, each with its own field and event.
        ''' Their similar spelling does not make them aliases of one another.
        ''' </summary>
        Private EseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' EseExOperationCompleted pairs with EseExCompleted and EseExCompletedEventHandler.
        ''' </summary>
        Private EseExOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ExeOperationCompleted pairs with ExeCompleted and ExeCompletedEventHandler.
        ''' </summary>
        Private ExeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AxesRefOperationCompleted pairs with AxesRefCompleted.
        ''' </summary>
        Private AxesRefOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Dnc operations each report completion separately. A handler for one of these events
        ''' receives no notice about the others.
        ''' </summary>
        Private DncInitOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DncDataOperationCompleted pairs with DncDataCompleted.
        ''' </summary>
        Private DncDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DncEofOperationCompleted pairs with DncEofCompleted.
        ''' </summary>
        Private DncEofOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DncStopOperationCompleted pairs with DncStopCompleted and closes the four Dnc fields:
        ''' Init, Data, Eof and Stop.
        ''' </summary>
        Private DncStopOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAxesInfo3 is declared with no GetAxesInfo1 or GetAxesInfo2 in this list. The suffix
        ''' is part of the name and not a count.
        ''' </summary>
        Private GetAxesInfo3OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCodeNumberOperationCompleted pairs with GetCodeNumberCompleted.
        ''' </summary>
        Private GetCodeNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetOptionsOperationCompleted pairs with GetOptionsCompleted.
        ''' </summary>
        Private GetOptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDateTimeOperationCompleted pairs with GetDateTimeCompleted. SetDateTime follows as a
        ''' separate slot.
        ''' </summary>
        Private GetDateTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetDateTimeOperationCompleted pairs with SetDateTimeCompleted.
        ''' </summary>
        Private SetDateTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialNumberOperationCompleted pairs with GetSerialNumberCompleted.
        ''' </summary>
        Private GetSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PutFileOperationCompleted pairs with PutFileCompleted. The file fields come as two Put
        ''' and Get pairs, one plain and one Binary.
        ''' </summary>
        Private PutFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetFileOperationCompleted pairs with GetFileCompleted.
        ''' </summary>
        Private GetFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PutBinaryFileOperationCompleted pairs with PutBinaryFileCompleted. It is separate from
        ''' the plain PutFile slot.
        ''' </summary>
        Private PutBinaryFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetBinaryFileOperationCompleted pairs with GetBinaryFileCompleted.
        ''' </summary>
        Private GetBinaryFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The LogFS operations each have their own completion field. FindFirst, FindNext and
        ''' FindClose, like OpenFile and CloseFile, complete independently of one another here.
        ''' </summary>
        Private LogFSSetSecurityLevelOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetSecurityLevelOperationCompleted pairs with LogFSGetSecurityLevelCompleted as the
        ''' Get half of the security-level pair.
        ''' </summary>
        Private LogFSGetSecurityLevelOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSLongFileNamesOperationCompleted pairs with LogFSLongFileNamesCompleted.
        ''' </summary>
        Private LogFSLongFileNamesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetNumDriveOperationCompleted pairs with LogFSGetNumDriveCompleted.
        ''' </summary>
        Private LogFSGetNumDriveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetDriveListOperationCompleted pairs with LogFSGetDriveListCompleted. The Hidden
        ''' variant that follows has its own slot.
        ''' </summary>
        Private LogFSGetDriveListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetHiddenDriveListOperationCompleted pairs with LogFSGetHiddenDriveListCompleted.
        ''' </summary>
        Private LogFSGetHiddenDriveListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetDrivePathOperationCompleted pairs with LogFSGetDrivePathCompleted.
        ''' </summary>
        Private LogFSGetDrivePathOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSAddDriveOperationCompleted pairs with LogFSAddDriveCompleted. LogFSRemoveDrive is
        ''' its separate counterpart.
        ''' </summary>
        Private LogFSAddDriveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSRemoveDriveOperationCompleted pairs with LogFSRemoveDriveCompleted.
        ''' </summary>
        Private LogFSRemoveDriveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSReloadDriveListOperationCompleted pairs with LogFSReloadDriveListCompleted.
        ''' </summary>
        Private LogFSReloadDriveListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSCreateDirOperationCompleted pairs with LogFSCreateDirCompleted. LogFSRemoveDir
        ''' further down is its counterpart.
        ''' </summary>
        Private LogFSCreateDirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSCreateFileOperationCompleted pairs with LogFSCreateFileCompleted.
        ''' </summary>
        Private LogFSCreateFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetFileSizeOperationCompleted pairs with LogFSGetFileSizeCompleted.
        ''' </summary>
        Private LogFSGetFileSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetFileAttribOperationCompleted pairs with LogFSGetFileAttribCompleted. It opens
        ''' three attribute fields, Get, Set and Change, each with its own slot.
        ''' </summary>
        Private LogFSGetFileAttribOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSSetFileAttribOperationCompleted pairs with LogFSSetFileAttribCompleted.
        ''' </summary>
        Private LogFSSetFileAttribOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSChangeFileAttribOperationCompleted pairs with LogFSChangeFileAttribCompleted. It is
        ''' distinct from the Set variant just above.
        ''' </summary>
        Private LogFSChangeFileAttribOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSFindFirstOperationCompleted pairs with LogFSFindFirstCompleted.
        ''' </summary>
        Private LogFSFindFirstOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSFindNextOperationCompleted pairs with LogFSFindNextCompleted.
        ''' </summary>
        Private LogFSFindNextOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSFindCloseOperationCompleted pairs with LogFSFindCloseCompleted.
        ''' </summary>
        Private LogFSFindCloseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSRemoveFileOperationCompleted pairs with LogFSRemoveFileCompleted.
        ''' </summary>
        Private LogFSRemoveFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSRemoveDirOperationCompleted pairs with LogFSRemoveDirCompleted.
        ''' </summary>
        Private LogFSRemoveDirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSRenameOperationCompleted pairs with LogFSRenameCompleted.
        ''' </summary>
        Private LogFSRenameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSCopyFileOperationCompleted pairs with LogFSCopyFileCompleted.
        ''' </summary>
        Private LogFSCopyFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSGetInfoOperationCompleted pairs with LogFSGetInfoCompleted.
        ''' </summary>
        Private LogFSGetInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSOpenFileOperationCompleted pairs with LogFSOpenFileCompleted and
        ''' LogFSOpenFileCompletedEventHandler.
        ''' </summary>
        Private LogFSOpenFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSCloseFileOperationCompleted pairs with LogFSCloseFileCompleted.
        ''' </summary>
        Private LogFSCloseFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSysTickOperationCompleted pairs with GetSysTickCompleted.
        ''' </summary>
        Private GetSysTickOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProcessConfNumOperationCompleted pairs with GetProcessConfNumCompleted.
        ''' </summary>
        Private GetProcessConfNumOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CheckHistoryOperationCompleted pairs with CheckHistoryCompleted. The four ReadHistory
        ''' fields follow it, each with its own slot.
        ''' </summary>
        Private CheckHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadHistoryEmergMsgOperationCompleted pairs with ReadHistoryEmergMsgCompleted. The
        ''' History run goes Emerg, Error, Log, Anomaly.
        ''' </summary>
        Private ReadHistoryEmergMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadHistoryErrorMsgOperationCompleted pairs with ReadHistoryErrorMsgCompleted.
        ''' </summary>
        Private ReadHistoryErrorMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadHistoryLogMsgOperationCompleted pairs with ReadHistoryLogMsgCompleted. Log appears
        ''' only in the History run, not among the ReadCurrent fields.
        ''' </summary>
        Private ReadHistoryLogMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadHistoryAnomalyMsgOperationCompleted pairs with ReadHistoryAnomalyMsgCompleted.
        ''' </summary>
        Private ReadHistoryAnomalyMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadCurrentErrorMsgOperationCompleted pairs with ReadCurrentErrorMsgCompleted. The three
        ''' ReadCurrent fields run Error, Emerg, Anomaly, an order that differs from the History
        ''' run.
        ''' </summary>
        Private ReadCurrentErrorMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadCurrentEmergMsgOperationCompleted pairs with ReadCurrentEmergMsgCompleted.
        ''' </summary>
        Private ReadCurrentEmergMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadCurrentAnomalyMsgOperationCompleted pairs with ReadCurrentAnomalyMsgCompleted.
        ''' </summary>
        Private ReadCurrentAnomalyMsgOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPTechSizesOperationCompleted pairs with GetPTechSizesCompleted. LoadPTech, on the
        ''' next declaration, has its own slot.
        ''' </summary>
        Private GetPTechSizesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LoadPTechOperationCompleted pairs with LoadPTechCompleted.
        ''' </summary>
        Private LoadPTechOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetMarkerInfoOperationCompleted pairs with GetMarkerInfoCompleted.
        ''' </summary>
        Private GetMarkerInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ManagePartProgramOperationCompleted pairs with ManagePartProgramCompleted.
        ''' </summary>
        Private ManagePartProgramOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSWriteRecordOperationCompleted pairs with LogFSWriteRecordCompleted. It sits apart
        ''' from the main LogFS block but follows the same LogFS naming, so a search by that prefix
        ''' finds it.
        ''' </summary>
        Private LogFSWriteRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogFSReadRecordOperationCompleted pairs with LogFSReadRecordCompleted as the read half
        ''' of the record pair.
        ''' </summary>
        Private LogFSReadRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReadRemapDefinitionsOperationCompleted pairs with ReadRemapDefinitionsCompleted.
        ''' WriteRemapDefinitions follows as its counterpart.
        ''' </summary>
        Private ReadRemapDefinitionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteRemapDefinitionsOperationCompleted pairs with WriteRemapDefinitionsCompleted.
        ''' </summary>
        Private WriteRemapDefinitionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetServoParOperationCompleted pairs with GetServoParCompleted. SetServoPar follows as a
        ''' separate slot.
        ''' </summary>
        Private GetServoParOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetServoParOperationCompleted pairs with SetServoParCompleted.
        ''' </summary>
        Private SetServoParOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCNCRegKeyOperationCompleted pairs with GetCNCRegKeyCompleted, with CNC in uppercase
        ''' in both names.
        ''' </summary>
        Private GetCNCRegKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSecurityDataOperationCompleted pairs with GetSecurityDataCompleted. SetSecurityData,
        ''' on the next declaration, has its own slot.
        ''' </summary>
        Private GetSecurityDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetSecurityDataOperationCompleted pairs with SetSecurityDataCompleted.
        ''' </summary>
        Private SetSecurityDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetIpAddressOperationCompleted pairs with SetIpAddressCompleted. It has only a Set field
        ''' in this list.
        ''' </summary>
        Private SetIpAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProcInInputOperationCompleted pairs with GetProcInInputCompleted.
        ''' </summary>
        Private GetProcInInputOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SndProcInpDataOperationCompleted pairs with SndProcInpDataCompleted. Its stems are
        ''' spelled Snd and Inp, unlike GetProcInInput, so the two names share no common stem for
        ''' searching.
        ''' </summary>
        Private SndProcInpDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPartProgramLinesEx and SetMdiStringEx sit beside GetPartProgramLines and SetMdiString
        ''' as distinct operations with their own fields. Neither replaces the other.
        ''' </summary>
        Private GetPartProgramLinesExOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetMdiStringExOperationCompleted pairs with SetMdiStringExCompleted and
        ''' SetMdiStringExCompletedEventHandler.
        ''' </summary>
        Private SetMdiStringExOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExpireDataOperationCompleted pairs with GetExpireDataCompleted.
        ''' </summary>
        Private GetExpireDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetRemainingTimeOperationCompleted pairs with GetRemainingTimeCompleted.
        ''' </summary>
        Private GetRemainingTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GenerateUserKeyOperationCompleted pairs with GenerateUserKeyCompleted.
        ''' </summary>
        Private GenerateUserKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WriteActivationKeyOperationCompleted pairs with WriteActivationKeyCompleted.
        ''' </summary>
        Private WriteActivationKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAvailableCustomEventsOperationCompleted pairs with GetAvailableCustomEventsCompleted.
        ''' Despite the word Events in its name, it is a callback slot like the rest and not an
        ''' event declaration.
        ''' </summary>
        Private GetAvailableCustomEventsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each Mon operation completes through its own callback field and event. The order in
        ''' which they finish follows the service's replies, not the order of these declarations.
        ''' </summary>
        Private MonOpenChannelOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MonCloseChannelOperationCompleted pairs with MonCloseChannelCompleted as the counterpart
        ''' of MonOpenChannel.
        ''' </summary>
        Private MonCloseChannelOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MonAddVariableOperationCompleted pairs with MonAddVariableCompleted. MonDeleteVariable,
        ''' on the next declaration, is its separate counterpart.
        ''' </summary>
        Private MonAddVariableOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MonDeleteVariableOperationCompleted pairs with MonDeleteVariableCompleted and
        ''' MonDeleteVariableCompletedEventHandler. It is the last SendOrPostCallback field declared
        ''' before the Boolean flag and the event list.
        ''' </summary>
        Private MonDeleteVariableOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This Boolean is not one of the per-operation callbacks. It starts as False, because a
        ''' Boolean field is zero-initialized, and nothing in this part assigns it, so any change
        ''' comes from another part of the Partial class.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Event BootPhaseEnquiryCompleted As BootPhaseEnquiryCompletedEventHandler
        
        '''<remarks/>
        Public Event BootRebootCompleted As BootRebootCompletedEventHandler
        
        '''<remarks/>
        Public Event BootShutDownCompleted As BootShutDownCompletedEventHandler
        
        '''<remarks/>
        Public Event BootModeCompleted As BootModeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetHWKeyCompleted As GetHWKeyCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadVarWordCompleted As ReadVarWordCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadVarDoubleCompleted As ReadVarDoubleCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteVarWordCompleted As WriteVarWordCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteVarWordBitCompleted As WriteVarWordBitCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteVarDoubleCompleted As WriteVarDoubleCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadVarTextCompleted As ReadVarTextCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteVarTextCompleted As WriteVarTextCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarBoolCompleted As ReadNamedVarBoolCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarByteCompleted As ReadNamedVarByteCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarShortCompleted As ReadNamedVarShortCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarWordCompleted As ReadNamedVarWordCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarLongCompleted As ReadNamedVarLongCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarDwordCompleted As ReadNamedVarDwordCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarDoubleCompleted As ReadNamedVarDoubleCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadNamedVarStringCompleted As ReadNamedVarStringCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarBoolCompleted As WriteNamedVarBoolCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarByteCompleted As WriteNamedVarByteCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarShortCompleted As WriteNamedVarShortCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarWordCompleted As WriteNamedVarWordCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarLongCompleted As WriteNamedVarLongCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarDwordCompleted As WriteNamedVarDwordCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarDoubleCompleted As WriteNamedVarDoubleCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteNamedVarStringCompleted As WriteNamedVarStringCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadWarningMsgCompleted As ReadWarningMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ResetSingleTableIICompleted As ResetSingleTableIICompletedEventHandler
        
        '''<remarks/>
        Public Event LockTableIICompleted As LockTableIICompletedEventHandler
        
        '''<remarks/>
        Public Event UnLockTableIICompleted As UnLockTableIICompletedEventHandler
        
        '''<remarks/>
        Public Event GetOriginTabRecordIICompleted As GetOriginTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SetOriginTabRecordIICompleted As SetOriginTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event GetToolTabRecordIICompleted As GetToolTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SetToolTabRecordIICompleted As SetToolTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event GetOffsetTabRecordIICompleted As GetOffsetTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SetOffsetTabRecordIICompleted As SetOffsetTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserTabRecordIICompleted As GetUserTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SetUserTabRecordIICompleted As SetUserTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event GetMagazineTabRecordIICompleted As GetMagazineTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SetMagazineTabRecordIICompleted As SetMagazineTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event GetPocketTabRecordIICompleted As GetPocketTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SetPocketTabRecordIICompleted As SetPocketTabRecordIICompletedEventHandler
        
        '''<remarks/>
        Public Event SaveTablesCompleted As SaveTablesCompletedEventHandler
        
        '''<remarks/>
        Public Event RestoreSingleTableCompleted As RestoreSingleTableCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveSingleTableCompleted As SaveSingleTableCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveBackupMemoryCompleted As SaveBackupMemoryCompletedEventHandler
        
        '''<remarks/>
        Public Event RestoreBackupMemoryCompleted As RestoreBackupMemoryCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolSearchCompleted As ToolSearchCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolSearchLifeCompleted As ToolSearchLifeCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolSearchDirCompleted As ToolSearchDirCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolSearchLifeDirCompleted As ToolSearchLifeDirCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolSameFamilyCompleted As ToolSameFamilyCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolLoadCompleted As ToolLoadCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolUnloadCompleted As ToolUnloadCompletedEventHandler
        
        '''<remarks/>
        Public Event PocketSearchCompleted As PocketSearchCompletedEventHandler
        
        '''<remarks/>
        Public Event PocketClosestCompleted As PocketClosestCompletedEventHandler
        
        '''<remarks/>
        Public Event PocketNearestCompleted As PocketNearestCompletedEventHandler
        
        '''<remarks/>
        Public Event ToolLifeCompleted As ToolLifeCompletedEventHandler
        
        '''<remarks/>
        Public Event LoadTableFromFileCompleted As LoadTableFromFileCompletedEventHandler
        
        '''<remarks/>
        Public Event MagConfigurePocketsCompleted As MagConfigurePocketsCompletedEventHandler
        
        '''<remarks/>
        Public Event CycleCompleted As CycleCompletedEventHandler
        
        '''<remarks/>
        Public Event SyncroCycleCompleted As SyncroCycleCompletedEventHandler
        
        '''<remarks/>
        Public Event ResetCompleted As ResetCompletedEventHandler
        
        '''<remarks/>
        Public Event HoldCompleted As HoldCompletedEventHandler
        
        '''<remarks/>
        Public Event SetFeedManOverCompleted As SetFeedManOverCompletedEventHandler
        
        '''<remarks/>
        Public Event SetFeedRateOverCompleted As SetFeedRateOverCompletedEventHandler
        
        '''<remarks/>
        Public Event SetFeedRapidOverCompleted As SetFeedRapidOverCompletedEventHandler
        
        '''<remarks/>
        Public Event SetSpeedRateOverCompleted As SetSpeedRateOverCompletedEventHandler
        
        '''<remarks/>
        Public Event SetManMovDirectionCompleted As SetManMovDirectionCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVarJOGCompleted As GetVarJOGCompletedEventHandler
        
        '''<remarks/>
        Public Event SetVarJOGCompleted As SetVarJOGCompletedEventHandler
        
        '''<remarks/>
        Public Event SetVarUASCompleted As SetVarUASCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVarRCMCompleted As GetVarRCMCompletedEventHandler
        
        '''<remarks/>
        Public Event SetVarRCMCompleted As SetVarRCMCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVarCYCTIMECompleted As GetVarCYCTIMECompletedEventHandler
        
        '''<remarks/>
        Public Event SetVarCYCTIMECompleted As SetVarCYCTIMECompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcVarWordCompleted As GetProcVarWordCompletedEventHandler
        
        '''<remarks/>
        Public Event SetProcVarWordCompleted As SetProcVarWordCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcVarDoubleCompleted As GetProcVarDoubleCompletedEventHandler
        
        '''<remarks/>
        Public Event SetProcVarDoubleCompleted As SetProcVarDoubleCompletedEventHandler
        
        '''<remarks/>
        Public Event SetMdiStringCompleted As SetMdiStringCompletedEventHandler
        
        '''<remarks/>
        Public Event SetProcessModeCompleted As SetProcessModeCompletedEventHandler
        
        '''<remarks/>
        Public Event SelectProcessCompleted As SelectProcessCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSelectedProcessCompleted As GetSelectedProcessCompletedEventHandler
        
        '''<remarks/>
        Public Event SelectProcAxisCompleted As SelectProcAxisCompletedEventHandler
        
        '''<remarks/>
        Public Event SelectPartProgramCompleted As SelectPartProgramCompletedEventHandler
        
        '''<remarks/>
        Public Event SelectPartProgramFromDriveCompleted As SelectPartProgramFromDriveCompletedEventHandler
        
        '''<remarks/>
        Public Event GetActivePartProgramCompleted As GetActivePartProgramCompletedEventHandler
        
        '''<remarks/>
        Public Event GetActivePartProgramFullPathCompleted As GetActivePartProgramFullPathCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPartProgramLinesCompleted As GetPartProgramLinesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAxOriginNumCompleted As GetAxOriginNumCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAxesPositionCompleted As GetAxesPositionCompletedEventHandler
        
        '''<remarks/>
        Public Event GetNcInfo1Completed As GetNcInfo1CompletedEventHandler
        
        '''<remarks/>
        Public Event GetNcInfo2Completed As GetNcInfo2CompletedEventHandler
        
        '''<remarks/>
        Public Event GetToolNamesCompleted As GetToolNamesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcessStatusCompleted As GetProcessStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GetBlkNumCompleted As GetBlkNumCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadErrMsgCompleted As ReadErrMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadPartProgramMsgCompleted As ReadPartProgramMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event GetGCodeCompleted As GetGCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMCodeCompleted As GetMCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event SkipPProgBlockCompleted As SkipPProgBlockCompletedEventHandler
        
        '''<remarks/>
        Public Event EseCompleted As EseCompletedEventHandler
        
        '''<remarks/>
        Public Event EseExCompleted As EseExCompletedEventHandler
        
        '''<remarks/>
        Public Event ExeCompleted As ExeCompletedEventHandler
        
        '''<remarks/>
        Public Event AxesRefCompleted As AxesRefCompletedEventHandler
        
        '''<remarks/>
        Public Event DncInitCompleted As DncInitCompletedEventHandler
        
        '''<remarks/>
        Public Event DncDataCompleted As DncDataCompletedEventHandler
        
        '''<remarks/>
        Public Event DncEofCompleted As DncEofCompletedEventHandler
        
        '''<remarks/>
        Public Event DncStopCompleted As DncStopCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAxesInfo3Completed As GetAxesInfo3CompletedEventHandler
        
        '''<remarks/>
        Public Event GetCodeNumberCompleted As GetCodeNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event GetOptionsCompleted As GetOptionsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDateTimeCompleted As GetDateTimeCompletedEventHandler
        
        '''<remarks/>
        Public Event SetDateTimeCompleted As SetDateTimeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSerialNumberCompleted As GetSerialNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event PutFileCompleted As PutFileCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFileCompleted As GetFileCompletedEventHandler
        
        '''<remarks/>
        Public Event PutBinaryFileCompleted As PutBinaryFileCompletedEventHandler
        
        '''<remarks/>
        Public Event GetBinaryFileCompleted As GetBinaryFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSSetSecurityLevelCompleted As LogFSSetSecurityLevelCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetSecurityLevelCompleted As LogFSGetSecurityLevelCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSLongFileNamesCompleted As LogFSLongFileNamesCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetNumDriveCompleted As LogFSGetNumDriveCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetDriveListCompleted As LogFSGetDriveListCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetHiddenDriveListCompleted As LogFSGetHiddenDriveListCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetDrivePathCompleted As LogFSGetDrivePathCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSAddDriveCompleted As LogFSAddDriveCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSRemoveDriveCompleted As LogFSRemoveDriveCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSReloadDriveListCompleted As LogFSReloadDriveListCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSCreateDirCompleted As LogFSCreateDirCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSCreateFileCompleted As LogFSCreateFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetFileSizeCompleted As LogFSGetFileSizeCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetFileAttribCompleted As LogFSGetFileAttribCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSSetFileAttribCompleted As LogFSSetFileAttribCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSChangeFileAttribCompleted As LogFSChangeFileAttribCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSFindFirstCompleted As LogFSFindFirstCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSFindNextCompleted As LogFSFindNextCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSFindCloseCompleted As LogFSFindCloseCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSRemoveFileCompleted As LogFSRemoveFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSRemoveDirCompleted As LogFSRemoveDirCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSRenameCompleted As LogFSRenameCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSCopyFileCompleted As LogFSCopyFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSGetInfoCompleted As LogFSGetInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSOpenFileCompleted As LogFSOpenFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSCloseFileCompleted As LogFSCloseFileCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSysTickCompleted As GetSysTickCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcessConfNumCompleted As GetProcessConfNumCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckHistoryCompleted As CheckHistoryCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadHistoryEmergMsgCompleted As ReadHistoryEmergMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadHistoryErrorMsgCompleted As ReadHistoryErrorMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadHistoryLogMsgCompleted As ReadHistoryLogMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadHistoryAnomalyMsgCompleted As ReadHistoryAnomalyMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadCurrentErrorMsgCompleted As ReadCurrentErrorMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadCurrentEmergMsgCompleted As ReadCurrentEmergMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadCurrentAnomalyMsgCompleted As ReadCurrentAnomalyMsgCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPTechSizesCompleted As GetPTechSizesCompletedEventHandler
        
        '''<remarks/>
        Public Event LoadPTechCompleted As LoadPTechCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMarkerInfoCompleted As GetMarkerInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event ManagePartProgramCompleted As ManagePartProgramCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSWriteRecordCompleted As LogFSWriteRecordCompletedEventHandler
        
        '''<remarks/>
        Public Event LogFSReadRecordCompleted As LogFSReadRecordCompletedEventHandler
        
        '''<remarks/>
        Public Event ReadRemapDefinitionsCompleted As ReadRemapDefinitionsCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteRemapDefinitionsCompleted As WriteRemapDefinitionsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetServoParCompleted As GetServoParCompletedEventHandler
        
        '''<remarks/>
        Public Event SetServoParCompleted As SetServoParCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCNCRegKeyCompleted As GetCNCRegKeyCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSecurityDataCompleted As GetSecurityDataCompletedEventHandler
        
        '''<remarks/>
        Public Event SetSecurityDataCompleted As SetSecurityDataCompletedEventHandler
        
        '''<remarks/>
        Public Event SetIpAddressCompleted As SetIpAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcInInputCompleted As GetProcInInputCompletedEventHandler
        
        '''<remarks/>
        Public Event SndProcInpDataCompleted As SndProcInpDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPartProgramLinesExCompleted As GetPartProgramLinesExCompletedEventHandler
        
        '''<remarks/>
        Public Event SetMdiStringExCompleted As SetMdiStringExCompletedEventHandler
        
        '''<remarks/>
        Public Event GetExpireDataCompleted As GetExpireDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRemainingTimeCompleted As GetRemainingTimeCompletedEventHandler
        
        '''<remarks/>
        Public Event GenerateUserKeyCompleted As GenerateUserKeyCompletedEventHandler
        
        '''<remarks/>
        Public Event WriteActivationKeyCompleted As WriteActivationKeyCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAvailableCustomEventsCompleted As GetAvailableCustomEventsCompletedEventHandler
        
        '''<remarks/>
        Public Event MonOpenChannelCompleted As MonOpenChannelCompletedEventHandler
        
        '''<remarks/>
        Public Event MonCloseChannelCompleted As MonCloseChannelCompletedEventHandler
        
        '''<remarks/>
        Public Event MonAddVariableCompleted As MonAddVariableCompletedEventHandler
        
        '''<remarks/>
        Public Event MonDeleteVariableCompleted As MonDeleteVariableCompletedEventHandler
        
    End Class
    
End Namespace
