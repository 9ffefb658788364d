' Turns company-side payment rows in T_JISHA_PAY into remittance detail rows in T_SOKINM for one
' building, using the SOKINDATE, BUKKEN_ID and SOKINSAKI_ID of a DataRow supplied by the caller.
' UpdShiharaiBukken assigns a payee and account sequence to building-level payments that have
' none, taking them from the newest building remittance rule. The two insert functions then copy
' each matching payment for the given owner into T_SOKINM, with creator kind 3 and the payment's
' PAY_ID as creator ID. Each function runs its SQL on the caller's SqlCommand through
' ExecSqlCommand and logs the command text. Each adds an operation log entry only when _counter is
' 1, and on any exception logs the stack trace and returns False instead of throwing. Both the
' update and the inserts skip payments that already have a kind-3 detail row, so repeating the
' calls for the same row adds no duplicates.
Imports System.Net.Mail
Imports System.Text
Imports log4net

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

#Region "Functions & Subs"

    ''' <summary>
    ''' UPDタスク　物件別送金の更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdShiharaiBukken(command As SqlClient.SqlCommand, createdate As DateTime, timeoutstr As String, row As DataRow) As Boolean
        ' The logger is named after the current method, so each log entry shows which of the three
        ' statements produced it.
        Dim log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSqlUpd As New System.Text.StringBuilder

            ' UPDATE ... FROM with an inner join: each qualifying payment row a takes SOKINSAKI_ID
            ' and SOKINSAKI_KOUZA_SEQ from derived table b. When the building has no matching
            ' rule, b is empty and no row changes, yet the function still returns True.
            sbSqlUpd.Append("UPDATE T_JISHA_PAY ")
            sbSqlUpd.Append("SET PAYEE_ID            = b.SOKINSAKI_ID,  ")
            sbSqlUpd.Append("    SOKINSAKI_KOUZA_SEQ = b.SOKINSAKI_KOUZA_SEQ ")
            sbSqlUpd.Append("FROM T_JISHA_PAY a ")
            sbSqlUpd.Append("  INNER JOIN ( ")
            ' TOP(1) with ORDER BY GYOMU_KIKAN_FROM DESC picks the single newest building-level
            ' rule (ROOM_ID null) that starts no later than the target month. For example, rules
            ' starting 2023/04 and 2024/10 with target 2024/06 yield the 2023/04 rule.
            sbSqlUpd.Append("      SELECT TOP(1) *  ")
            sbSqlUpd.Append("        FROM M_SKRULE_BUKKEN_ROOM ")
            sbSqlUpd.Append("       WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSqlUpd.Append("         AND ROOM_ID IS NULL ")
            ' The month test compares zero-padded 'yyyy/MM' strings, which sort in the same order
            ' as the dates they come from, so '2024/05' <= '2024/06' holds and the day of the
            ' month is ignored.
            sbSqlUpd.Append("         AND FORMAT(GYOMU_KIKAN_FROM, 'yyyy/MM') <= @SOKIN_TAISHO_DATE ")
            sbSqlUpd.Append("      ORDER BY GYOMU_KIKAN_FROM DESC ")
            sbSqlUpd.Append("    ) b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            ' PAY_KBN 200 and SOUSAI_FLG 0 limit the update to the same kind of payment that the
            ' insert functions below copy.
            sbSqlUpd.Append("WHERE a.PAY_KBN       =  " & 200)
            sbSqlUpd.Append("  AND a.SOUSAI_FLG    =  0 ")
            sbSqlUpd.Append("  AND a.BUKKEN_ID     =  @BUKKEN_ID ")
            sbSqlUpd.Append("  AND a.ROOM_ID  IS NULL ")
            ' Only payments still lacking a payee are assigned, so a payee that is already set is
            ' never overwritten by this statement.
            sbSqlUpd.Append("  AND a.PAYEE_ID IS NULL ")
            sbSqlUpd.Append("  AND FORMAT(a.PAY_MONTH, 'yyyy/MM') <= @SOKIN_TAISHO_DATE ")
            sbSqlUpd.Append("  AND a.SOKIN_END_FLG < " & 9)
            sbSqlUpd.Append("  AND a.DFG           = " & 0)
            ' Once a payment has a detail row written by the insert functions (kind 3, creator ID
            ' equal to PAY_ID), its payee is no longer reassigned here.
            sbSqlUpd.Append("  AND NOT EXISTS(SELECT SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSqlUpd.Append("                 WHERE  SAKUSEI_MOTO_KBN = 3 ")                   '作成元区分(3：自社資金繰予定表印刷の場合)
            sbSqlUpd.Append("                 AND  SAKUSEI_MOTO_ID  = a.PAY_ID )")

            Dim dicParam = CreateParamDataTable()
            ' Both values come from the caller's row. SOKINDATE is cut to year and month so that
            ' it lines up with the FORMAT output on the SQL side.
            AddParamDataTable(dicParam, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM"))
            AddParamDataTable(dicParam, "@BUKKEN_ID", SqlDbType.Int, row("BUKKEN_ID"))

            ' The affected row count is not checked, so an update that touches zero rows counts as
            ' success.
            ExecSqlCommand(command, sbSqlUpd.ToString, dicParam, timeoutstr)
            log.Info(mdlCommandTextWithParameters)
            ' _counter gates the operation log: an entry is written only when it equals 1, while
            ' the log4net Info entry above is written on every call.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If
            Return True

        Catch ex As Exception
            ' The exception is swallowed after only its stack trace is logged, so callers learn of
            ' the failure solely through the False return.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' INSタスク　資金的の更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsSokinmFromShiharai(command As SqlClient.SqlCommand, createdate As DateTime, timeoutstr As String, row As DataRow) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSqlInsM As New System.Text.StringBuilder
            '①予定表印刷時点で、送金日付より前の支払が入っていないこと
            '②送金先が紐づく送金ルールがあること→UPD文で紐づけ
            '➂資金的に未登録の予定であること

            sbSqlInsM.Append("WITH SUB_BASE AS ( ")
            ' SUB_BASE collects the payments of one building for one owner. Because it filters on
            ' PAYEE_ID = @OWNER_ID, rows whose payee is still null are included only after
            ' UpdShiharaiBukken has assigned them one, so that call must come first for the same
            ' row.
            sbSqlInsM.Append("SELECT ")
            sbSqlInsM.Append("      a.PAY_ID ")                                                                         'PAY_IDを読込
            sbSqlInsM.Append("    , a.PAY_MONTH ")
            sbSqlInsM.Append("    , a.PAY_YOTEI_DATE ")
            sbSqlInsM.Append("    , a.PAYEE_ID ")
            sbSqlInsM.Append("    , a.BUKKEN_ID ")
            ' A null ROOM_ID, meaning a building-level payment, becomes 0, so the detail row
            ' always carries a room value.
            sbSqlInsM.Append("    , ISNULL(a.ROOM_ID, 0) AS ROOM_ID ")
            sbSqlInsM.Append("    , a.KEIYAKU_ID ")
            sbSqlInsM.Append("    , a.KY_SEQ ")
            sbSqlInsM.Append("    , a.PAY_ITEM ")
            sbSqlInsM.Append("    , a.PAY_GAKU ")
            ' Null tax becomes 0 so that the later sum PAY_GAKU + TAX_GAKU is not null. For
            ' example, PAY_GAKU 50000 with no tax gives SOKIN_GAKU 50000.
            sbSqlInsM.Append("    , ISNULL(a.TAX_GAKU,0) AS TAX_GAKU ")
            sbSqlInsM.Append("    , a.SOKIN_END_FLG ")
            ' Correlated lookup for the newest executed (flag 2), undeleted detail row created
            ' from the same payment with a different scheduled date. It is null when no such row
            ' exists, and COALESCE below then stores 0.
            sbSqlInsM.Append("    , (SELECT TOP(1) SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSqlInsM.Append("       WHERE  SOKIN_END_FLG    = " & 2)                           '送金終了区分(2：実行済)
            sbSqlInsM.Append("         AND  SAKUSEI_MOTO_KBN = " & 3)                           '作成元区分(3：自社資金繰予定表印刷の場合)
            sbSqlInsM.Append("         AND  SAKUSEI_MOTO_ID  = a.PAY_ID ")                      '作成元IDが同じで送金予定日が異なるレコード
            sbSqlInsM.Append("         AND  SOKIN_YOTEI_DATE <> @SOKIN_YOTEI_DATE ")
            sbSqlInsM.Append("         AND  DFG            = " & 0)
            sbSqlInsM.Append("       ORDER BY SOKIN_YOTEI_DATE DESC ")
            sbSqlInsM.Append("      ) AS ORG_SOKIN_MEISAI_ID ")
            sbSqlInsM.Append("    , a.BIKO ")
            sbSqlInsM.Append("FROM T_JISHA_PAY  a ")
            ' The filters match those of UpdShiharaiBukken (kind 200, not offset, month not after
            ' target, flag below 9, DFG 0) except that ROOM_ID is not restricted, so room-level
            ' payments are copied too.
            sbSqlInsM.Append("WHERE a.PAY_KBN            =  " & 200)
            sbSqlInsM.Append("  AND a.SOUSAI_FLG         =  0 ")
            sbSqlInsM.Append("  AND a.BUKKEN_ID          =  @BUKKEN_ID ")                            '物件ID
            sbSqlInsM.Append("  AND a.PAYEE_ID           =  @OWNER_ID ")                             '送金先ID(オーナー)
            sbSqlInsM.Append("  AND FORMAT(a.PAY_MONTH, 'yyyy/MM') <= @SOKIN_TAISHO_MONTH ")         '年月指定 このパラメータは親画面で選択した値
            sbSqlInsM.Append("  AND a.SOKIN_END_FLG        <  9 ")                                  '送金終了フラグ(9)を除外
            sbSqlInsM.Append("  AND a.DFG                  = " & 0)                                 '削除済データを対象から外す
            ' This check makes the insert repeatable: a payment that already has a kind-3 detail
            ' row is skipped, so running the statement again for the same building and owner
            ' inserts nothing new for it.
            sbSqlInsM.Append("  AND NOT EXISTS(SELECT SOKIN_MEISAI_ID FROM T_SOKINM ")              '資金的に不存在の時に処理対象にする
            sbSqlInsM.Append("                 WHERE  SAKUSEI_MOTO_KBN = " & 3)                     '作成元区分(3：自社資金繰予定表印刷の場合)
            sbSqlInsM.Append("                 AND  SAKUSEI_MOTO_ID  = a.PAY_ID )")
            sbSqlInsM.Append(") ")
            sbSqlInsM.Append("INSERT INTO T_SOKINM ( ")
            sbSqlInsM.Append("    SOKIN_MEISAI_ID, ")                 '送金明細ID
            sbSqlInsM.Append("    SOKIN_TAISHO_DATE, ")               '送金対象年月日
            sbSqlInsM.Append("    OWNER_ID, ")                        '送金先ID(オーナー)
            sbSqlInsM.Append("    BUKKEN_ID, ")                       '物件ID
            sbSqlInsM.Append("    ROOM_ID, ")                         '部屋ID
            sbSqlInsM.Append("    KEIYAKU_ID, ")                      '契約ID
            sbSqlInsM.Append("    KY_SEQ, ")                          '契約SEQ
            sbSqlInsM.Append("    NYUKIN_ITEM, ")                     '入金項目
            sbSqlInsM.Append("    ZEINUKI_GAKU, ")                    '未消込金額(税抜)
            sbSqlInsM.Append("    TAX_GAKU, ")                        '未消込消費税額
            sbSqlInsM.Append("    SOKIN_GAKU, ")                      '未消込金額(税込)
            sbSqlInsM.Append("    SAKUSEI_MOTO_KBN, ")                '作成元区分
            sbSqlInsM.Append("    SAKUSEI_MOTO_ID, ")                 '作成元ID
            sbSqlInsM.Append("    SAKUSEI_MOTO_SEQ, ")                '作成元SEQ
            sbSqlInsM.Append("    OUTPUT_KBN, ")                      '出力対象区分
            sbSqlInsM.Append("    ORG_SOKIN_MEISAI_ID, ")             '元送金明細ID
            sbSqlInsM.Append("    SOKIN_YOTEI_DATE, ")                '送金予定日
            sbSqlInsM.Append("    SOKIN_END_FLG, ")                   '送金終了フラグ
            sbSqlInsM.Append("    SOKIN_OPE_FLG, ")                   '送金操作済フラグ
            sbSqlInsM.Append("    BIKO, ")                            '備考
            sbSqlInsM.Append("    CREATEID, ")                        '作成者ID
            sbSqlInsM.Append("    CREATEDATE, ")                      '作成日時
            sbSqlInsM.Append("    UPDATEID, ")                        '更新者ID
            sbSqlInsM.Append("    UPDATETIME ")                       '更新日時
            sbSqlInsM.Append(") ")
            sbSqlInsM.Append("  SELECT ")
            ' NEXT VALUE FOR draws a fresh value from seq_SOKINM for every inserted row, so one
            ' statement can insert many rows, each with its own SOKIN_MEISAI_ID.
            sbSqlInsM.Append("    NEXT VALUE FOR seq_SOKINM AS SOKIN_MEISAI_ID, ")                    '送金明細ID
            ' The target date and the scheduled date both receive SOKINDATE exactly as passed, not
            ' the month-only form used for filtering.
            sbSqlInsM.Append("    @SOKIN_YOTEI_DATE AS SOKIN_TAISHO_DATE, ")                          '送金対象年月日
            sbSqlInsM.Append("    @OWNER_ID   AS PAYEE_ID, ")                                         '送金先ID(オーナー)
            sbSqlInsM.Append("    BUKKEN_ID, ")                                                       '物件ID
            sbSqlInsM.Append("    ROOM_ID, ")                                                         '部屋ID
            sbSqlInsM.Append("    KEIYAKU_ID, ")                                                      '契約ID
            sbSqlInsM.Append("    KY_SEQ, ")                                                          '契約SEQ
            sbSqlInsM.Append("    PAY_ITEM, ")                                                        '支払項目
            sbSqlInsM.Append("    PAY_GAKU AS ZEINUKI_GAKU, ")                                        '未消込金額(税抜)
            sbSqlInsM.Append("    TAX_GAKU, ")                                                        '未消込消費税額
            ' Worked example: PAY_GAKU 100000 and TAX_GAKU 10000 give ZEINUKI_GAKU 100000,
            ' TAX_GAKU 10000 and SOKIN_GAKU 110000.
            sbSqlInsM.Append("    PAY_GAKU + TAX_GAKU AS SOKIN_GAKU, ")                               '未消込金額(税込)
            ' Creator kind 3 together with creator ID PAY_ID is the key that the NOT EXISTS checks
            ' here and in UpdShiharaiBukken look for, linking each detail row back to its payment.
            sbSqlInsM.Append("    " & 3 & " AS SAKUSEI_MOTO_KBN, ")                                   '作成元区分
            sbSqlInsM.Append("    PAY_ID AS SAKUSEI_MOTO_ID, ")                       '作成元ID
            sbSqlInsM.Append("    0 AS SAKUSEI_MOTO_SEQ, ")                           '作成元SEQ
            sbSqlInsM.Append("    1 AS OUTPUT_KBN, ")                                 '出力対象区分
            sbSqlInsM.Append("    COALESCE(ORG_SOKIN_MEISAI_ID, 0) AS ORG_SOKIN_MEISAI_ID, ")         '元送金明細ID
            sbSqlInsM.Append("    @SOKIN_YOTEI_DATE AS SOKIN_YOTEI_DATE, ")           '送金予定日
            ' The end flag is copied from the payment, so the SUB_BASE filter keeps it below 9.
            ' The operation flag always starts at 0.
            sbSqlInsM.Append("    SOKIN_END_FLG, ")                                   '送金終了フラグ
            sbSqlInsM.Append("    0 AS SOKIN_OPE_FLG, ")                              '送金操作済フラグ
            sbSqlInsM.Append("    BIKO, ")                                            '備考
            ' Creator and updater are both the logged-in user, and both timestamps are the
            ' caller's createdate, so every row inserted in one call carries the same stamp.
            sbSqlInsM.Append("    @CREATEID AS CREATEID, ")                           '作成者ID
            sbSqlInsM.Append("    @CREATEDATE AS CREATEDATE, ")                       '作成日時
            sbSqlInsM.Append("    @UPDATEID AS UPDATEID, ")                           '更新者ID
            sbSqlInsM.Append("    @UPDATETIME AS UPDATETIME ")                        '更新日時
            sbSqlInsM.Append("FROM SUB_BASE ")

            Dim dicParam = CreateParamDataTable()

            ' @SOKIN_YOTEI_DATE is the raw SOKINDATE sent as VarChar. @SOKIN_TAISHO_MONTH is its
            ' 'yyyy/MM' form and serves only the month filter.
            AddParamDataTable(dicParam, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, row("SOKINDATE"))
            ' The owner comes from SOKINSAKI_ID in the caller's row. It is both the SUB_BASE
            ' filter and the OWNER_ID value written.
            AddParamDataTable(dicParam, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            AddParamDataTable(dicParam, "@BUKKEN_ID", SqlDbType.Int, row("BUKKEN_ID"))
            AddParamDataTable(dicParam, "@SOKIN_TAISHO_MONTH", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM"))
            AddParamDataTable(dicParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dicParam, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(dicParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dicParam, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            AddParamDataTable(dicParam, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(dicParam, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))

            ' Success only means the statement ran: a call that matches no payments inserts
            ' nothing and still returns True.
            ExecSqlCommand(command, sbSqlInsM.ToString, dicParam, timeoutstr)
            log.Info(mdlCommandTextWithParameters)
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If
            Return True

        Catch ex As Exception
            ' Any failure, including one inside ExecSqlCommand, is reduced to a logged stack trace
            ' and a False return.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' INSタスク　資金的の更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsSokinmFromShiharaiB(command As SqlClient.SqlCommand, createdate As DateTime, timeoutstr As String, row As DataRow) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSqlInsM As New System.Text.StringBuilder
            '①予定表印刷時点で、送金日付より前の支払が入っていないこと
            '②送金先が紐づく送金ルールがあること→UPD文で紐づけ
            '➂資金的に未登録の予定であること

            sbSqlInsM.Append("WITH SUB_BASE AS ( ")
            ' The SQL matches InsSokinmFromShiharai except for ROOM_ID, which passes through
            ' SUB_BASE unchanged and becomes 0 only in the final SELECT. The stored value, filters
            ' and row keys are the same.
            sbSqlInsM.Append("SELECT ")
            sbSqlInsM.Append("      a.PAY_ID ")                                                                         'PAY_IDを読込
            sbSqlInsM.Append("    , a.PAY_MONTH ")
            sbSqlInsM.Append("    , a.PAY_YOTEI_DATE ")
            sbSqlInsM.Append("    , a.PAYEE_ID ")
            sbSqlInsM.Append("    , a.BUKKEN_ID ")
            ' ROOM_ID may still be null at this point; it is converted only when the row is
            ' inserted.
            sbSqlInsM.Append("    , a.ROOM_ID ")
            sbSqlInsM.Append("    , a.KEIYAKU_ID ")
            sbSqlInsM.Append("    , a.KY_SEQ ")
            sbSqlInsM.Append("    , a.PAY_ITEM ")
            sbSqlInsM.Append("    , a.PAY_GAKU ")
            ' Null tax becomes 0 so the tax-included sum below stays non-null.
            sbSqlInsM.Append("    , ISNULL(a.TAX_GAKU,0) AS TAX_GAKU ")
            sbSqlInsM.Append("    , a.SOKIN_END_FLG ")
            ' Same newest-executed-row lookup as in InsSokinmFromShiharai, and COALESCE again
            ' stores 0 when nothing is found.
            sbSqlInsM.Append("    , (SELECT TOP(1) SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSqlInsM.Append("       WHERE  SOKIN_END_FLG    = " & 2)                           '送金終了区分(2：実行済)
            sbSqlInsM.Append("         AND  SAKUSEI_MOTO_KBN = " & 3)                           '作成元区分(3：自社資金繰予定表印刷の場合)
            sbSqlInsM.Append("         AND  SAKUSEI_MOTO_ID  = a.PAY_ID ")                      '作成元IDが同じで送金予定日が異なるレコード
            sbSqlInsM.Append("         AND  SOKIN_YOTEI_DATE <> @SOKIN_YOTEI_DATE ")
            sbSqlInsM.Append("         AND  DFG              = " & 0)
            sbSqlInsM.Append("       ORDER BY SOKIN_YOTEI_DATE DESC ")
            sbSqlInsM.Append("      ) AS ORG_SOKIN_MEISAI_ID ")
            sbSqlInsM.Append("    , a.BIKO ")
            sbSqlInsM.Append("FROM T_JISHA_PAY  a ")
            ' These are the same payment filters as in InsSokinmFromShiharai: kind 200, not
            ' offset, this building and owner, month not after target, flag below 9, not deleted.
            sbSqlInsM.Append("WHERE a.PAY_KBN            =  " & 200)
            sbSqlInsM.Append("  AND a.SOUSAI_FLG         =  0 ")
            sbSqlInsM.Append("  AND a.BUKKEN_ID          =  @BUKKEN_ID ")                            '物件ID
            sbSqlInsM.Append("  AND a.PAYEE_ID           =  @OWNER_ID ")                             '送金先ID(オーナー)
            sbSqlInsM.Append("  AND FORMAT(a.PAY_MONTH, 'yyyy/MM') <= @SOKIN_TAISHO_MONTH ")         '年月指定 このパラメータは親画面で選択した値
            sbSqlInsM.Append("  AND a.SOKIN_END_FLG      < " & 9)                                   '送金終了フラグ(9)を除外
            sbSqlInsM.Append("  AND a.DFG                = " & 0)                                   '削除済データを対象から外す
            ' Skipping payments that already have a kind-3 detail row keeps repeated calls from
            ' inserting a second row for the same PAY_ID.
            sbSqlInsM.Append("  AND NOT EXISTS(SELECT SOKIN_MEISAI_ID FROM T_SOKINM ")              '資金的に不存在の時に処理対象にする
            sbSqlInsM.Append("                 WHERE  SAKUSEI_MOTO_KBN = " & 3)                     '作成元区分(3：自社資金繰予定表印刷の場合)
            sbSqlInsM.Append("                 AND  SAKUSEI_MOTO_ID  = a.PAY_ID )")
            sbSqlInsM.Append(") ")
            sbSqlInsM.Append("INSERT INTO T_SOKINM ( ")
            sbSqlInsM.Append("    SOKIN_MEISAI_ID, ")                 '送金明細ID
            sbSqlInsM.Append("    SOKIN_TAISHO_DATE, ")               '送金対象年月日
            sbSqlInsM.Append("    OWNER_ID, ")                        '送金先ID(オーナー)
            sbSqlInsM.Append("    BUKKEN_ID, ")                       '物件ID
            sbSqlInsM.Append("    ROOM_ID, ")                         '部屋ID
            sbSqlInsM.Append("    KEIYAKU_ID, ")                      '契約ID
            sbSqlInsM.Append("    KY_SEQ, ")                          '契約SEQ
            sbSqlInsM.Append("    NYUKIN_ITEM, ")                     '入金項目
            sbSqlInsM.Append("    ZEINUKI_GAKU, ")                    '未消込金額(税抜)
            sbSqlInsM.Append("    TAX_GAKU, ")                        '未消込消費税額
            sbSqlInsM.Append("    SOKIN_GAKU, ")                      '未消込金額(税込)
            sbSqlInsM.Append("    SAKUSEI_MOTO_KBN, ")                '作成元区分
            sbSqlInsM.Append("    SAKUSEI_MOTO_ID, ")                 '作成元ID
            sbSqlInsM.Append("    SAKUSEI_MOTO_SEQ, ")                '作成元SEQ
            sbSqlInsM.Append("    OUTPUT_KBN, ")                      '出力対象区分
            sbSqlInsM.Append("    ORG_SOKIN_MEISAI_ID, ")             '元送金明細ID
            sbSqlInsM.Append("    SOKIN_YOTEI_DATE, ")                '送金予定日
            sbSqlInsM.Append("    SOKIN_END_FLG, ")                   '送金終了フラグ
            sbSqlInsM.Append("    SOKIN_OPE_FLG, ")                   '送金操作済フラグ
            sbSqlInsM.Append("    BIKO, ")                            '備考
            sbSqlInsM.Append("    CREATEID, ")                        '作成者ID
            sbSqlInsM.Append("    CREATEDATE, ")                      '作成日時
            sbSqlInsM.Append("    UPDATEID, ")                        '更新者ID
            sbSqlInsM.Append("    UPDATETIME ")                       '更新日時
            sbSqlInsM.Append(") ")
            sbSqlInsM.Append("  SELECT ")
            ' One sequence value is drawn per inserted row, giving each new detail row its own ID.
            sbSqlInsM.Append("    NEXT VALUE FOR seq_SOKINM AS SOKIN_MEISAI_ID, ")                    '送金明細ID
            sbSqlInsM.Append("    @SOKIN_YOTEI_DATE AS SOKIN_TAISHO_DATE, ")                          '送金対象年月日
            sbSqlInsM.Append("    @OWNER_ID   AS PAYEE_ID, ")                                         '送金先ID(オーナー)
            sbSqlInsM.Append("    BUKKEN_ID, ")                                                       '物件ID
            ' A building-level payment's null room is stored as 0, the same value
            ' InsSokinmFromShiharai writes.
            sbSqlInsM.Append("    ISNULL(ROOM_ID, 0) AS ROOM_ID , ")                                  '部屋ID
            sbSqlInsM.Append("    KEIYAKU_ID, ")                                                      '契約ID
            sbSqlInsM.Append("    KY_SEQ, ")                                                          '契約SEQ
            sbSqlInsM.Append("    PAY_ITEM, ")                                                        '支払項目
            sbSqlInsM.Append("    PAY_GAKU AS ZEINUKI_GAKU, ")                                        '未消込金額(税抜)
            sbSqlInsM.Append("    TAX_GAKU, ")                                                        '未消込消費税額
            ' Worked example: PAY_GAKU 80000 and TAX_GAKU 8000 store SOKIN_GAKU 88000. A payment
            ' with no tax stores its PAY_GAKU unchanged.
            sbSqlInsM.Append("    PAY_GAKU + TAX_GAKU AS SOKIN_GAKU, ")                               '未消込金額(税込)
            ' Kind 3 with creator ID PAY_ID is the key the NOT EXISTS checks match, so each
            ' payment is copied at most once across these statements.
            sbSqlInsM.Append("    " & 3 & " AS SAKUSEI_MOTO_KBN, ")                                   '作成元区分
            sbSqlInsM.Append("    PAY_ID AS SAKUSEI_MOTO_ID, ")                       '作成元ID
            sbSqlInsM.Append("    0 AS SAKUSEI_MOTO_SEQ, ")                           '作成元SEQ
            sbSqlInsM.Append("    1 AS OUTPUT_KBN, ")                                 '出力対象区分
            sbSqlInsM.Append("    COALESCE(ORG_SOKIN_MEISAI_ID, 0) AS ORG_SOKIN_MEISAI_ID, ")         '元送金明細ID
            sbSqlInsM.Append("    @SOKIN_YOTEI_DATE AS SOKIN_YOTEI_DATE, ")           '送金予定日
            sbSqlInsM.Append("    SOKIN_END_FLG, ")                                   '送金終了フラグ
            sbSqlInsM.Append("    0 AS SOKIN_OPE_FLG, ")                              '送金操作済フラグ
            sbSqlInsM.Append("    BIKO, ")                                            '備考
            ' Both the user and the timestamps are shared by every row this call inserts.
            sbSqlInsM.Append("    @CREATEID AS CREATEID, ")                           '作成者ID
            sbSqlInsM.Append("    @CREATEDATE AS CREATEDATE, ")                       '作成日時
            sbSqlInsM.Append("    @UPDATEID AS UPDATEID, ")                           '更新者ID
            sbSqlInsM.Append("    @UPDATETIME AS UPDATETIME ")                        '更新日時
            sbSqlInsM.Append("FROM SUB_BASE ")

            Dim dicParam = CreateParamDataTable()

            ' The values come from the same row fields as in InsSokinmFromShiharai: the raw
            ' SOKINDATE for both dates, and its 'yyyy/MM' form for the month filter.
            AddParamDataTable(dicParam, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, row("SOKINDATE"))
            AddParamDataTable(dicParam, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            AddParamDataTable(dicParam, "@BUKKEN_ID", SqlDbType.Int, row("BUKKEN_ID"))
            AddParamDataTable(dicParam, "@SOKIN_TAISHO_MONTH", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM"))
            AddParamDataTable(dicParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dicParam, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(dicParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dicParam, "@UPDATETIME", SqlDbType.DateTime2, createdate)

            ' As with the other functions, zero inserted rows still counts as success.
            ExecSqlCommand(command, sbSqlInsM.ToString, dicParam, timeoutstr)
            log.Info(mdlCommandTextWithParameters)
            ' The operation log entry is written only when _counter equals 1.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If
            Return True

        Catch ex As Exception
            ' The exception is not rethrown; the caller sees only the False return.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

End Class
