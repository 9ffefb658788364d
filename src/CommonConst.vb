''' <summary>
''' 共通定数。Imports REMS.CommonConst で、また CommonConst. を付けて参照される。
''' CommonMdl に同じ意味の定数がある値は、その定数から取る。
''' </summary>
Public Module CommonConst

    '   削除フラグ：有効（未削除）
    Public Const DFG_EFFECTIVE As Integer = intDfgUnDelete

    '   入金対象 M_KBN KBN_KIND = 57（セルの値と文字列で比べるため整数の定数）
    Public Const NYUKIN_TARGET_1 As Integer = 1                              '1:処理済（マッチング一覧から外れる）
    ''' <summary>
    ''' 2 and 4 are taken from CommonMdl while 1 is a literal, so only 2 and 4 follow changes there.
    ''' </summary>
    Public Const NYUKIN_TARGET_2 As Integer = intNyukinTarget_NonTarget     '2:対象外
    Public Const NYUKIN_TARGET_4 As Integer = intNyukinTarget_Target        '4:対象

    '   個別請求の請求書発行（repSeikyu の帳票パラメータ）
    Public Const reportKeiyakushaSeikyu As Integer = repKbn_Pay             '帳票区分：振込（口座情報を出力）
    ''' <summary>
    ''' PatternNormal takes its value from the CommonMdl output-unit constant for requests.
    ''' </summary>
    Public Const PatternNormal As Integer = repOutPutUnit_Keiyaku           '出力単位：請求ID
    ''' <summary>
    ''' The four values from here down are literal positions and counts that must match the layout
    ''' of the transfer report the comments name.
    ''' </summary>
    Public Const SeikyuItem2KaibanWari As Integer = 25                      '空行指定位置（振込テンプレート）
    Public Const SeikyuItem2NeteWari As Integer = 27                        'ヘッダー指定位置
    Public Const SeikyuItem2Soko As Integer = 28                            '先頭行位置
    Public Const SeikyuItem2Parking As Integer = 11                         '１レポート出力行数
    Public Const EigyoKbnKanri As Integer = intSakuseiMotoFunc_KYS          '作成元機能：個別請求
    ''' <summary>
    ''' CommonMdl.Proc.Seikyu is declared as 1 at the bottom of this file, so this constant is 1.
    ''' </summary>
    Public Const Load_Pattern_DataGridView As Integer = CommonMdl.Proc.Seikyu '作成元：契約者の請求

    '   処理結果（0:正常、9:異常）
    Public Const FNC_OK As Integer = resNormal
    ''' <summary>
    ''' FNC_OK and FNC_NG come from resNormal and resError, so these codes follow those constants.
    ''' </summary>
    Public Const FNC_NG As Integer = resError

    '   操作ログ区分
    Public Const GAMEN_ID_0 As Integer = intLogKind_Info
    ''' <summary>
    ''' GAMEN_ID_0 and PG_CATEGORY_00_SEARCH both equal intLogKind_Info, so the two cannot be told
    ''' apart by value.
    ''' </summary>
    Public Const PG_CATEGORY_00_SEARCH As Integer = intLogKind_Info

    '   削除フラグ：有効（未削除）
    Public Const DFG_VALUE_0 As Integer = intDfgUnDelete

    '   M_KBN KBN_KIND
    Public Const KBN_KIND_4 As Integer = intKbnKind_OwnClassCD             '4:オーナー区分
    Public Const KBN_KIND_24 As Integer = intKbnKind_KouzaKIND             '24:口座種別
    Public Const KBN_KIND_31 As Integer = intKbnKind_KanriKeitai           '31:管理形態

    '   送金明細の作成元区分（SAKUSEI_MOTO_KBN）
    Public Const SAKUSEI_MOTO_KBN_0 As Integer = intSakuseimoto_Auto       '0:自動生成
    Public Const SAKUSEI_MOTO_KBN_1 As Integer = intSakuseimoto_Seikyu     '1:請求
    Public Const SAKUSEI_MOTO_KBN_2 As Integer = intSakuseimoto_Koujyo     '2:控除
    Public Const SAKUSEI_MOTO_KBN_3 As Integer = intSakuseimoto_Harai      '3:支払

    '   消費税区分
    Public Const TAX_KBN_2 As Integer = intTaxKbn_Tax                      '2:課税
    Public Const TAX_KBN_3 As Integer = intTaxKbn_TaxInput                 '3:課税(内税)

    '   空文字
    Public Const str_empty As String = ""

    '   処理種別
    Public Enum ProcType
        ''' <summary>
        ''' ProcType has only the insert mode.
        ''' </summary>
        INSERT = intModeIns
    End Enum

    '   送金完了区分 M_KBN KBN_KIND = 40（画面の値と文字列で比べるため整数の定数）
    Public NotInheritable Class Sokin_End_Flg
        ''' <summary>
        ''' Each member is a Const Integer in a class rather than an enum member, so it compares
        ''' with plain integers without a cast, for example Sokin_End_Flg.RECEIVED.
        ''' </summary>
        Public Const RECEIVED As Integer = intSokinEndFlg_Sakuseichu       '1:作成中
        Public Const CONFIRMED As Integer = intSokinEndFlg_Sakuseizumi     '2:作成済
        Public Const SEND As Integer = intSokinEndFlg_Iraichu              '3:依頼中
        Public Const FIXED As Integer = intSokinEndFlg_Sokinzumi           '9:送金済
    End Class

    '   操作ログ区分
    Public Enum Status_Code
        ''' <summary>
        ''' Status_Code, OpeMode and OPELOG_STARTEND_KBN reuse the same two log-kind constants under
        ''' different names.
        ''' </summary>
        SUCCESS = intLogKind_Info
    End Enum

    '   処理モード
    Public Enum Mode_ACT
        MODE_INS = intModeIns
        MODE_UPD = intModeUpd
        MODE_DEL = intModeDel
    End Enum

    '   操作ログ区分
    Public Enum OpeMode
        Start = intLogKind_Info
        Failed = intLogKind_Err
    End Enum

    '   操作ログ区分
    Public Enum OPELOG_STARTEND_KBN
        START = intLogKind_Info
        ''' <summary>
        ''' END is bracketed because it is a VB keyword; it carries the error log kind, not a
        ''' separate end value.
        ''' </summary>
        [END] = intLogKind_Err      '異常終了
    End Enum

End Module

#Region "操作ログ区分（CreateOperationLog の intLOG_KIND）"
''' <summary>
''' The enums from here on sit outside the module and are used by their own names; many of them are
''' aliases of intLogKind_Info and intLogKind_Err.
''' </summary>
Public Enum LogKind
    Process = intLogKind_Info
    Err = intLogKind_Err
End Enum

Public Enum LogType
    LOG_INFO = intLogKind_Info
    LOG_ERROR = intLogKind_Err
End Enum

''' <summary>
''' System.LogLevel（Friend）より先に見つかるように REMS 名前空間に置く
''' </summary>
Public Enum LogLevel
    Info = intLogKind_Info
    [Error] = intLogKind_Err
