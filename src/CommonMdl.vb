Imports REMS.CommonStruct

Imports System.Data.SqlClient
Imports log4net


Partial Module CommonMdl
    ''' <summary>
    ''' Positions 0, 1 and 2 follow the same order as the names csBindName, csSqlDbType and csValue
    ''' declared further down, so a parameter slot reached by index and one reached by name agree
    ''' only while both orders stay aligned.
    ''' </summary>
    Public Enum ExecParamIndex
        bindName = 0
        sqlDbType = 1
        value = 2
    End Enum
    ''' <summary>
    ''' Created once when the module loads and shared by every caller in the process. ArrayList
    ''' holds Object, so readers must cast each entry.
    ''' </summary>
    Public ArrMsgCD As New ArrayList
    ''' <summary>
    ''' A separate list from ArrMsgCD. Nothing here keeps the two at equal length or ties entries by
    ''' index.
    ''' </summary>
    Public ArrMsgList As New ArrayList


    '   MAX日付
    Public Const MaxDate As Long = 29991231

    ''' <summary>
    ''' 日付最大値
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MaxInputDate As Date = #12/31/2998#

    '   データ取得
    Public Const intExclDel As Integer = 0   '       0:削除を除く
    ''' <summary>
    ''' Include is 1 and exclude is 0, so a flag can be compared directly with either constant.
    ''' </summary>
    Public Const intInclDel As Integer = 1   '       1:削除を含む
    ''' <summary>
    ''' intInclEtc and intExclEtc repeat the values of intInclDel and intExclDel. A bare number
    ''' therefore cannot tell which pair it came from.
    ''' </summary>
    Public Const intInclEtc As Integer = 1   '       1:含む
    Public Const intExclEtc As Integer = 0   '       0:除く

    '   処理モード
    Public Const intModeIns As Integer = 1   '       1:登録
    ''' <summary>
    ''' Insert, update and delete take 1 to 3.
    ''' </summary>
    Public Const intModeUpd As Integer = 2   '       2:更新
    Public Const intModeDel As Integer = 3   '       3:削除
    ''' <summary>
    ''' Search is 0, outside the 1 to 3 modes, so a zero mode matches none of insert, update or
    ''' delete.
    ''' </summary>
    Public Const intSearch As Integer = 0    '       0:検索

    '   スタートアップ
    Public Const intMenuStart As Integer = 1 '       1:メニュー
    ''' <summary>
    ''' Start-up targets: 1 for the menu, 2 for the login screen.
    ''' </summary>
    Public Const intLoginStart As Integer = 2 '      2:ログイン


    '   固定値
    Public Const intFixed As Integer = 1    '       1:固定
    ''' <summary>
    ''' 1 means fixed, 0 means not fixed.
    ''' </summary>
    Public Const intNoFixed As Integer = 0  '       0:非固定


    '   表示
    Public Const intUnDisp As Integer = 0   '       0:非表示
    ''' <summary>
    ''' 0 hides and 1 shows, so the value can be tested as a simple on/off flag.
    ''' </summary>
    Public Const intDisp As Integer = 1     '       1:表示

    '   削除フラグ
    Public Const intDfgAll As Integer = -1      '       -1:すべて
    ''' <summary>
    ''' intDfgAll is -1, below the stored flags 0 and 1. It can therefore mean "all" without
    ''' clashing with either real flag value.
    ''' </summary>
    Public Const intDfgUnDelete As Integer = 0  '       0:未削除
    Public Const intDfgDelete As Integer = 1    '       1:削除


    '   ---------------------------------------------------------------------------------------
    '   DB I/F
    '   M_KBN 区分
    '   オーナー・共管会社区分 M_KBN_KIND = 4
    Public Const intKbnKind_OwnClassCD As Integer = 4       '       4:オーナー
    ''' <summary>
    ''' The intKbnKind_ values are category numbers of the M_KBN table. The numbers are not
    ''' contiguous, so each one must match the table exactly.
    ''' </summary>
    Public Const intKbnKind_BkClassCD As Integer = 5        '       5:物件区分

    '   端数処理区分 M_KBN_KIND = 7
    Public Const intKbnKind_TaxHasuKbn As Integer = 7       '       7:端数処理

    ''' <summary>
    ''' Kind 8 holds calculation digits and sits between the rounding kind 7 and the month kind 10.
    ''' </summary>
    Public Const intKbnKind_CalcKeta As Integer = 8   '       8:計算桁

    '   月区分（何ヶ月前〜何ヶ月後）  M_KBN_KIND = 10
    Public Const intKbnKind_MonthKbn As Integer = 10        '       10:月区分

    '   日付区分 1〜31、月末（計算の丸め処理用に保存）
    Public Const intKbnKind_DayKbn As Integer = 12          '       12:日付区分

    '   精算基準 
    Public Const intKbnKind_CalcRule As Integer = 13        '       13:計算ルール
    '   請求書発行
    Public Const intKbnKind_SeikyushoHakkoFlg As Integer = 16 '     16:請求書発行対象区分
    '   契約ステータス
    Public Const intKbnKind_KeiyakuStatus As Integer = 18  '        18:契約状況

    '   契約区分
    Public Const intKbnKind_KeiyakuClassCD As Integer = 19  '       19:契約区分

    '   入金フラグ
    Public Const intKbnKind_NyukinFlg As Integer = 21      '        21:入金状態

    '   消費税区分
    Public Const intKbnKind_TaxKbn As Integer = 22        '         22:消費税区分

    '   口座種別
    Public Const intKbnKind_KouzaKIND As Integer = 24    '          24:口座種別

    '   振込先区分
    Public Const intKbnKind_FurikomisakiKbn As Integer = 27 '       27:振込先区分

    '   手数料負担区分
    Public Const intKbnKind_TesuryoPayKbn As Integer = 28  '        28:手数料負担区分

    '   管理形態
    Public Const intKbnKind_KanriKeitai As Integer = 31    '        31:管理形態

    '   間取り
    Public Const intKbnKind_FloorPlanCD As Integer = 33     '       33:間取り区分

    '   入金区分区分
    Public Const intKbnKind_NyukinKbn As Integer = 35       '       35:入金区分

    '   精算ステータス
    Public Const intKbnKind_SeisanStatus As Integer = 36    '       36:精算ステータス

    '   問い合わせ種別
    Public Const intKbnKind_InquiryClass As Integer = 37    '       37:問い合わせ種別

    '   問い合わせステータス
    Public Const intKbnKind_InquiryStatus As Integer = 38   '       38:問い合わせステータス

    '   送金完了区分
    Public Const intKbnKind_SokinEndFlg As Integer = 40     '       40:送金完了区分

    '   控除区分
    Public Const intKbnKind_KoujoKbn As Integer = 41        '       41:控除区分
    '   支払区分
    Public Const intKbnKind_PayKbn As Integer = 42        '         42:支払区分

    '   設定区分
    Public Const intKbnKind_SetteiKbn As Integer = 43       '       43:設定区分

    '   預かり区分
    Public Const intKbnKind_DepositKbn As Integer = 47     '        47:預かり区分

    '   共管区分
    Public Const intKbnKind_KysKbn As Integer = 48          '       48:共管区分

    '   性別
    Public Const intKbnKind_Gender As Integer = 49          '       49:性別

    '   電話番号種別
    Public Const intKbnKind_P_TelKBN As Integer = 50        '       50:電話番号種別

    '   メールアドレス種別
    Public Const intKbnKind_P_MailKBN As Integer = 51       '       51:メールアドレス種別

    '   送付区分
    Public Const intKbnKind_SofuKBN As Integer = 52         '       52:送付区分

    '   共管口座区分
    Public Const intKbnKind_KYS_KouzaKBN As Integer = 53    '       53:共管口座区分

    '   処理区分
    Public Const intKbnKind_ShoriKBN As Integer = 54        '       54:処理区分

    '   出力形式
    Public Const intKbnKind_OutputType As Integer = 55      '       55:出力形式

    '   入金対象
    Public Const intKbnKind_NyukinTarget As Integer = 57    '       57:入金対象
    ''' <summary>
    ''' This belongs to the same kind-number series (61) even though it lacks the intKbnKind_
    ''' prefix.
    ''' </summary>
    Public Const intOutput_Status As Integer = 61    '              61:出力状態

    '   摘要区分(返金・仮払)
    Public Const intKbnKind_TekiyoKbn As Integer = 62        '       62:摘要区分
    '   送金区分
    Public Const intKbnKind_SosaiKbn As Integer = 63        '       63:送金区分

    '   分類区分
    Public Const intKbnKind_ClassKbn As Integer = 64        '       64:分類区分
    '連想検索区分
    Public Const intKbnKind_SearchKbn As Integer = 65        '       65:連想検索区分
    '利用者
    Public Const intKbnKind_AuthUrl As Integer = 66        '       66:利用者認証URL
    '   利用者認証URL
    Public Const intKbnCd_UrlLicAuth_Reg As Integer = 1        '       1:利用者認証:新規利用者の仮登録
    ''' <summary>
    ''' Codes 1 to 3 are entries within kind 66, not kind numbers themselves.
    ''' </summary>
    Public Const intKbnCd_UrlLicAuth_Cont As Integer = 2        '       2:利用者認証::利用者情報の変更
    ''' <summary>
    ''' Clear is 3, the last of the three entries under kind 66.
    ''' </summary>
    Public Const intKbnCd_UrlLicAuth_Clr As Integer = 3        '       3:利用者認証:利用者情報クリア

    ' ----------------------------------------------------------------------------------
    ' ----------------------------------------------------------------------------------
    ' ----------------------------------------------------------------------------------
    '   共管区分（画面用）
    Public Const intKYSKBN_Indiv As Integer = 1             '       1: 個別
    ''' <summary>
    ''' Screen-side values for the co-management split: 1 is individual, 2 is corporate.
    ''' </summary>
    Public Const intKYSKBN_Corp As Integer = 2              '       2: 法人(実績なくなった)

    '   性別
    Public Const intGender_Men As Integer = 1               '       1: 男性
    ''' <summary>
    ''' Gender codes are 1 and 2, so 0 is left free for "not set".
    ''' </summary>
    Public Const intGender_Women As Integer = 2             '       2: 女性

    '   電話番号種別
    Public Const intPTelKBN_Tel1 As Integer = 1             '       1: 連絡先電話番号1
    ''' <summary>
    ''' Contact numbers use 1 and 2, and mobiles start at 11.
    ''' </summary>
    Public Const intPTelKBN_Tel2 As Integer = 2             '       2: 連絡先電話番号2
    Public Const intPTelKBN_Mobile1 As Integer = 11               '       11: 携帯電話1
    ''' <summary>
    ''' Mobile 2 is 12, keeping phones and mobiles in separate ranges.
    ''' </summary>
    Public Const intPTelKBN_Mobile2 As Integer = 12               '       12: 携帯電話2

    '   メールアドレス種別
    Public Const intPMailKBN_Mail As Integer = 1            '       1: メールアドレス
    ''' <summary>
    ''' Mobile mail is 11, the same start value mobiles use in the phone kinds above.
    ''' </summary>
    Public Const intPMailKBN_Mobile As Integer = 11         '       11: 携帯メール

    '   郵便番号CD
    Public Const intPostCD_BaseAddr As Integer = 1         '       1:登録住所
    ''' <summary>
    ''' Address slots 1 to 5 separate registered, work, contact, guarantor and mailing addresses for
    ''' one record.
    ''' </summary>
    Public Const intPostCD_KinmuAddr As Integer = 2        '       2:勤務先住所
    Public Const intPostCD_RenrakuAddr As Integer = 3      '       3:連絡先住所
    Public Const intPostCD_Hosho As Integer = 4            '       4:保証人住所
    Public Const intPostCD_SofuAddr As Integer = 5         '       5:送付先住所

    '   振込先区分
    Public Const intKYSKouzaKBN_F As Integer = 1           '       1: 本口座
    ''' <summary>
    ''' Account kinds: 1 is the main account, 2 a temporary one.
    ''' </summary>
    Public Const intKYSKouzaKBN_R As Integer = 2           '       2: 臨時口座

    '   契約一覧　検索条件
    Public Const intKensakuTaisho_All As Integer = 0       '       0:すべて
    ''' <summary>
    ''' Contract list filter: 0 means every status, and 1 to 3 pick one status each.
    ''' </summary>
    Public Const intKensakuTaisho_Now As Integer = 1       '       1:契約中
    Public Const intKensakuTaisho_Renew As Integer = 2     '       2:契約更新済
    Public Const intKensakuTaisho_Cancel As Integer = 3    '       3:解約済

    '   契約
    Public Const intKeiyaku_First As Integer = 1           '       初回契約
    ''' <summary>
    ''' Contract milestones 1 to 5 run from first contract to cancellation date.
    ''' </summary>
    Public Const intKeiyaku_Start As Integer = 2           '       契約開始
    Public Const intKeiyaku_End As Integer = 3             '       契約終了
    Public Const intKeiyaku_Renew_Notice As Integer = 4    '       更新通知
    Public Const intKeiyaku_Cancel As Integer = 5          '       契約解約日

    '入金予定者一覧
    Public Const intRentNyukinKbn_Common As Integer = 0    '       0:共通
    ''' <summary>
    ''' 0 is common and 1 is individual.
    ''' </summary>
    Public Const intRentNyukinKbn_Indivi As Integer = 1    '       1:個別

    '   室区分種類  M_KBN_KIND = 17
    Public Const intRoomClassKind_Residence As Integer = 1 '       1:住居
    ''' <summary>
    ''' Room class values under kind 17.
    ''' </summary>
    Public Const intRoomClassKind_Business As Integer = 2 '        2:商業
    Public Const intRoomClassKind_Parking As Integer = 3  '        3:駐車場

    '   オーナー区分  M_KBN_KIND = 4
    Public Const intOwnClassCD_Whole As Integer = 1        '       1:全体
    ''' <summary>
    ''' Owner classes: 1 is whole building, 2 is sectional ownership.
    ''' </summary>
    Public Const intOwnClassCD_Sectional As Integer = 2    '       2:区分

    '   契約ステータス  K_KEIYAKU
    Public Const intKeiyaku_Status_Confirmed As Integer = 2  '     2:成約

    '   設定区分  T_RENT   
    Public Const intSetteiKbn_Normal As Integer = 1       '        1:通常賃料
    ''' <summary>
    ''' Setting kinds 1 to 9 (7 unused here) mark which kind of rent row a T_RENT line is.
    ''' </summary>
    Public Const intSetteiKbn_Keiyaku As Integer = 2      '        2:契約月
    Public Const intSetteiKbn_Update As Integer = 3      '         3:更新月
    ''' <summary>
    ''' Kaiyaku (4) and CancelMonth (41) both carry the label cancel month but are different values.
    ''' A check for one does not match the other.
    ''' </summary>
    Public Const intSetteiKbn_Kaiyaku As Integer = 4     '          4:解約月
    Public Const intSetteiKbn_VariableCost As Integer = 5      '    5: 変動費
    Public Const intSetteiKbn_OtherSeikyu As Integer = 6      '     6:別賃料請求
    Public Const intSetteiKbn_Payment As Integer = 8     '          8:賃料支払
    Public Const intSetteiKbn_DeductCost As Integer = 9   '         9: 相殺金額
    ''' <summary>
    ''' 41 and 42 equal intNyukinClass_CancelMonth and intNyukinClass_CancelFee, so a value written
    ''' as one reads the same as the other.
    ''' </summary>
    Public Const intSetteiKbn_CancelMonth As Integer = 41   '       41:解約月
    Public Const intSetteiKbn_CancelFee As Integer = 42   '       42:解約手数料

    ' 使用区分
    Public Const intNonShiyoutaisho As Integer = 0   '     0:対象外
    ''' <summary>
    ''' Usage flag: 0 is not in scope, 1 is in scope.
    ''' </summary>
    Public Const intShiyoutaisho As Integer = 1           '       1:対象

    '送金完了区分
    Public Const intSokin_Mishori As Short = 0           '       0:未送金
    ''' <summary>
    ''' Declared as Short, while intSokinEndFlg_ uses Integer. Comparisons still work because Short
    ''' widens to Integer, and both series use 0 and 1.
    ''' </summary>
    Public Const intSokin_Shorichu As Short = 1         '        1:処理中


    '   作成元機能ID（共通定数)
    Public Const intSakuseiMotoFunc_DataMake As Integer = 1 '                   明細の取込・自動生成
    ''' <summary>
    ''' 1 to 3 identify the feature that created a row.
    ''' </summary>
    Public Const intSakuseiMotoFunc_KYS As Integer = 2      '                   共管会社入力
    Public Const intSakuseiMotoFunc_Cancel As Integer = 3   '                   解約精算
    ''' <summary>
    ''' intSakuseiMotoFunc_Kaiyaku repeats 1 (same as DataMake) and OWNER repeats 2 (same as KYS).
    ''' The value alone cannot distinguish them.
    ''' </summary>
    Public Const intSakuseiMotoFunc_Kaiyaku As Integer = 1  '                   解約
    Public Const intSakuseiMotoFunc_OWNER As Integer = 2    ' OWNER入力

    '   作成元フラグ
    Public Const intSakuseiMotoFlg_Manual As Integer = 0 '                       手入力
    ''' <summary>
    ''' 0 is manual entry, 1 is automatic.
    ''' </summary>
    Public Const intSakuseiMotoFlg_AUTO As Integer = 1   '                       自動

    '   物件検索画面範囲
    Public Const intBukkenSerchFrom As Integer = 0         '                     0:From
    ''' <summary>
    ''' 0 and 1 address the From and To ends of the property search range.
    ''' </summary>
    Public Const intBukkenSerchTo As Integer = 1           '                     1:To

    'オーナー検索区分
    Public Const intOwnerSearch_Kashi As Integer = 0        '       0:貸主一覧
    ''' <summary>
    ''' 0 searches lessors, 1 searches owners.
    ''' </summary>
    Public Const intOwnerSearch_Owner As Integer = 1        '       1:オーナー一覧

    '   入金指定
    Public Const intNyukinShitei_Unset As Integer = 0          '       0:未指定
    ''' <summary>
    ''' Receipt, remittance and billing choices all use 0 for unset. Receipt and remittance also use
    ''' 1 for set and 2 for explicitly none.
    ''' </summary>
    Public Const intNyukinShitei_Set As Integer = 1            '       1:指定
    Public Const intNyukinShitei_None As Integer = 2           '       2:指定なし
    '   送金指定
    Public Const intSokinShitei_Unset As Integer = 0           '       0:未指定
    ''' <summary>
    ''' Same 0/1/2 scheme as the receipt choice above.
    ''' </summary>
    Public Const intSokinShitei_Set As Integer = 1             '       1:指定
    Public Const intSokinShitei_None As Integer = 2            '       2:指定なし
    '   請求指定
    Public Const intSeikyuShitei_Unset As Integer = 0          '       0:未指定
    ''' <summary>
    ''' Billing instead uses 1 for a month and 2 for a date.
    ''' </summary>
    Public Const intSeikyuShitei_Month As Integer = 1          '       1:月
    Public Const intSeikyuShitei_Date As Integer = 2           '       2:日付

    '   ログ出力区分
    Public Const intLogKind_Debug As Integer = -1           '       -1:Debug
    ''' <summary>
    ''' Values rise with severity from Debug (-1) to Error (2), so a numeric comparison orders them.
    ''' </summary>
    Public Const intLogKind_Info As Integer = 0           '         0:Info
    Public Const intLogKind_Alert As Integer = 1          '         1:Alert
    Public Const intLogKind_Err As Integer = 2           '          2:Error

    '端数処理区分
    Public Const intHashKbn_Floor As Integer = 0          '         0:切り捨て（小数桁を保持）
    ''' <summary>
    ''' Example with two decimals kept, starting from 2.345: Floor gives 2.34, Round (half up) gives
    ''' 2.35, Ceiling gives 2.35.
    ''' </summary>
    Public Const intHashKbn_Round As Integer = 1        '           1:四捨五入（小数桁を保持）
    Public Const intHashKbn_CEILING As Integer = 2        '         2:切り上げ（小数桁を保持）

    '管理形態区分
    Public Const intKanriKeitai_Itaku As Integer = 1          '         1:委託
    ''' <summary>
    ''' Management forms 1 to 5: consignment, sublease, brokerage, own company, on hold.
    ''' </summary>
    Public Const intKanriKeitai_Kariage As Integer = 2        '         2:借上
    Public Const intKanriKeitai_Chukai As Integer = 3        '         3:仲介
    Public Const intKanriKeitai_Jisha As Integer = 4        '         4:自社
    Public Const intKanriKeitai_Horyu As Integer = 5        '         5:保留


    '消費税区分
    Public Const intTaxKbn_NotSet As Integer = 0          '             未設定
    ''' <summary>
    ''' 0 means not set. 1 is non-taxable, 2 is tax added on top, 3 is tax already included in the
    ''' amount.
    ''' </summary>
    Public Const intTaxKbn_NoTax As Integer = 1          '             非課税
    Public Const intTaxKbn_Tax As Integer = 2          '             課税
    Public Const intTaxKbn_TaxInput As Integer = 3        '           課税(内税)


    '月区分
    Public Const intMonthKbn_Undefined As Integer = -1   '     '       -1:None
    ''' <summary>
    ''' Undefined is -1. Values 1 to 5 map to month offsets by subtracting 3, for example NextMonth
    ''' 4 gives 4 - 3 = +1.
    ''' </summary>
    Public Const intMonthKbn_TwoMonthsAgo As Integer = 1 '     '       1:2か月前
    Public Const intMonthKbn_LastMonth As Integer = 2           '       2:先月
    Public Const intMonthKbn_CurrentMonth As Integer = 3        '       3:今月
    Public Const intMonthKbn_NextMonth As Integer = 4           '       4:来月
    Public Const intMonthKbn_TwoMonthsLater As Integer = 5      '       5: 2か月後

    '送金完了区分
    Public Const intSokinEndFlg_Misoukin As Integer = 0
    ''' <summary>
    ''' Remittance progress. Sent is 9, leaving 5 to 8 unassigned between partial remittance (4) and
    ''' done.
    ''' </summary>
    Public Const intSokinEndFlg_Sakuseichu As Integer = 1
    Public Const intSokinEndFlg_Sakuseizumi As Integer = 2
    Public Const intSokinEndFlg_Iraichu As Integer = 3
    Public Const intSokinEndFlg_Ichibusokin As Integer = 4
    Public Const intSokinEndFlg_Sokinzumi As Integer = 9

    '賃料取引（賃料支払/請求）の表示上の作成元
    Public Const intSakuseimoto_Auto As Integer = 0   'データ作成処理によって自動生成
    ''' <summary>
    ''' Display-side origin of a rent row. 0 is automatic generation, and 1 to 3 come from billing,
    ''' deduction or remittance creation.
    ''' </summary>
    Public Const intSakuseimoto_Seikyu As Integer = 1 '請求作成によって手動で生成
    Public Const intSakuseimoto_Koujyo As Integer = 2 '控除作成によって手動で生成
    Public Const intSakuseimoto_Harai As Integer = 3   '送金作成によって生成

    'M_KBN KBN_KIND = 41　控除区分予約定数
    Public Const intKoujoKbn_Owner As Integer = 200    'オーナー(200)
    ''' <summary>
    ''' 200 and 310 are the same numbers as intPayKbn_OWN and intPayKbn_GYS, but they are written as
    ''' literals. They will not follow if those constants change.
    ''' </summary>
    Public Const intKoujoKbn_Gys As Integer = 310      '業者(310)

    '分割フラグ　共管区分共に使用
    Public Const intBunkatsuFlg_Off As Integer = 0     '0:未分
    ''' <summary>
    ''' 0 is not split, 1 is split. The co-management kind reuses this pair.
    ''' </summary>
    Public Const intBunkatsuFlg_On As Integer = 1    '1:分割済

    '入金フラグ
    Public Const intNyukinFlg_NotPay As Integer = 0       '   0:未入金
    ''' <summary>
    ''' Payment state 0 to 3: none, complete, short, over.
    ''' </summary>
    Public Const intNyukinFlg_Comp As Integer = 1         '   1:入金完了
    Public Const intNyukinFlg_Undr As Integer = 2         '   2:不足
    Public Const intNyukinFlg_Over As Integer = 3         '   3:過剰


    '入金区分
    Public Const intNyukinKbn_Cash As Integer = 1         '   1:現金
    ''' <summary>
    ''' Cash 1, transfer 2, offset 6, other offset 98. The gaps mean the values are not a dense
    ''' range.
    ''' </summary>
    Public Const intNyukinKbn_Transfer As Integer = 2    '    2:振込
    Public Const intNyukinKbn_Offset As Integer = 6       '   6:相殺
    Public Const intNyukinKbn_OtherOffset As Integer = 98    ' 98: 他の相殺:98

    '相殺区分
    Public Const intSosaiKbn_Offset As Integer = 1       '   1:相殺
    ''' <summary>
    ''' 1 is offset, 2 is payment.
    ''' </summary>
    Public Const intSosaiKbn_Pay As Integer = 2           '   2:支払

    '入金対象（仮）
    Public Const intNyukinTarget_NonTarget As Integer = 2 ' 2:対象外
    ''' <summary>
    ''' Receipt target uses 2 to 4: excluded, undecided, target.
    ''' </summary>
    Public Const intNyukinTarget_NeedConfirm As Integer = 3 ' 3:未定
    Public Const intNyukinTarget_Target As Integer = 4     ' 4:対象

    '入金項目
    Public Const intNyukinItem_ExcessMoney As Integer = 6920 ' 6920: 仮入金

    '分類区分
    Public Const intClassKbn_SecurityDeposit As Integer = 200                '敷金
    ''' <summary>
    ''' Security deposit kinds take 200/201, and the guarantee deposit kinds follow at 210/220.
    ''' </summary>
    Public Const intClassKbn_SecurityDepositDeducte As Integer = 201         '敷金控除
    Public Const intClassKbn_GuaranteeDeposit As Integer = 210               '保証金
    Public Const intClassKbn_GuaranteeDepositDeducte As Integer = 220        '保証金控除
    Public Const intClassKbn_KeyMoney As Integer = 230                       '鍵代
    Public Const intClassKbn_SecurityDepositDeff As Integer = 320            '敷引金
    ''' <summary>
    ''' 320 and 330 share the same label but are separate values, one for each deposit type.
    ''' </summary>
    Public Const intClassKbn_GuaranteeDepositDeff As Integer = 330           '敷引金
    Public Const intClassKbn_SecurityDepositRefund As Integer = 400          '敷金返金
    ''' <summary>
    ''' In the 400s, security deposit refunds take 400/410 and guarantee deposit refunds take
    ''' 420/430. The two cancel-fee refunds share a label but not a value.
    ''' </summary>
    Public Const intClassKbn_SecurityDepositCancelFee As Integer = 410      ' 解約費返金
    Public Const intClassKbn_GuaranteeDepositRefund As Integer = 420         '保証金返金
    Public Const intClassKbn_GuaranteeDepositCancelFee As Integer = 430      ' 解約費返金
    Public Const intClassKbn_CancelPenaltyFee As Integer = 440               ' 解約違約金
    ''' <summary>
    ''' 490 closes the 400 range as the catch-all.
    ''' </summary>
    Public Const intClassKbn_Others As Integer = 490                         'その他

    '入金計画分類　20201113
    Public Const intNyukinClass_CurrentMonth As Integer = 1  '当月請求分
    ''' <summary>
    ''' Planning classes 1 to 3: this month's bill, next month's bill, contract rent.
    ''' </summary>
    Public Const intNyukinClass_NextMonth As Integer = 2     '次月請求分
    Public Const intNyukinClass_KeiyakuMonth As Integer = 3  '契約賃料

    '管理費入金　20201118
    Public Const intNyukinClass_KYS As Integer = 31  '管理費請求
    ''' <summary>
    ''' 31 and 32 are management-fee and contractor billing.
    ''' </summary>
    Public Const intNyukinClass_Gyosha As Integer = 32  '業者請求
    '解約　20201118
    '   NOTE:V2 では 31 と 32 は使われてないので, ここに新しい数字を追加するようにします
    Public Const intNyukinClass_CancelMonth As Integer = 41  '解約月
    ''' <summary>
    ''' Cancellation classes continue from 41 as the note above says.
    ''' </summary>
    Public Const intNyukinClass_CancelFee As Integer = 42   '解約費
    ''' <summary>
    ''' Deposit held is 43.
    ''' </summary>
    Public Const intNyukinClass_AzukariDeposit As Integer = 43   '預り金

    '月次入金区分　20201118
    Public Const intMonthlyNyukinKbn_Transfer As Integer = 3  '3:振込


    '　支払区分　共通選択肢
    Public Const intPayKbn_KYS As Integer = 100                       '支払区分
    ''' <summary>
    ''' Base payee kinds 100, 200, 310 and 320. The refund, billing, deposit and surplus constants
    ''' below are defined as aliases of these, so changing a value here changes them too.
    ''' </summary>
    Public Const intPayKbn_OWN As Integer = 200
    Public Const intPayKbn_GYS As Integer = 310
    Public Const intPayKbn_AgentGYS As Integer = 320

    '　返金先区分　M_KBN KBN_KIND = 27
    Public Const intRePayKbn_KYS As Integer = intPayKbn_KYS                       '管理費共管会社振込
    ''' <summary>
    ''' Alias of intPayKbn_OWN (200).
    ''' </summary>
    Public Const intRePayKbn_OWN As Integer = intPayKbn_OWN
    ''' <summary>
    ''' Alias of intPayKbn_GYS (310).
    ''' </summary>
    Public Const intRePayKbn_GYS As Integer = intPayKbn_GYS

    '請求区分
    Public Const intSeikyuKbn_Owner As Integer = intPayKbn_OWN

    ''' <summary>
    ''' Alias of intPayKbn_GYS, so owner billing is 200 and contractor billing is 310.
    ''' </summary>
    Public Const intSeikyuKbn_Gys As Integer = intPayKbn_GYS

    '売掛区分
    Public Const intUrikakeKbn_Owner As Integer = 200
    ''' <summary>
    ''' Written as the literal 310 rather than an alias, so it is tied to intPayKbn_GYS only by
    ''' value.
    ''' </summary>
    Public Const intUrikakeKbn_Gys As Integer = 310

    '使用区分
    Public Const intUseType_Comm As Integer = 1 '使用共通
    ''' <summary>
    ''' 1 is common use, 2 is individual.
    ''' </summary>
    Public Const intUseType_Indiv As Integer = 2 '個別

    '金額算出区分
    Public Const intCalcKbn_Auto As Integer = 1 '自動
    ''' <summary>
    ''' 1 means computed automatically, 2 means a fixed amount.
    ''' </summary>
    Public Const intCalcKbn_Fix As Integer = 2 '固定

    '預かり区分
    Public Const intDepositKbn_Owner As Integer = intPayKbn_OWN
    ''' <summary>
    ''' Both deposit constants alias intPayKbn_OWN and equal 200.
    ''' </summary>
    Public Const intDepositTarget_Owner As Integer = intPayKbn_OWN

    '剰余金振込先区分  
    Public Const intSurplusTarget_KYS As Integer = intPayKbn_KYS

    '預かりフラグ
    Public Const intDepositFlg_On As Integer = 1

    '日割り区分
    Public Const intHiwariKbn_NonSubject As Integer = 0  '日割り対象外
    ''' <summary>
    ''' 0 means no daily proration. 1 prorates at contract start, 2 at cancellation.
    ''' </summary>
    Public Const intHiwariKbn_Keiyaku As Integer = 1     '契約時点
    Public Const intHiwariKbn_Cancel As Integer = 2      '解約時点

    '契約区分
    Public Const intKeiyakuClassCd_Ordinary As Integer = 1     '普通借家　

    '処理区分                                      
    Public Const intProcKbn_Nyukin As Integer = 1
    ''' <summary>
    ''' 1 is receipt processing, 2 is cancellation processing.
    ''' </summary>
    Public Const intProcKbn_Kaiyaku As Integer = 2

    '計算ルール
    Public Const intCalcRuleKbn_FixRate As Integer = 0    '固定率(定価)
    ''' <summary>
    ''' Calculation rule: 0 is fixed rate, 1 is fixed amount.
    ''' </summary>
    Public Const intCalcRuleKbn_FixAmount As Integer = 1  '固定額(元金)

    'ファイル作成区分
    Public Const intFileMakeFlg_Off As Integer = 0 '0：未出力
    ''' <summary>
    ''' 0 is not yet written to a file, 1 is written.
    ''' </summary>
    Public Const intFileMakeFlg_On As Integer = 1 '1：出力済

    '   ---------------------------------------------------------------------------------------
    '   共通定数
    Public Const csSystemUserID As String = "-9999"

    ''ログ出力レベル
    Public Const log4NetLvl_DEBUG As String = "DEBUG"
    ''' <summary>
    ''' Level names match log4net's standard level strings.
    ''' </summary>
    Public Const log4NetLvl_INFO As String = "INFO"
    Public Const log4NetLvl_WARN As String = "WARN"
    Public Const log4NetLvl_ERROR As String = "ERROR"
    Public Const log4NetLvl_FATAL As String = "FATAL"
    ''' <summary>
    ''' Not a constant, so the chosen level can be assigned while the program runs.
    ''' </summary>
    Public csLog4NetLvl As String
    ''' <summary>
    ''' Starts empty. Any caller that needs the SQL log path must assign it first.
    ''' </summary>
    Public csLog4NetSQLLogDefaultPath As String = String.Empty

    ''' <summary>
    ''' Appender name used to look up the log4net appender. It must match the name in the logging
    ''' configuration.
    ''' </summary>
    Public Const csLog4NetAppenderName As String = "ALLLOG"

    Public Const csLog4NetPtnLength As Integer = 12

    '楽観的排他制御でエラーが発生した時のエラーコード
    Public Const csError_ExclusionLock As String = "ERROR-000001"

    ''' <summary>
    ''' Produces 21 digits: four-digit year, then month, day, 24-hour hour, minute and second, each
    ''' two digits, then seven fractional-second digits.
    ''' </summary>
    Public Const csUpdatetimeFormat As String = "yyyyMMddHHmmssfffffff"

    ''' <summary>
    ''' One SqlConnection for the whole module, created unopened. Every caller shares its connection
    ''' string and open state, so opening or closing it affects all of them.
    ''' </summary>
    Public Con As New SqlConnection

    ''' <summary>
    ''' Login and company details start as Nothing. Code that reads them before they are assigned
    ''' gets no data.
    ''' </summary>
    Public sLoginInfo As CommonStruct.LoginInfo = Nothing
    Public sCompanyInfo As CommonStruct.CompanyInfo = Nothing
    ''' <summary>
    ''' Operation log state with no initializer, shared process-wide.
    ''' </summary>
    Public sOpeLog As CommonStruct.OpeLog


    '   sMsgの戻り値定数
    Public Const returnCD_Normal As Integer = 0
    ''' <summary>
    ''' Message return codes: 0 normal, 1 warning, 2 alert, 3 cancel, and 9 error with 4 to 8
    ''' unused.
    ''' </summary>
    Public Const returnCD_Warning As Integer = 1
    Public Const returnCD_Alert As Integer = 2
    Public Const returnCD_Cancel As Integer = 3
    Public Const returnCD_Error As Integer = 9

    ''' <summary>
    ''' Upper bound of 1000 characters for a message.
    ''' </summary>
    Public Const csMsgMaxLength As Integer = 1000


    ''' <summary>
    ''' 1 shows the output in Excel, 2 sends it to print.
    ''' </summary>
    Public Const csShowEXCEL As Integer = 1
    Public Const csPrint As Integer = 2

    '   帳票区分
    Public Const repKbn_Pay As Integer = 1
    ''' <summary>
    ''' Report kinds: 1 is payment, 2 is transfer.
    ''' </summary>
    Public Const repKbn_Transfer As Integer = 2

    '   帳票出力単位
    Public Const repOutPutUnit_Seikyusaki As Integer = 1
    ''' <summary>
    ''' Output unit grows finer from billing party (1) to contract (2) to line item (3).
    ''' </summary>
    Public Const repOutPutUnit_Keiyaku As Integer = 2
    ''' <summary>
    ''' Line-item level is 3, the finest of the three units.
    ''' </summary>
    Public Const repOutPutUnit_Meisai As Integer = 3

    ''' <summary>
    ''' These strings name the three parameter fields in the same order as ExecParamIndex.
    ''' </summary>
    Public Const csBindName As String = "bindName"
    Public Const csSqlDbType As String = "sqlDbType"
    Public Const csValue As String = "value"

    ''' <summary>
    ''' Mutable shared text. Each command that sets it overwrites the last one.
    ''' </summary>
    Public mdlCommandTextWithParameters As String

    ''' <summary>
    ''' Sequence step value 1.
    ''' </summary>
    Public Const csKy_seq As Integer = 1

    ''' <summary>
    ''' Sequence names passed as strings. Each must match the sequence's name in the database.
    ''' </summary>
    Public Const csSeq_Owner As String = "seq_OWNER"
    Public Const csSeq_Kys As String = "seq_KYS"
    Public Const csSeq_Kanren_Gys As String = "seq_KANREN_GYS"
    Public Const csSeq_Furikae_Info As String = "seq_FURIKAE_INFO"
    Public Const csSeq_Hosho_Gys As String = "seq_HOSHO_GYS"

    'フリー項目
    Public Const intFree_TekiyoGai As Integer = 0   '適用外
    ''' <summary>
    ''' 0 means the free item does not apply. 1 and 2 bind it to the contract start date and the
    ''' next renewal date.
    ''' </summary>
    Public Const intFree_KeiyakuStart As Integer = 1   '契約開始年月日
    Public Const intFree_KeiyakuNext As Integer = 2   '次回更新年月日

    'エラー出力
    Public Const intSqlExecErr As Integer = -1       'Sqlエラー

    'アラートcheck
    Public Const intAlertCheckOff As Integer = 0     'アラートcheck無
    ''' <summary>
    ''' 0 is off, 1 is on.
    ''' </summary>
    Public Const intAlertCheckOn As Integer = 1      'アラートcheck有

    '名寄せ未処理情報一覧画面 アラートcheckボックス確認対応
    Public Const intAlertCheckOffValue As Integer = -1       '名寄せ未処理情報一覧画面 アラートcheck無（Valueにて判断）

    'マッチング処理対象No
    Public Const intMachingProcessingFlg_Off As Integer = 0     'マッチング未作成
    ''' <summary>
    ''' 0 means matching not yet created, 1 means created.
    ''' </summary>
    Public Const intMachingProcessingFlg_On As Integer = 1      'マッチング作成済み

    '契約一覧検索
    Public Const intSearchKbn_Keiyaku As Integer = 1       '       1:契約期間でカウント数取得
    ''' <summary>
    ''' Contract list counts: 1 by contract period, 2 unpaid, 3 needs attention.
    ''' </summary>
    Public Const intSearchKbn_NonPayment As Integer = 2       '       2:未入金件数
    Public Const intSearchKbn_BeCareful As Integer = 3       '       3:要注意件数

    'フル機能or試用
    Public Const intTrialFlg_Full As Integer = 0       '       0:フル機能
    ''' <summary>
    ''' 0 is the full product, 1 is a trial.
    ''' </summary>
    Public Const intTrialFlg_Trial As Integer = 1       '       1:試用

    '恒久鍵or仮免許
    Public Const intTempAuthFlg_Full As Integer = 0       '       0:恒久
    ''' <summary>
    ''' 0 is a permanent key, 1 a temporary licence.
    ''' </summary>
    Public Const intTempAuthFlg_Temp As Integer = 1       '       1:仮

    '認証結果ステータス
    Public Const authStatus_NG As Integer = 0       '      0: 認証NG
    ''' <summary>
    ''' 0 means authentication failed, 1 means it succeeded.
    ''' </summary>
    Public Const authStatus_OK As Integer = 1       '      1: 認証OK

    '認証結果(試用期間)
    Public Const authResult_Expired As String = "expired"  '試用期間切れ

    ''' <summary>
    ''' Filled at run time. It stays Nothing until assigned.
    ''' </summary>
    Public authResultTrialEndDate As String

    ''' <summary>
    ''' Text labels for match results. Any comparison against them must use exactly these strings.
    ''' </summary>
    Public Const csNyukin_Match As String = "金額一致"
    Public Const csNyukin_UnMatch As String = "金額不一致"
    Public Const csNyukin_NonTarget As String = "対象なし"

    Public Const csNyukinSettle_Azukari As String = "敷金・保証金"
    ''' <summary>
    ''' Settlement row labels, ending with the total row.
    ''' </summary>
    Public Const csNyukinSettle_BeforeCancelMishu As String = "解約月以前"
    Public Const csNyukinSettle_CancelMonth As String = "解約月"
    Public Const csNyukinSettle_CancelFee As String = "解約費"
    Public Const csNyukinSettle_RepairCost As String = "修繕費"
    Public Const csNyukinSettle_ExcessMoney As String = "過剰金"
    ''' <summary>
    ''' Contains a full-width space between the two characters. An equality test must include it.
    ''' </summary>
    Public Const csNyukinSettle_TotalAmount As String = "合　計"

End Module
