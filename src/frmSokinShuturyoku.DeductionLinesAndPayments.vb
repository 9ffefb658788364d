' Turns an owner's pending deduction records into negative remittance-detail rows in T_SOKINM, and
' points unremitted company payments at a remittance destination, one DataRow of the remittance
' list per call. Each method builds its statement in a StringBuilder and passes the row's values
' through a parameter DataTable to CommonMdl.ExecSqlCommand on the caller's SqlCommand. It then
' logs the command text. All three methods catch any exception, log its stack trace and return
' False, so the caller decides what to do with the open command. Both insert methods accept
' deductions with no ROOM_ID, so their selections can overlap, and the NOT EXISTS check against
' T_SOKINM keeps a deduction from being inserted twice.
Imports System.Text
Imports log4net
Imports System.Data.SqlClient

Partial Public Class frmSokinShuturyoku
    Inherits Form

#Region "Ins(登録)"

    ''' <summary>
    ''' Inserts one T_SOKINM row per matching deduction of kind OwnerKoujo whose KOUJOSAKI_ID is the
    ''' row's SOKINSAKI_ID and whose KOUJO_DATE falls exactly on the row's SOKINDATE. A deduction
    ''' tied to a room is taken only when that room carries the row's contract in KEIYAKU_STATUS 2,
    ''' while one with no building or no room is always taken. Returns True whenever the statement
    ''' ran, even if it inserted nothing.
    ''' </summary>
    Private Function InsSokinmFromKoujyo(ByVal command As SqlCommand, ByVal createdate As Date, timeoutstr As String, ByVal row As DataRow) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbSql As New StringBuilder()


            ' SUB_BASE gathers each candidate deduction with every value the amount formulas need,
            ' so the INSERT below only chooses, negates and reshapes them.
            sbSql.Append("WITH SUB_BASE AS ( ")
            sbSql.Append("SELECT ")
            sbSql.Append("      a.OWNER_KOUJO_ID ")
            sbSql.Append("    , a.KOUJO_DATE ")
            sbSql.Append("    , a.KOUJOSAKI_ID ")
            sbSql.Append("    , a.BUKKEN_ID ")
            sbSql.Append("    , a.ROOM_ID ")
            sbSql.Append("    , a.KEIYAKU_ID ")
            sbSql.Append("    , a.KY_SEQ ")
            sbSql.Append("    , a.KOUJO_ITEM ")
            sbSql.Append("    , a.KOUJO_GAKU ")
            sbSql.Append("    , ISNULL(a.TAX_GAKU,0) AS TAX_GAKU ")
            sbSql.Append("    , a.BUNKATSU_FLG ")
            sbSql.Append("    , a.BUNKATSU_GAKU ")
            sbSql.Append("    , a.BUNKATSU_ZAN_GAKU ")
            sbSql.Append("    , a.SOKIN_END_FLG ")
            ' Finds the newest other detail row for this same deduction that has status
            ' MeisaiTsukuseizumi and a different scheduled date; the INSERT turns "none found"
            ' into 0.
            sbSql.Append("    , (SELECT TOP(1) SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSql.Append("       WHERE  SOKIN_END_FLG    = " & SokinEndFlg.MeisaiTsukuseizumi)
            sbSql.Append("         AND  SAKUSEI_MOTO_KBN = " & SakuseiMotoKbn.Ownerkoujo)
            sbSql.Append("         AND  SAKUSEI_MOTO_ID  = a.OWNER_KOUJO_ID ")
            sbSql.Append("         AND  SOKIN_YOTEI_DATE <> @SOKIN_YOTEI_DATE ")
            sbSql.Append("         AND  DFG              = " & DeleteFlg.Available)
            sbSql.Append("       ORDER BY SOKIN_YOTEI_DATE DESC ")
            sbSql.Append("      ) AS ORG_SOKIN_MEISAI_ID ")
            ' ISNULL gives 0 when nothing has been remitted yet, so the final-installment tax
            ' formula gets a number instead of NULL.
            sbSql.Append("    , ISNULL(c.SOKINZUMI_ZEIGAKU,0) AS SOKINZUMI_ZEIGAKU ")
            sbSql.Append("    , BIKO ")
            sbSql.Append("FROM T_OWNER_KOUJO  a ")
            sbSql.Append("LEFT JOIN (SELECT BUKKEN_ID, ROOM_ID FROM T_KEIYAKU ")
            'V1.58
            sbSql.Append("           WHERE KEIYAKU_ID     = @KEIYAKU_ID ")
            sbSql.Append("             AND KY_SEQ         = @KY_SEQ ")
            sbSql.Append("             AND KEIYAKU_STATUS = 2 ")
            sbSql.Append("             AND DFG            = " & DeleteFlg.Available)
            sbSql.Append("          ) b ")
            sbSql.Append("ON    a.BUKKEN_ID = b.BUKKEN_ID ")
            sbSql.Append("  AND a.ROOM_ID   = b.ROOM_ID ")
            sbSql.Append("LEFT JOIN  ( ")
            ' Totals the tax on detail rows of this deduction that are remitted (Sokinzumi) and
            ' not deleted; ABS is needed because such rows store tax negated, as the INSERT below
            ' writes it.
            sbSql.Append("           SELECT SAKUSEI_MOTO_ID, ABS(SUM(TAX_GAKU)) AS SOKINZUMI_ZEIGAKU ")
            sbSql.Append("           FROM     T_SOKINM ")
            sbSql.Append("           WHERE    SAKUSEI_MOTO_KBN = " & SakuseiMotoKbn.Ownerkoujo)
            'v1.49
            sbSql.Append("             AND    DFG = " & DeleteFlg.Available)
            sbSql.Append("             AND    SOKIN_END_FLG = " & SokinEndFlg.Sokinzumi)
            sbSql.Append("           GROUP BY SAKUSEI_MOTO_ID )   c  ")
            sbSql.Append("ON     a.OWNER_KOUJO_ID = c.SAKUSEI_MOTO_ID ")
            sbSql.Append("WHERE a.KOUJO_KBN            =  " & KoujyoKbn.OwnerKoujo)
            sbSql.Append("  AND a.KOUJOSAKI_ID         =  @OWNER_ID ")
            sbSql.Append("  AND FORMAT(a.KOUJO_DATE, 'yyyy/MM/dd') = @SOKIN_YOTEI_DATE ")
            sbSql.Append("  AND a.SOKIN_END_FLG        < " & SokinEndFlg.Sokinzumi)
            sbSql.Append("  AND a.DFG                  = " & DeleteFlg.Available)
            sbSql.Append("  AND ((a.BUKKEN_ID IS NULL) OR (a.ROOM_ID IS NULL ) OR (b.BUKKEN_ID IS NOT NULL))  ")
            'V1.56
            sbSql.Append("  AND NOT EXISTS(SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL ")
            sbSql.Append("                 WHERE  KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append("                   AND  KY_SEQ     = @KY_SEQ ")
            sbSql.Append("                   AND  FORMAT(CANCEL_DATE, 'yyyy/MM') <= @SEIKYU_HI ")
            sbSql.Append(") ")

            ' Skips any deduction that already has a T_SOKINM row of this source kind, deleted or
            ' not, so rerunning inserts nothing new and InsSokinmFromKoujyoB cannot add the same
            ' deduction again.
            sbSql.Append("  AND NOT EXISTS(SELECT SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSql.Append("                 WHERE  SAKUSEI_MOTO_KBN = " & SakuseiMotoKbn.Ownerkoujo)
            sbSql.Append("                   AND  SAKUSEI_MOTO_ID  = a.OWNER_KOUJO_ID ) ")
            sbSql.Append(") ")

            ' Every amount is written negated because the deduction lowers what is remitted;
            ' SOKIN_GAKU is always ZEINUKI_GAKU plus TAX_GAKU taken from the same branch.
            sbSql.Append("INSERT INTO T_SOKINM ( ")
            sbSql.Append("    SOKIN_MEISAI_ID, ")
            sbSql.Append("    SOKIN_TAISHO_DATE, ")
            sbSql.Append("    OWNER_ID, ")
            sbSql.Append("    BUKKEN_ID, ")
            sbSql.Append("    ROOM_ID, ")
            sbSql.Append("    KEIYAKU_ID, ")
            sbSql.Append("    KY_SEQ, ")
            sbSql.Append("    NYUKIN_ITEM, ")
            sbSql.Append("    ZEINUKI_GAKU, ")
            sbSql.Append("    TAX_GAKU, ")
            sbSql.Append("    SOKIN_GAKU, ")
            sbSql.Append("    SAKUSEI_MOTO_KBN, ")
            sbSql.Append("    SAKUSEI_MOTO_ID, ")
            sbSql.Append("    SAKUSEI_MOTO_SEQ, ")
            sbSql.Append("    OUTPUT_KBN, ")
            sbSql.Append("    ORG_SOKIN_MEISAI_ID, ")
            sbSql.Append("    SOKIN_YOTEI_DATE, ")
            sbSql.Append("    SOKIN_END_FLG, ")
            sbSql.Append("    SOKIN_OPE_FLG, ")
            sbSql.Append("    BIKO, ")
            sbSql.Append("    CREATEID, ")
            sbSql.Append("    CREATEDATE, ")
            sbSql.Append("    UPDATEID, ")
            sbSql.Append("    UPDATETIME ")
            sbSql.Append(") ")
            sbSql.Append("  SELECT ")
            ' Each inserted row draws its own ID from seq_SOKINM.
            sbSql.Append("    NEXT VALUE FOR seq_SOKINM AS SOKIN_MEISAI_ID, ")
            sbSql.Append("    @SOKIN_YOTEI_DATE AS SOKIN_TAISHO_DATE, ")
            sbSql.Append("    KOUJOSAKI_ID AS OWNER_ID, ")
            sbSql.Append("    BUKKEN_ID, ")
            ' A deduction with no room is stored with ROOM_ID 0.
            sbSql.Append("    ISNULL(ROOM_ID, 0) AS ROOM_ID, ")
            sbSql.Append("    KEIYAKU_ID, ")
            sbSql.Append("    KY_SEQ, ")
            sbSql.Append("    KOUJO_ITEM, ")
            ' There are three cases. With no split (BUNKATSU_FLG 0) the full KOUJO_GAKU is taken;
            ' a split whose installment covers what remains takes BUNKATSU_ZAN_GAKU as the last
            ' installment; otherwise one BUNKATSU_GAKU is taken. E.g. installment 10000 with 30000
            ' remaining gives -10000, and with 4000 remaining gives -4000.
            sbSql.Append("    CASE  ")
            sbSql.Append("    WHEN BUNKATSU_FLG = 0 THEN ")
            sbSql.Append("      KOUJO_GAKU * -1 ")
            sbSql.Append("    ELSE ")
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN  BUNKATSU_GAKU >= BUNKATSU_ZAN_GAKU THEN ")
            sbSql.Append("        BUNKATSU_ZAN_GAKU * -1 ")
            sbSql.Append("      ELSE  ")
            sbSql.Append("        BUNKATSU_GAKU * -1 ")
            sbSql.Append("      END ")
            sbSql.Append("    END AS ZEINUKI_GAKU, ")
            ' A regular installment takes tax in proportion to its share of KOUJO_GAKU, e.g.
            ' ROUND(3000*10000/30000,0) = 1000, stored as -1000. The last installment takes
            ' TAX_GAKU minus the remitted tax, e.g. 3000 - 2000 = 1000, so rounding leftovers land
            ' there. A split deduction needs a nonzero KOUJO_GAKU, which is the divisor.
            sbSql.Append("    CASE  ")
            sbSql.Append("    WHEN BUNKATSU_FLG = 0 THEN ")
            sbSql.Append("      TAX_GAKU * -1")
            sbSql.Append("    ELSE ")
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN  BUNKATSU_GAKU >= BUNKATSU_ZAN_GAKU THEN ")
            sbSql.Append("        (TAX_GAKU - SOKINZUMI_ZEIGAKU) * -1 ")
            sbSql.Append("      ELSE  ")
            sbSql.Append("        ROUND(TAX_GAKU * BUNKATSU_GAKU / KOUJO_GAKU, 0) * -1 ")
            sbSql.Append("      END ")
            sbSql.Append("    END AS TAX_GAKU, ")
            ' Makes the same branch choices as the two columns above and adds their results, e.g.
            ' the regular installment above gives -10000 + -1000 = -11000.
            sbSql.Append("    CASE  ")
            sbSql.Append("    WHEN BUNKATSU_FLG = 0 THEN ")
            sbSql.Append("      KOUJO_GAKU * -1 + TAX_GAKU * -1 ")
            sbSql.Append("    ELSE ")
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN  BUNKATSU_GAKU >= BUNKATSU_ZAN_GAKU THEN ")
            sbSql.Append("        BUNKATSU_ZAN_GAKU * -1 + (TAX_GAKU - SOKINZUMI_ZEIGAKU) * -1 ")
            sbSql.Append("      ELSE  ")
            sbSql.Append("        BUNKATSU_GAKU * -1 + ROUND(TAX_GAKU * BUNKATSU_GAKU / KOUJO_GAKU, 0) * -1 ")
            sbSql.Append("      END ")
            sbSql.Append("    END AS SOKIN_GAKU, ")
            ' This literal 2 is written to the column that the filters compare with
            ' SakuseiMotoKbn.Ownerkoujo. The two must stay equal or the NOT EXISTS check will not
            ' see these rows and a rerun will insert duplicates.
            sbSql.Append("    2 AS SAKUSEI_MOTO_KBN, ")
            sbSql.Append("    OWNER_KOUJO_ID AS SAKUSEI_MOTO_ID, ")
            sbSql.Append("    0 AS SAKUSEI_MOTO_SEQ, ")
            sbSql.Append("    1 AS OUTPUT_KBN, ")
            ' Stores 0 when the subquery found no earlier detail row.
            sbSql.Append("    COALESCE(ORG_SOKIN_MEISAI_ID, 0) AS ORG_SOKIN_MEISAI_ID, ")
            sbSql.Append("    @SOKIN_YOTEI_DATE AS SOKIN_YOTEI_DATE, ")
            ' Copies the deduction's own SOKIN_END_FLG without resetting it.
            sbSql.Append("    SOKIN_END_FLG, ")
            sbSql.Append("    0 AS SOKIN_OPE_FLG, ")
            sbSql.Append("    BIKO, ")
            sbSql.Append("    @CREATEID AS CREATEID, ")
            sbSql.Append("    @CREATEDATE AS CREATEDATE, ")
            sbSql.Append("    @UPDATEID AS UPDATEID, ")
            sbSql.Append("    @UPDATETIME AS UPDATETIME ")
            sbSql.Append("FROM SUB_BASE ")


            ' Row values reach the SQL only as parameters; the statement text embeds nothing but
            ' enum values.
            Dim param As DataTable = CommonMdl.CreateParamDataTable()
            ' One formatted value serves as both SOKIN_TAISHO_DATE and SOKIN_YOTEI_DATE, and it is
            ' also the day the KOUJO_DATE filter matches against.
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM/dd"))
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            AddParamDataTable(param, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, IIf(IsDBNull(row("SOKINSAKI_KOUZA_SEQ")), "", row("SOKINSAKI_KOUZA_SEQ")))
            ' The billing date is cut down to 'yyyy/MM' for the cancellation-month comparison.
            AddParamDataTable(param, "@SEIKYU_HI", SqlDbType.VarChar, Format(row("TAISHO_SEIKYU_DATE"), "yyyy/MM"))
            ' The login user and the single createdate fill both the creation and the update
            ' stamps, so every row from one call shares one timestamp.
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            ' Contract ID and sequence feed both the active-contract join and the cancellation
            ' check.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))

            CommonMdl.ExecSqlCommand(command, sbSql.ToString, param, timeoutstr)

            log.Info(mdlCommandTextWithParameters)

            ' The info log above is written on every call, but the operation log gets the same
            ' text only when _counter equals 1.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(ProgramInfo.Sokin, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            Return True

        Catch ex As Exception
            ' Any failure, SQL errors included, is logged only as a stack trace and reported by
            ' returning False; nothing is rethrown, so the caller must check the result.
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Variant of InsSokinmFromKoujyo for building-wide deductions. It takes only deductions on the
    ''' row's BUKKEN_ID that have no ROOM_ID, and it applies neither the active-contract join nor
    ''' the cancellation check. ID, amount, tax and ORG_SOKIN_MEISAI_ID rules are the same as in
    ''' InsSokinmFromKoujyo.
    ''' </summary>
    Private Function InsSokinmFromKoujyoB(ByVal command As SqlCommand, ByVal createdate As Date, timeoutstr As String, ByVal row As DataRow) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbSql As New StringBuilder()


            ' The CTE matches the one in InsSokinmFromKoujyo minus the contract join, so
            ' KEIYAKU_ID and KY_SEQ come only from the deduction row itself.
            sbSql.Append("WITH SUB_BASE AS ( ")
            sbSql.Append("SELECT ")
            sbSql.Append("      a.OWNER_KOUJO_ID ")
            sbSql.Append("    , a.KOUJO_DATE ")
            sbSql.Append("    , a.KOUJOSAKI_ID ")
            sbSql.Append("    , a.BUKKEN_ID ")
            sbSql.Append("    , a.ROOM_ID ")
            sbSql.Append("    , a.KEIYAKU_ID ")
            sbSql.Append("    , a.KY_SEQ ")
            sbSql.Append("    , a.KOUJO_ITEM ")
            sbSql.Append("    , a.KOUJO_GAKU ")
            sbSql.Append("    , ISNULL(a.TAX_GAKU,0) AS TAX_GAKU ")
            sbSql.Append("    , a.BUNKATSU_FLG ")
            sbSql.Append("    , a.BUNKATSU_GAKU ")
            sbSql.Append("    , a.BUNKATSU_ZAN_GAKU ")
            sbSql.Append("    , a.SOKIN_END_FLG ")
            sbSql.Append("    , (SELECT TOP(1) SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSql.Append("       WHERE  SOKIN_END_FLG    = " & SokinEndFlg.MeisaiTsukuseizumi)
            sbSql.Append("         AND  SAKUSEI_MOTO_KBN = " & SakuseiMotoKbn.Ownerkoujo)
            sbSql.Append("         AND  SAKUSEI_MOTO_ID  = a.OWNER_KOUJO_ID ")
            sbSql.Append("         AND  SOKIN_YOTEI_DATE <> @SOKIN_YOTEI_DATE ")
            sbSql.Append("         AND  DFG            = " & DeleteFlg.Available)
            sbSql.Append("       ORDER BY SOKIN_YOTEI_DATE DESC ")
            sbSql.Append("      ) AS ORG_SOKIN_MEISAI_ID ")
            sbSql.Append("    , ISNULL(c.SOKINZUMI_ZEIGAKU,0) AS SOKINZUMI_ZEIGAKU ")
            sbSql.Append("    , BIKO ")
            sbSql.Append("FROM T_OWNER_KOUJO  a ")
            'v1.4.7 毎月送金対応
            sbSql.Append("LEFT JOIN  ( ")
            sbSql.Append("           SELECT SAKUSEI_MOTO_ID, ABS(SUM(TAX_GAKU)) AS SOKINZUMI_ZEIGAKU ")
            sbSql.Append("           FROM     T_SOKINM ")
            sbSql.Append("           WHERE    SAKUSEI_MOTO_KBN = " & SakuseiMotoKbn.Ownerkoujo)
            'v1.49
            sbSql.Append("             AND    DFG = " & DeleteFlg.Available)
            sbSql.Append("             AND    SOKIN_END_FLG = " & SokinEndFlg.Sokinzumi)
            sbSql.Append("           GROUP BY SAKUSEI_MOTO_ID )   c  ")
            sbSql.Append("ON     a.OWNER_KOUJO_ID = c.SAKUSEI_MOTO_ID ")
            sbSql.Append("WHERE a.KOUJO_KBN     =  " & KoujyoKbn.OwnerKoujo)
            sbSql.Append("  AND a.KOUJOSAKI_ID  =  @OWNER_ID ")
            ' Matching on @BUKKEN_ID drops deductions that name no building, which
            ' InsSokinmFromKoujyo accepts.
            sbSql.Append("  AND a.BUKKEN_ID     =  @BUKKEN_ID ")
            ' Only building-level deductions qualify. InsSokinmFromKoujyo may select the same
            ' ones, and the NOT EXISTS below stops a second insert.
            sbSql.Append("  AND a.ROOM_ID  IS NULL ")
            sbSql.Append("  AND FORMAT(a.KOUJO_DATE, 'yyyy/MM/dd') = @SOKIN_YOTEI_DATE ")
            sbSql.Append("  AND a.SOKIN_END_FLG < " & SokinEndFlg.Sokinzumi)
            sbSql.Append("  AND a.DFG           = " & DeleteFlg.Available)
            sbSql.Append("  AND NOT EXISTS(SELECT SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSql.Append("                 WHERE  SAKUSEI_MOTO_KBN = " & SakuseiMotoKbn.Ownerkoujo)
            sbSql.Append("                   AND  SAKUSEI_MOTO_ID  = a.OWNER_KOUJO_ID ) ")
            sbSql.Append(") ")

            sbSql.Append("INSERT INTO T_SOKINM ( ")
            sbSql.Append("    SOKIN_MEISAI_ID, ")
            sbSql.Append("    SOKIN_TAISHO_DATE, ")
            sbSql.Append("    OWNER_ID, ")
            sbSql.Append("    BUKKEN_ID, ")
            sbSql.Append("    ROOM_ID, ")
            sbSql.Append("    KEIYAKU_ID, ")
            sbSql.Append("    KY_SEQ, ")
            sbSql.Append("    NYUKIN_ITEM, ")
            sbSql.Append("    ZEINUKI_GAKU, ")
            sbSql.Append("    TAX_GAKU, ")
            sbSql.Append("    SOKIN_GAKU, ")
            sbSql.Append("    SAKUSEI_MOTO_KBN, ")
            sbSql.Append("    SAKUSEI_MOTO_ID, ")
            sbSql.Append("    SAKUSEI_MOTO_SEQ, ")
            sbSql.Append("    OUTPUT_KBN, ")
            sbSql.Append("    ORG_SOKIN_MEISAI_ID, ")
            sbSql.Append("    SOKIN_YOTEI_DATE, ")
            sbSql.Append("    SOKIN_END_FLG, ")
            sbSql.Append("    SOKIN_OPE_FLG, ")
            sbSql.Append("    BIKO, ")
            sbSql.Append("    CREATEID, ")
            sbSql.Append("    CREATEDATE, ")
            sbSql.Append("    UPDATEID, ")
            sbSql.Append("    UPDATETIME ")
            sbSql.Append(") ")
            sbSql.Append("  SELECT ")
            sbSql.Append("    NEXT VALUE FOR seq_SOKINM AS SOKIN_MEISAI_ID, ")
            sbSql.Append("    @SOKIN_YOTEI_DATE AS SOKIN_TAISHO_DATE, ")
            sbSql.Append("    KOUJOSAKI_ID AS OWNER_ID, ")
            sbSql.Append("    BUKKEN_ID, ")
            sbSql.Append("    ISNULL(ROOM_ID, 0) AS ROOM_ID, ")
            sbSql.Append("    KEIYAKU_ID, ")
            sbSql.Append("    KY_SEQ, ")
            sbSql.Append("    KOUJO_ITEM, ")
            ' Uses the same three-way split as InsSokinmFromKoujyo; a change to any amount or tax
            ' formula must be made in both methods to keep both kinds of deduction consistent.
            sbSql.Append("    CASE  ")
            sbSql.Append("    WHEN BUNKATSU_FLG = 0 THEN ")
            sbSql.Append("      KOUJO_GAKU * -1 ")
            sbSql.Append("    ELSE ")
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN  BUNKATSU_GAKU >= BUNKATSU_ZAN_GAKU THEN ")
            sbSql.Append("        BUNKATSU_ZAN_GAKU * -1 ")
            sbSql.Append("      ELSE  ")
            sbSql.Append("        BUNKATSU_GAKU * -1 ")
            sbSql.Append("      END ")
            sbSql.Append("    END AS ZEINUKI_GAKU, ")
            sbSql.Append("    CASE  ")
            sbSql.Append("    WHEN BUNKATSU_FLG = 0 THEN ")
            sbSql.Append("      TAX_GAKU * -1")
            sbSql.Append("    ELSE ")
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN  BUNKATSU_GAKU >= BUNKATSU_ZAN_GAKU THEN ")
            sbSql.Append("        (TAX_GAKU - SOKINZUMI_ZEIGAKU) * -1 ")
            sbSql.Append("      ELSE  ")
            sbSql.Append("        ROUND(TAX_GAKU * BUNKATSU_GAKU / KOUJO_GAKU, 0) * -1 ")
            sbSql.Append("      END ")
            sbSql.Append("    END AS TAX_GAKU, ")
            sbSql.Append("    CASE  ")
            sbSql.Append("    WHEN BUNKATSU_FLG = 0 THEN ")
            sbSql.Append("      KOUJO_GAKU * -1 + TAX_GAKU * -1 ")
            sbSql.Append("    ELSE ")
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN  BUNKATSU_GAKU >= BUNKATSU_ZAN_GAKU THEN ")
            sbSql.Append("        BUNKATSU_ZAN_GAKU * -1 + (TAX_GAKU - SOKINZUMI_ZEIGAKU) * -1 ")
            sbSql.Append("      ELSE  ")
            sbSql.Append("        BUNKATSU_GAKU * -1 + ROUND(TAX_GAKU * BUNKATSU_GAKU / KOUJO_GAKU, 0) * -1 ")
            sbSql.Append("      END ")
            sbSql.Append("    END AS SOKIN_GAKU, ")
            sbSql.Append("    2 AS SAKUSEI_MOTO_KBN, ")
            sbSql.Append("    OWNER_KOUJO_ID AS SAKUSEI_MOTO_ID, ")
            sbSql.Append("    0 AS SAKUSEI_MOTO_SEQ, ")
            sbSql.Append("    1 AS OUTPUT_KBN, ")
            sbSql.Append("    COALESCE(ORG_SOKIN_MEISAI_ID, 0) AS ORG_SOKIN_MEISAI_ID, ")
            sbSql.Append("    @SOKIN_YOTEI_DATE AS SOKIN_YOTEI_DATE, ")
            sbSql.Append("    SOKIN_END_FLG, ")
            sbSql.Append("    0 AS SOKIN_OPE_FLG, ")
            sbSql.Append("    BIKO, ")
            sbSql.Append("    @CREATEID AS CREATEID, ")
            sbSql.Append("    @CREATEDATE AS CREATEDATE, ")
            sbSql.Append("    @UPDATEID AS UPDATEID, ")
            sbSql.Append("    @UPDATETIME AS UPDATETIME ")
            sbSql.Append("FROM SUB_BASE ")


            ' Supplies only the parameters this statement uses; the building comes straight from
            ' the row, not through a contract.
            Dim param As DataTable = CommonMdl.CreateParamDataTable()
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM/dd"))
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, row("BUKKEN_ID"))
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, createdate)

            CommonMdl.ExecSqlCommand(command, sbSql.ToString, param, timeoutstr)

            log.Info(mdlCommandTextWithParameters)

            ' As in the other insert, only the operation log depends on _counter being 1.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(ProgramInfo.Sokin, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            Return True

        Catch ex As Exception
            ' Failures are swallowed here as well, and False is the only signal.
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Points T_JISHA_PAY rows for the row's building and room at the row's SOKINSAKI_ID and
    ''' account sequence. It touches only rows with PAY_KBN 200, SOUSAI_FLG 0, SOKIN_END_FLG below
    ''' 9, DFG 0 and no T_SOKINM row of source kind 3 for their PAY_ID. Returns True even when no
    ''' row matched.
    ''' </summary>
    Private Function UpdShiharai(ByVal command As SqlCommand, ByVal createdate As Date, timeoutstr As String, ByVal row As DataRow) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbSql As New StringBuilder()

            sbSql.Append("UPDATE T_JISHA_PAY ")
            sbSql.Append("SET PAYEE_ID = @PAYEE_ID ")
            'v.1.4.8 
            sbSql.Append(",   SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")
            ' When KANRI_KEITAI is Kinai, the payment keeps its existing contract ID and sequence;
            ' otherwise both are overwritten with the row's contract.
            If row("KANRI_KEITAI") <> KanriKeitai.Kinai Then
                sbSql.Append(",   KEIYAKU_ID = @KEIYAKU_ID ")
                sbSql.Append(",   KY_SEQ = @KY_SEQ ")
            End If
            ' In this UPDATE ... FROM form the unprefixed BUKKEN_ID, ROOM_ID and PAY_MONTH also
            ' resolve to T_JISHA_PAY, and PAY_ID in the subquery refers to the row being updated.
            sbSql.Append("FROM T_JISHA_PAY a ")
            sbSql.Append("WHERE a.PAY_KBN       =  200 ")
            sbSql.Append("  AND a.SOUSAI_FLG    =  0 ")
            sbSql.Append("  AND BUKKEN_ID       =  @BUKKEN_ID ")
            sbSql.Append("  AND ROOM_ID         =  @ROOM_ID ")
            ' Comparing zero-padded 'yyyy/MM' text takes every qualifying payment up to and
            ' including the remittance month, so payments left over from earlier months are
            ' updated too.
            sbSql.Append("  AND FORMAT(PAY_MONTH, 'yyyy/MM') <= @SOKIN_TAISHO_DATE ")
            sbSql.Append("  AND a.SOKIN_END_FLG <  9 ")
            sbSql.Append("  AND a.DFG           =  0 ")
            sbSql.Append("  AND NOT EXISTS(SELECT SOKIN_MEISAI_ID FROM T_SOKINM ")
            sbSql.Append("                 WHERE  SAKUSEI_MOTO_KBN = 3 ")
            sbSql.Append("                 AND  SAKUSEI_MOTO_ID  = a.PAY_ID )")

            Dim param As DataTable = CommonMdl.CreateParamDataTable()
            ' SOKINDATE is cut down to 'yyyy/MM' here, unlike the day-exact date used by the two
            ' insert methods.
            AddParamDataTable(param, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM"))
            AddParamDataTable(param, "@PAYEE_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            'v1.4.8
            AddParamDataTable(param, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, row("SOKINSAKI_KOUZA_SEQ"))
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, row("BUKKEN_ID"))
            AddParamDataTable(param, "@ROOM_ID", SqlDbType.Int, row("ROOM_ID"))
            ' These two parameters are always supplied, though the SQL uses them only when
            ' KANRI_KEITAI is not Kinai.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))

            CommonMdl.ExecSqlCommand(command, sbSql.ToString, param, timeoutstr)

            log.Info(mdlCommandTextWithParameters)

            ' As in the inserts, the operation log is written only when _counter is 1.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(ProgramInfo.Sokin, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            Return True

        Catch ex As Exception
            ' The exception is logged and swallowed, and the caller sees only False.
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#End Region

End Class