End Enum

Public Enum OpLogKbn
    INFO = intLogKind_Info
End Enum

Public Enum OperationMode
    InfoLog = intLogKind_Info
    ''' <summary>
    ''' InfoLog and START share one value, so ToString on that value may return either name, and
    ''' comparing them gives True.
    ''' </summary>
    START = intLogKind_Info
End Enum

Public Enum LOG_OPERATION
    DSP_MODE_STRAT = intLogKind_Info
    DSP_MODE_ERR_END = intLogKind_Err
End Enum

''' <summary>
''' 検索 is a valid VB identifier, so this member is referenced by its Japanese name.
''' </summary>
Public Enum OutputLogKbn
    検索 = intLogKind_Info
End Enum

Public Enum OPERATION_TYPE
    LOGOUT = intLogKind_Info
End Enum

Public Enum OPERATION_KIND
    VISIBLE = intLogKind_Info
End Enum

Public Enum Functions
    ProcStart = intLogKind_Info
End Enum

Public Enum ProgramInfo
    Sokin = intLogKind_Info
End Enum

Public Enum EnumOperationKubun
    Update = intLogKind_Info
    Abend = intLogKind_Err
End Enum
#End Region

#Region "削除フラグ（DFG）"
''' <summary>
''' Four names map to the undeleted value, and only ON maps to deleted; comparisons go by value, so
''' DeleteFlg.OFF = DeleteFlg.Available is True.
''' </summary>
Public Enum DeleteFlg
    Available = intDfgUnDelete
    OFF = intDfgUnDelete
    [False] = intDfgUnDelete
    FuGenki = intDfgUnDelete
    [ON] = intDfgDelete
End Enum

Public Enum DeleteFlgKbn
    Availabled = intDfgUnDelete
    DeleteFlg_OFF = intDfgUnDelete
End Enum

Public Enum DeleteFlag
    Exist = intDfgUnDelete
End Enum

Public Enum EnumDeleteFlg
    Valid = intDfgUnDelete
End Enum

''' <summary>
''' False and True are bracketed because they are keywords; the members are integer flag values, not
''' Booleans.
''' </summary>
Public Enum blnDFG
    [False] = intDfgUnDelete
    [True] = intDfgDelete
End Enum

''' <summary>
''' Inside class Common, an unqualified DFG resolves to the nested Common.DFG rather than this one,
''' and Enums.DFG has to be qualified.
''' </summary>
Public Enum DFG
    使用中 = intDfgUnDelete
End Enum

Public Enum DFGCodeType
    通常 = intDfgUnDelete
End Enum

Public Enum RoomClassDFG
    使用 = intDfgUnDelete
End Enum

Public Enum FLG
    OFF = intDfgUnDelete
End Enum

Public Enum COMMON_FLG
    OFF = intDfgUnDelete
    [ON] = intDfgDelete
End Enum
#End Region

#Region "処理モード"
''' <summary>
''' FormMode（frmKeiyakuList）と同じ名前（大文字小文字の違いのみ）
''' </summary>
Public Enum FORMMODE
    MODE_INS = intModeIns
    MODE_UPD = intModeUpd
    MODE_DEL = intModeDel
    ''' <summary>
    ''' KeiyakuListMode is a literal, not taken from CommonMdl, so it does not follow changes to the
    ''' mode constants.
    ''' </summary>
    KeiyakuListMode = 2             'お知らせ一覧から開いた契約一覧
End Enum

Public Enum IntMode
    Insert = intModeIns
    Update_update = intModeUpd
    Delete = intModeDel
End Enum

Public Enum kbnmode
    Insert = intModeIns
    Update = intModeUpd
    Delete = intModeDel
End Enum

Public Enum Mode
    Add = intModeIns
    Update = intModeUpd
End Enum

Public Enum ModeType
    ModeInsert = intModeIns
    ModeUpdate = intModeUpd
    ModeDelete = intModeDel
    入力 = intModeIns
End Enum

Public Enum KYSListMode
    KEIYAKU_LIST = intSearch        '0:検索（選択して呼出元へ返す）
End Enum
#End Region

#Region "M_KBN KBN_KIND"
Public Enum KbnKind
    BukkenClass = intKbnKind_BkClassCD
    KeiyakuClass = intKbnKind_KeiyakuClassCD
    ''' <summary>
    ''' KeiyakuRenewFlg and SEIKYUSHO_HAKKO_FLG take the same kind constant, so the two members
    ''' share one value.
    ''' </summary>
    KeiyakuRenewFlg = intKbnKind_SeikyushoHakkoFlg      '契約入力の契約更新区分と同じ 16
    KeiyakuStatus = intKbnKind_KeiyakuStatus
    NYUKIN_FLG = intKbnKind_NyukinFlg
    SEIKYUSHO_HAKKO_FLG = intKbnKind_SeikyushoHakkoFlg
End Enum

Public Enum KbnKindCd
    Kbn24 = intKbnKind_KouzaKIND
End Enum

Public Enum enumKbnSbt
    TEL_KBN = intKbnKind_P_TelKBN
    MAIL_KBN = intKbnKind_P_MailKBN
End Enum
#End Region

#Region "処理結果"
Public Enum RET_VALUE
    NOERROR = resNormal
    EXISTS = resWarning
    ERROR_ = resError
End Enum

Public Enum SqlExecResult
    Normal = resNormal
    Err = resError
End Enum

''' <summary>
''' 帳票出力の戻り値（sMsg の戻り値定数）
''' </summary>
Public Enum MsgTypeEnum
    Normal = returnCD_Normal
    Warning = returnCD_Warning
    ''' <summary>
    ''' The names are shifted against the constants: Error carries returnCD_Alert, and ErrorEx
    ''' carries returnCD_Error.
    ''' </summary>
    [Error] = returnCD_Alert        '未作成一覧の出力失敗
    Cancel = returnCD_Cancel
    ErrorEx = returnCD_Error
End Enum
#End Region

#Region "業務の区分値"
Public Enum KensakuTaishoKbn
    Keiyakuchu = intKensakuTaisho_Now
    Kokuchizumi = intKensakuTaisho_Renew
    Kaiyakuzumi = intKensakuTaisho_Cancel
End Enum

Public Enum KensakuKbn
    Keiyakuhi = intKeiyaku_First
    KeiyakuKikanKaishibi = intKeiyaku_Start
    KeiyakuKikanShuryobi = intKeiyaku_End
    KoushinTsuchiYoteibi = intKeiyaku_Renew_Notice
    Kaiyakuhi = intKeiyaku_Cancel
End Enum

Public Enum KeiyakuStatus
    Keiyakuzumi = intKeiyaku_Status_Confirmed
End Enum

Public Enum SokinEndFlg
    MeisaiTsukuseizumi = intSokinEndFlg_Sakuseizumi
    Sokinzumi = intSokinEndFlg_Sokinzumi
End Enum

Public Enum SakuseiMotoKbn
    Ownerkoujo = intSakuseimoto_Koujyo
End Enum

Public Enum KoujyoKbn
    OwnerKoujo = intKoujoKbn_Owner
End Enum

Public Enum KanriKeitai
    ''' <summary>
    ''' The member name Kinai carries the lease value Kariage, as the comment notes.
    ''' </summary>
    Kinai = intKanriKeitai_Kariage      '借上
End Enum

Public Enum Gender
    Man = intGender_Men
End Enum

Public Enum KYS_KBN
    KOJIN = intKYSKBN_Indiv
End Enum

Public Enum RoomClass
    用途_駐車場 = intRoomClassKind_Parking
End Enum

''' <summary>
''' 部屋入力の部屋種別：居室(住居)と両(商業)を選択肢にし、共用部(駐車場)は除く
''' </summary>
Public Enum RoomClassKind
    居室 = intRoomClassKind_Residence
    両 = intRoomClassKind_Business
    共用部 = intRoomClassKind_Parking
End Enum

Public Enum EnumOwnClass
    Company = intOwnClassCD_Sectional
End Enum

Public Enum NyukinClass
    ' The monthly rent rows of T_KEIYAKU_SEIKYU are 次月請求分 (2): frmOshiraseList's owner branch,
    ' frmOshiraseList_Sub and frmKaiyakuEnt read the rent with NYUKIN_CLASS = 2.
    賃料 = intNyukinClass_NextMonth
End Enum

Public Enum NyukinTarget
    Kanno = intNyukinTarget_NeedConfirm     '取込直後：入金マッチングの対象
End Enum

Public Enum SEIKYU_TYPE
    ''' <summary>
    ''' Both members come from the setting-kind constants, 41 and 42 by the comments.
    ''' </summary>
    Chinryo = intSetteiKbn_CancelMonth      '41:解約月（賃料）
    Other = intSetteiKbn_CancelFee          '42:解約手数料（賃料以外）
End Enum

Public Enum SakuseiMotoFunc
    KeiyakushaSeikyu = intSakuseiMotoFunc_KYS   '2:個別請求
End Enum

Public Enum ScreenSokinFlg
    SOKIN_DATA = intSokinEndFlg_Sokinzumi   '9:送金確定済
End Enum

Public Enum ProcessingFlg
    Processing = intMachingProcessingFlg_On
End Enum
#End Region

#Region "入れ子の区分"
''' <summary>
''' Kbn, DataKbn, CommonMdl and the top level each declare a KbnKind, so callers pick one by
''' qualifying it, for example Kbn.KbnKind.KouzaKbn.
''' </summary>
Public NotInheritable Class Kbn
    Public Enum Deleteflg
        Avaiable = intDfgUnDelete
    End Enum
    Public Enum KbnKind
        KouzaKbn = intKbnKind_KouzaKIND
    End Enum
End Class

Public NotInheritable Class Enums
    Public Enum DFG
        Nashi = intDfgUnDelete
    End Enum
    Public Enum editMode
        Upd = intModeUpd
        Del = intModeDel
    End Enum
    Public Enum KbnCd
        Nyukin_KBN = intKbnKind_NyukinKbn
    End Enum
    ''' <summary>請求明細一覧の区分（colKBN）：2 は自社支払の相殺行</summary>
    Public Enum NyukinKBN
        ''' <summary>
        ''' The literal 2 is the colKBN value of the offset rows.
        ''' </summary>
        Sousai = 2
    End Enum
    Public Enum PayKBN
        Nushiharai = intPayKbn_KYS
    End Enum
End Class

Public NotInheritable Class DataKbn
    Public Enum KbnKind
        YokinShumoku = intKbnKind_KouzaKIND
        FileMakeFlg = intOutput_Status
    End Enum
    Public Enum KbnCD
        ''' <summary>
        ''' The literal 0 is not tied to any CommonMdl constant.
        ''' </summary>
        Zero = 0
    End Enum
    Public Enum OutPutStatus
        Revision = intFileMakeFlg_Off           '未出力に戻す
    End Enum
End Class

Public NotInheritable Class CodeMasterValue
    ''' <summary>契約者入力の処理モード</summary>
    Public Enum KYSEntMode
        [New] = intModeIns
        View = intModeUpd
    End Enum
    ''' <summary>契約者区分（契約者一覧・契約者入力から契約入力へ戻す先）</summary>
    Public Enum KYSKbn
        ''' <summary>
        ''' The literal 2 is not tied to any CommonMdl constant.
        ''' </summary>
        Keiyakusya = 2
    End Enum
    ''' <summary>
    ''' 契約者一覧の呼出区分（intKbn）。1 は契約者ID欄、2 は契約者グリッドの行、それ以外は setKys で振り分ける。
    ''' </summary>
    Public Enum bettoka_targetsecKYSlist
        ''' <summary>
        ''' keiyakusyasearchbutton and keiyakusyabutton share 2, so both are treated as the grid-row
        ''' call; no member has 1.
        ''' </summary>
        keiyakusyasearchbutton = 2
        keiyakusyabutton = 2
        yokutsukibutton = 3
        tougetsubutton = 4
        keiyakushabutton = 5
        jikaibutton = 6
        jikaimaitsukibutton = 7
    End Enum
End Class

Public NotInheritable Class DefineModule
    Public Enum EProcMode
        INS = intModeIns
        UPD = intModeUpd
    End Enum
    Public Enum EOwnerClass
        Own = intOwnClassCD_Sectional
    End Enum
    Public Enum EValStatus
        Valid = intDfgUnDelete
    End Enum
End Class

Public NotInheritable Class REMS_Const
    Public Enum LogKbn
        START = intLogKind_Info
        ABEND = intLogKind_Err
    End Enum
    Public Enum ProcFlg
        Normal = resNormal
        Abend = resError
    End Enum
End Class
#End Region

#Region "CommonMdl（repSeikyu が参照）"
Partial Module CommonMdl
    '   削除フラグ：未削除
    Public Const cNgDeletedFlg As Integer = intDfgUnDelete

    Public Enum KbnKind
        Koza = intKbnKind_KouzaKIND
    End Enum

    ''' <summary>
    ''' 請求書発行の対象（ReportParam.Proc）：Seikyu は契約者の請求、それ以外は家主請求を読む
    ''' </summary>
    Public Enum Proc
        Seikyu = 1
        ''' <summary>
        ''' NyukinYotei is not Seikyu, so it takes the owner-request branch described above.
        ''' </summary>
        NyukinYotei = 2
    End Enum

    Public Enum LogKbn
        Touroku = intLogKind_Info
    End Enum

    Public Enum SeikyuSakuseiMoto
        ''' <summary>
        ''' The member name Yotei carries the data-creation function constant.
        ''' </summary>
        Yotei = intSakuseiMotoFunc_DataMake
    End Enum
End Module
#End Region
