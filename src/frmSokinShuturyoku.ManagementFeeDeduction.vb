' Builds and runs one INSERT ... SELECT that records a management-fee deduction in T_OWNER_KOUJO
' for a single contract and billing month. The first CTE sums a rate-based fee per contract from
' the month's billing detail lines. The second CTE picks either a fixed fee or that sum and
' derives its consumption tax. The final SELECT inserts the result unless an active row for the
' same contract, sequence, date and item 9950 already exists. Inputs come from the passed DataRow,
' the login info and the app settings, and the statement runs on the caller's command with the
' caller's timeout.
Imports System.Text
Imports System.Configuration
Imports System.Reflection
Imports log4net

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

#Region "送金予定データ一括作成 OWNER_KOUJOへの登録"
    ''' <summary>
    ''' Returns True once the statement has run and been logged, and False after any exception,
    ''' which is logged and not rethrown, so callers must check the result. The row must supply
    ''' SOKINDATE, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, GYOMU_KIKAN_FROM, KEIYAKU_ID, KY_SEQ and
    ''' TAISHO_SEIKYU_DATE.
    ''' </summary>
    Private Function MakeKanriTesuryoKoujyo(ByVal command As SqlClient.SqlCommand, ByVal createdate As Date, ByVal timeoutstr As String, ByVal row As DataRow) As Boolean
        ' The logger is keyed by this method's name, so log lines can be traced back to this step.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSql As New StringBuilder
            ' SUB_RYORITSU_TESURYO computes a fee for each qualifying billing detail line and sums
            ' those fees into one row per KEIYAKU_ID and KY_SEQ.
            sbSql.Append("WITH SUB_RYORITSU_TESURYO AS ( ")
            sbSql.Append("SELECT  KEIYAKU_ID, KY_SEQ, SUM(RYORITSU_TESURYO) AS RYORITSU_TESURYO ")
            sbSql.Append("FROM ")
            sbSql.Append(" (SELECT ")
            sbSql.Append("      KEIYAKU_ID ")
            sbSql.Append("    , KY_SEQ ")
            sbSql.Append("    , CASE ")
            ' Fixed-fee contracts (CALC_RULE_KBN = 1) contribute 0 here, because SUB_BASE takes
            ' their TEIGAKU instead.
            sbSql.Append("      WHEN CALC_RULE_KBN = 1 THEN 0 ")
            sbSql.Append("      ELSE ")
            sbSql.Append("        CASE ")
            ' KANRI_FEE_CALC_KETA sets the rounding unit: 1 means tens, 2 means hundreds, and any
            ' other value means whole yen. KANRI_FEE_CALC_HASU_KBN chooses the rounding: 0 floors,
            ' 2 ceils, and anything else rounds. For example, with 123456 × 5 = 617280, dividing
            ' by 1000 gives 617.28, the floor is 617, and multiplying by 10 gives 6170.
            sbSql.Append("        WHEN KANRI_FEE_CALC_KETA = 1  THEN ")
            sbSql.Append("          CASE ")
            sbSql.Append("          WHEN KANRI_FEE_CALC_HASU_KBN = 0 THEN ")
            sbSql.Append("            FLOOR(SOKIN_YOTEI_GAKU * TESURYO_RATE / 1000) * 10 ")
            sbSql.Append("          WHEN KANRI_FEE_CALC_HASU_KBN = 2 THEN ")
            sbSql.Append("            CEILING(SOKIN_YOTEI_GAKU * TESURYO_RATE / 1000) * 10 ")
            sbSql.Append("          ELSE ")
            ' The rounding branch rounds the whole-yen value to a tens position, so 617280 / 100 =
            ' 6172.8 and ROUND(..., -1) gives 6170.
            sbSql.Append("            ROUND(SOKIN_YOTEI_GAKU * TESURYO_RATE / 100,  -1) ")
            sbSql.Append("          END ")
            sbSql.Append("        WHEN KANRI_FEE_CALC_KETA = 2  THEN ")
            sbSql.Append("          CASE ")
            sbSql.Append("          WHEN KANRI_FEE_CALC_HASU_KBN = 0 THEN ")
            sbSql.Append("            FLOOR(SOKIN_YOTEI_GAKU * TESURYO_RATE / 10000) * 100 ")
            sbSql.Append("          WHEN KANRI_FEE_CALC_HASU_KBN = 2 THEN ")
            sbSql.Append("            CEILING(SOKIN_YOTEI_GAKU * TESURYO_RATE / 10000) * 100 ")
            sbSql.Append("          ELSE ")
            sbSql.Append("            ROUND(SOKIN_YOTEI_GAKU * TESURYO_RATE / 100 , -2) ")
            sbSql.Append("          END ")
            sbSql.Append("        ELSE ")
            ' With no digit setting, the fee stays at whole-yen precision and only the 0/2/other
            ' rounding rule applies.
            sbSql.Append("          CASE ")
            sbSql.Append("          WHEN KANRI_FEE_CALC_HASU_KBN = 0 THEN ")
            sbSql.Append("            FLOOR(SOKIN_YOTEI_GAKU * TESURYO_RATE / 100) ")
            sbSql.Append("          WHEN KANRI_FEE_CALC_HASU_KBN = 2 THEN ")
            sbSql.Append("            CEILING(SOKIN_YOTEI_GAKU * TESURYO_RATE / 100) ")
            sbSql.Append("          ELSE ")
            sbSql.Append("            ROUND(SOKIN_YOTEI_GAKU * TESURYO_RATE / 100, 0) ")
            sbSql.Append("          END ")
            sbSql.Append("        END ")
            sbSql.Append("      END AS  RYORITSU_TESURYO ")
            sbSql.Append("  FROM ")
            sbSql.Append("   ( ")
            sbSql.Append("    SELECT ")
            sbSql.Append("        a.KEIYAKU_ID ")
            sbSql.Append("      , a.KY_SEQ ")
            sbSql.Append("      , b.CALC_RULE_KBN ")
            sbSql.Append("      , c.KANRI_FEE_CALC_KETA ")
            sbSql.Append("      , c.KANRI_FEE_CALC_HASU_KBN ")
            sbSql.Append("      , b.TESURYO_RATE ")
            ' SOKIN_YOTEI_GAKU is the planned remittance per line, calculated as SEIKYU_GAKU ×
            ' SOKIN_RATE / 100 and rounded by the company's OTHER_HASU_KBN using the same
            ' 0/2/other rule. A non-zero TAX_INC_KBN adds TAX_GAKU to the base first, and a null
            ' TAX_GAKU counts as 0.
            sbSql.Append("      , CASE ")
            sbSql.Append("        WHEN   b.CALC_RULE_KBN = 1 THEN  0 ")
            sbSql.Append("        ELSE ")
            sbSql.Append("          CASE ")
            sbSql.Append("          WHEN    c.OTHER_HASU_KBN = 0 THEN ")
            sbSql.Append("            CASE ")
            sbSql.Append("            WHEN  b.TAX_INC_KBN = 0  THEN ")
            sbSql.Append("              FLOOR(a.SEIKYU_GAKU  * b.SOKIN_RATE / 100) ")
            sbSql.Append("            ELSE ")
            sbSql.Append("              FLOOR((a.SEIKYU_GAKU + ISNULL(a.TAX_GAKU,0))  * b.SOKIN_RATE / 100) ")
            sbSql.Append("            END ")
            sbSql.Append("          WHEN    c.OTHER_HASU_KBN = 2 THEN ")
            sbSql.Append("            CASE ")
            sbSql.Append("            WHEN  b.TAX_INC_KBN = 0  THEN ")
            sbSql.Append("              CEILING(a.SEIKYU_GAKU  * b.SOKIN_RATE / 100) ")
            sbSql.Append("            ELSE ")
            sbSql.Append("              CEILING((a.SEIKYU_GAKU + ISNULL(a.TAX_GAKU,0))  * b.SOKIN_RATE / 100) ")
            sbSql.Append("            END ")
            sbSql.Append("          ELSE ")
            sbSql.Append("            CASE ")
            sbSql.Append("            WHEN  b.TAX_INC_KBN = 0  THEN ")
            sbSql.Append("              ROUND(a.SEIKYU_GAKU  * b.SOKIN_RATE / 100, 0) ")
            sbSql.Append("            ELSE ")
            sbSql.Append("              ROUND((a.SEIKYU_GAKU + ISNULL(a.TAX_GAKU,0))  * b.SOKIN_RATE / 100, 0) ")
            sbSql.Append("            END ")
            sbSql.Append("          END ")
            sbSql.Append("        END AS SOKIN_YOTEI_GAKU ")
            sbSql.Append("    FROM ")
            sbSql.Append("    ( ")
            ' Subquery a holds the non-deleted billing detail lines for this contract and sequence
            ' whose header date falls in the target month. The month is matched as 'yyyy/MM' text
            ' against @SEIKYU_HI.
            sbSql.Append("      SELECT ")
            sbSql.Append("          bb.KEIYAKU_ID ")
            sbSql.Append("        , bb.KY_SEQ ")
            sbSql.Append("        , aa.NYUKIN_ITEM ")
            sbSql.Append("        , aa.SEIKYU_GAKU ")
            sbSql.Append("        , aa.TAX_GAKU ")
            sbSql.Append("        , bb.HIWARI_KBN ")
            sbSql.Append("        , bb.NYUKIN_FLG ")
            sbSql.Append("        , aa.SOKIN_END_FLG ")
            sbSql.Append("      FROM   T_SEIKYUM     aa ")
            sbSql.Append("      INNER JOIN T_SEIKYU  bb ")
            sbSql.Append("      ON     aa.SEIKYU_ID    = bb.SEIKYU_ID  ")
            sbSql.Append("      WHERE  bb.KEIYAKU_ID   = @KEIYAKU_ID ")
            sbSql.Append("        And  bb.KY_SEQ       = @KY_SEQ ")
            sbSql.Append("        And  FORMAT(bb.SEIKYU_DATE,'yyyy/MM')  = @SEIKYU_HI ")
            sbSql.Append("        And  aa.DFG          = " & 0)
            sbSql.Append("        And  bb.DFG          = " & 0)
            sbSql.Append("    ) a ")
            sbSql.Append("    INNER JOIN ")
            sbSql.Append("    ( ")
            ' Subquery b holds the per-item remittance rules for the business period that starts
            ' at @TAISHO_KIKAN_FROM. It keeps only rules whose contract has status 2 and is not
            ' deleted, whose KANRI_KEITAI is 3 or less, and whose building has OWN_CLASS_CD 2.
            sbSql.Append("      SELECT ")
            sbSql.Append("          dd.KEIYAKU_ID ")
            sbSql.Append("        , dd.KY_SEQ ")
            sbSql.Append("        , cc.NYUKIN_ITEM ")
            sbSql.Append("        , dd.KANRI_FEE_SEIKYU_KBN_KEIYAKU ")
            sbSql.Append("        , dd.KANRI_FEE_SEIKYU_KBN_CANCEL ")
            sbSql.Append("        , dd.MANGAKU_SOKIN_KBN ")
            sbSql.Append("        , cc.SOKIN_RATE ")
            sbSql.Append("        , cc.TESURYO_RATE ")
            sbSql.Append("        , dd.CALC_RULE_KBN ")
            sbSql.Append("        , dd.TAX_INC_KBN ")
            sbSql.Append("        , cc.TAINOU_HOSHO_FLG ")
            sbSql.Append("      FROM  T_KEIYAKU_SOKIN_RULE cc ")
            sbSql.Append("      INNER JOIN T_SOKIN_RULE    dd ")
            sbSql.Append("      ON         cc.KEIYAKU_ID       = dd.KEIYAKU_ID  ")
            sbSql.Append("        And      cc.KY_SEQ           = dd.KY_SEQ  ")
            sbSql.Append("        And      cc.GYOMU_KIKAN_FROM = dd.GYOMU_KIKAN_FROM  ")
            sbSql.Append("      INNER JOIN T_KEIYAKU       ee  ")
            sbSql.Append("      ON         cc.KEIYAKU_ID       = ee.KEIYAKU_ID  ")
            sbSql.Append("        And      cc.KY_SEQ           = ee.KY_SEQ  ")
            sbSql.Append("        And      ee.KEIYAKU_STATUS   = 2 ")
            sbSql.Append("        And      ee.DFG              = " & 0)
            sbSql.Append("      INNER JOIN T_BUKKEN       ff  ")
            sbSql.Append("      ON         ee.BUKKEN_ID        = ff.BUKKEN_ID  ")
            sbSql.Append("      WHERE      cc.KEIYAKU_ID       = @KEIYAKU_ID ")
            sbSql.Append("        And      cc.KY_SEQ           = @KY_SEQ ")
            sbSql.Append("        And      cc.GYOMU_KIKAN_FROM = @TAISHO_KIKAN_FROM ")
            sbSql.Append("        And      dd.KANRI_KEITAI    <= 3 ")
            sbSql.Append("        And      cc.DFG              = " & 0)
            sbSql.Append("        And      ff.OWN_CLASS_CD     = 2 ")
            sbSql.Append("    ) b ")
            ' The join includes NYUKIN_ITEM, so a detail line whose item has no matching rule
            ' contributes nothing to the fee.
            sbSql.Append("    ON     a.KEIYAKU_ID  =  b.KEIYAKU_ID ")
            sbSql.Append("      And  a.KY_SEQ      =  b.KY_SEQ ")
            sbSql.Append("      And  a.NYUKIN_ITEM =  b.NYUKIN_ITEM ")
            ' The company row supplies the rounding settings for every line. If no row matches
            ' @COMPANY_ID, the whole query yields nothing and no deduction is inserted.
            sbSql.Append("    INNER JOIN   M_COMPANY  c ")
            sbSql.Append("    ON     c.COMPANY_ID  =  @COMPANY_ID ")
            sbSql.Append("    WHERE ")
            ' Lines with SOKIN_END_FLG of 4 or more are excluded. When either KANRI_FEE_SEIKYU_KBN
            ' flag is 1, only lines with HIWARI_KBN = 0 count. If either flag has any value other
            ' than 0 or 1, every line is dropped.
            sbSql.Append("           a.SOKIN_END_FLG < 4 ")
            sbSql.Append("      And  ((b.KANRI_FEE_SEIKYU_KBN_KEIYAKU  = 0) Or ")
            sbSql.Append("            ((b.KANRI_FEE_SEIKYU_KBN_KEIYAKU = 1) And (a.HIWARI_KBN = 0)) ")
            sbSql.Append("           ) ")
            sbSql.Append("      And  ((b.KANRI_FEE_SEIKYU_KBN_CANCEL  = 0) Or ")
            sbSql.Append("            ((b.KANRI_FEE_SEIKYU_KBN_CANCEL = 1) And (a.HIWARI_KBN = 0)) ")
            sbSql.Append("           ) ")
            ' When MANGAKU_SOKIN_KBN is 0, a line counts if NYUKIN_FLG is non-zero or the rule has
            ' TAINOU_HOSHO_FLG = 1. When it is 1, only NYUKIN_FLG values 1 or 3 count. Any other
            ' value excludes the line.
            sbSql.Append("      And  (((b.MANGAKU_SOKIN_KBN  = 0) And ((a.NYUKIN_FLG <> 0) Or (b.TAINOU_HOSHO_FLG   = 1))) Or ")
            sbSql.Append("            ((b.MANGAKU_SOKIN_KBN  = 1) And ((a.NYUKIN_FLG  = 1) Or (a.NYUKIN_FLG = 3))) ")
            sbSql.Append("           ) ")
            sbSql.Append("   ) s1 ")
            sbSql.Append("  ) S11 ")
            ' If no line survives the filters, this CTE has no row for the contract. SUB_BASE
            ' inner-joins to it, so even a fixed-fee contract then gets no deduction.
            sbSql.Append("  GROUP BY KEIYAKU_ID, KY_SEQ ")
            sbSql.Append("), ")
            sbSql.Append("SUB_BASE AS ")
            sbSql.Append("( ")
            sbSql.Append("  SELECT ")
            sbSql.Append("      KEIYAKU_ID, ")
            sbSql.Append("      KY_SEQ, ")
            sbSql.Append("      BUKKEN_ID, ")
            sbSql.Append("      ROOM_ID, ")
            sbSql.Append("      TAX_RATE, ")
            sbSql.Append("      KANRI_TESURYO AS  KANRI_TESURYO_MUCHO, ")
            sbSql.Append("      KANRI_FEE_KAZEI_KBN, ")
            sbSql.Append("      KANRI_FEE_INC_KBN, ")
            ' TESURYO_TAX is 0 for a non-taxable fee. For a tax-exclusive fee (INC_KBN 0) it is
            ' fee × rate / 100, and for a tax-inclusive fee it is fee × rate / (100 + rate). For
            ' example, a fee of 11000 at rate 10 gives 1100 exclusive or 1000 inclusive, rounded
            ' by TAX_HASU_KBN.
            sbSql.Append("      CASE ")
            sbSql.Append("      WHEN KANRI_FEE_KAZEI_KBN = 0 THEN 0 ")
            sbSql.Append("      ELSE ")
            sbSql.Append("        CASE ")
            sbSql.Append("        WHEN KANRI_FEE_INC_KBN = 0 THEN ")
            sbSql.Append("          CASE ")
            sbSql.Append("          WHEN TAX_HASU_KBN = 0 THEN ")
            sbSql.Append("            FLOOR(KANRI_TESURYO * TAX_RATE / 100) ")
            sbSql.Append("          WHEN TAX_HASU_KBN = 2 THEN ")
            sbSql.Append("            CEILING(KANRI_TESURYO * TAX_RATE / 100) ")
            sbSql.Append("          ELSE ")
            sbSql.Append("            ROUND(KANRI_TESURYO * TAX_RATE / 100 , 0) ")
            sbSql.Append("          END ")
            sbSql.Append("        ELSE ")
            sbSql.Append("          CASE ")
            sbSql.Append("          WHEN TAX_HASU_KBN = 0 THEN ")
            sbSql.Append("            FLOOR(KANRI_TESURYO * TAX_RATE / (100 + TAX_RATE)) ")
            sbSql.Append("          WHEN TAX_HASU_KBN = 2 THEN ")
            sbSql.Append("            CEILING(KANRI_TESURYO * TAX_RATE / (100 + TAX_RATE)) ")
            sbSql.Append("          ELSE ")
            sbSql.Append("            ROUND(KANRI_TESURYO * TAX_RATE / (100 + TAX_RATE), 0) ")
            sbSql.Append("          END ")
            sbSql.Append("        END ")
            sbSql.Append("      END AS TESURYO_TAX ")
            sbSql.Append("  FROM  ")
            sbSql.Append("  ( ")
            sbSql.Append("    SELECT ")
            sbSql.Append("      rr.KEIYAKU_ID ")
            sbSql.Append("    , rr.KY_SEQ ")
            sbSql.Append("    , rr.KANRI_FEE_KAZEI_KBN ")
            sbSql.Append("    , rr.KANRI_FEE_INC_KBN ")
            sbSql.Append("    , comp.TAX_HASU_KBN ")
            sbSql.Append("    , agree.BUKKEN_ID ")
            sbSql.Append("    , agree.ROOM_ID ")
            ' The rate used is the one from the M_SHOHIZEI row with the latest UNYOBI_FROM on or
            ' before the remittance date. If no such row exists, TAX_RATE is null.
            sbSql.Append("    , (SELECT TOP 1 TAX_RATE FROM M_SHOHIZEI WHERE UNYOBI_FROM <=  @SOKIN_YOTEI_DATE ORDER BY UNYOBI_FROM DESC) ")
            sbSql.Append("      AS TAX_RATE ")
            sbSql.Append("    , CASE ")
            ' Fixed-fee rules take TEIGAKU. All other rules take the summed rate fee, and COALESCE
            ' turns a null sum into 0.
            sbSql.Append("      WHEN  rr.CALC_RULE_KBN = 1 THEN rr.TEIGAKU ")
            sbSql.Append("      ELSE  COALESCE(main.RYORITSU_TESURYO, 0) ")
            sbSql.Append("      END AS KANRI_TESURYO ")
            sbSql.Append("    FROM  T_SOKIN_RULE  rr ")
            sbSql.Append("    INNER JOIN  SUB_RYORITSU_TESURYO main ")
            sbSql.Append("    ON          rr.KEIYAKU_ID  = main.KEIYAKU_ID ")
            sbSql.Append("    AND         rr.KY_SEQ      = main.KY_SEQ ")
            sbSql.Append("    INNER JOIN  M_COMPANY  comp ")
            sbSql.Append("    ON          comp.COMPANY_ID  =  @COMPANY_ID ")
            sbSql.Append("    INNER JOIN  T_KEIYAKU  agree ")
            sbSql.Append("    ON          rr.KEIYAKU_ID  =   agree.KEIYAKU_ID ")
            sbSql.Append("    AND         rr.KY_SEQ      =   agree.KY_SEQ ")
            sbSql.Append("    WHERE ")
            ' Filtering T_SOKIN_RULE by contract, sequence and period start narrows SUB_BASE to
            ' the rule rows for exactly the one contract being processed.
            sbSql.Append("          rr.KEIYAKU_ID        = @KEIYAKU_ID ")
            sbSql.Append("      And rr.KY_SEQ            = @KY_SEQ ")
            sbSql.Append("      And rr.GYOMU_KIKAN_FROM  = @TAISHO_KIKAN_FROM ")
            sbSql.Append("  ) ss ")
            sbSql.Append(") ")
            sbSql.Append("INSERT INTO T_OWNER_KOUJO ( ")
            sbSql.Append("  OWNER_KOUJO_ID, ")
            sbSql.Append("  KOUJO_KBN, ")
            sbSql.Append("  KOUJOSAKI_ID, ")
            sbSql.Append("  KOUJO_DATE, ")
            sbSql.Append("  KOUJO_ITEM, ")
            sbSql.Append("  KOUJO_GAKU, ")
            sbSql.Append("  TAX_KBN, ")
            sbSql.Append("  TAX_RATE, ")
            sbSql.Append("  TAX_GAKU, ")
            sbSql.Append("  NYUKIN_GAKU, ")
            sbSql.Append("  BUKKEN_ID, ")
            sbSql.Append("  ROOM_ID, ")
            sbSql.Append("  KEIYAKU_ID, ")
            sbSql.Append("  KY_SEQ, ")
            sbSql.Append("  SOKINSAKI_KOUZA_SEQ, ")
            sbSql.Append("  BIKO, ")
            sbSql.Append("  BUNKATSU_FLG, ")
            sbSql.Append("  BUNKATSU_GAKU, ")
            sbSql.Append("  BUNKATSU_NUM, ")
            sbSql.Append("  BUNKATSU_ZAN_GAKU, ")
            sbSql.Append("  SOKIN_END_FLG, ")
            sbSql.Append("  SAKUSEI_MOTO_FLG, ")
            sbSql.Append("  DFG, ")
            sbSql.Append("  CREATEID, ")
            sbSql.Append("  CREATEDATE, ")
            sbSql.Append("  UPDATEID, ")
            sbSql.Append("  UPDATETIME ")
            sbSql.Append(") ")
            sbSql.Append("SELECT  ")
            ' A sequence value is drawn for each inserted row to form OWNER_KOUJO_ID.
            sbSql.Append("    NEXT VALUE FOR seq_OWNER_KOUJO AS OWNER_KOUJO_ID ")
            ' KOUJO_ITEM 9950 here must stay equal to the value checked in the NOT EXISTS clause
            ' below, or the duplicate guard stops matching.
            sbSql.Append("  , " & 200 & " AS KOUJO_KBN ")
            sbSql.Append("  , @OWNER_ID   AS KOUJOSAKI_ID ")
            sbSql.Append("  , @SOKIN_YOTEI_DATE  AS KOUJO_DATE ")
            sbSql.Append("  , 9950 AS KOUJO_ITEM ")
            ' A tax-inclusive fee is stored net of its tax, so 11000 − 1000 gives 10000. A
            ' tax-exclusive fee is stored as-is, with its tax kept separately in TAX_GAKU. TAX_KBN
            ' becomes 1 for a non-taxable fee and 2 otherwise.
            sbSql.Append("  , CASE ")
            sbSql.Append("    WHEN KANRI_FEE_INC_KBN = 1 THEN ")
            sbSql.Append("      KANRI_TESURYO_MUCHO - TESURYO_TAX ")
            sbSql.Append("    ELSE KANRI_TESURYO_MUCHO ")
            sbSql.Append("    END AS KOUJO_GAKU ")
            sbSql.Append("  , CASE ")
            sbSql.Append("    WHEN KANRI_FEE_KAZEI_KBN = 0 THEN 1 ")
            sbSql.Append("    ELSE 2 ")
            sbSql.Append("    END AS TAX_KBN ")
            sbSql.Append("  , TAX_RATE AS TAX_RATE ")
            sbSql.Append("  , TESURYO_TAX AS TAX_GAKU ")
            sbSql.Append("  , 0 AS NYUKIN_GAKU ")
            sbSql.Append("  , BUKKEN_ID ")
            sbSql.Append("  , ROOM_ID ")
            sbSql.Append("  , KEIYAKU_ID ")
            sbSql.Append("  , KY_SEQ ")
            ' The account sequence and creator and updater values come straight from parameters,
            ' so every inserted row shares the same timestamps.
            sbSql.Append("  , @SOKINSAKI_KOUZA_SEQ AS SOKINSAKI_KOUZA_SEQ ")
            sbSql.Append("  , '' AS BIKO ")
            ' The row is written unsplit, with zero split amounts, SOKIN_END_FLG 1,
            ' SAKUSEI_MOTO_FLG 1 and DFG 0.
            sbSql.Append("  , 0 AS BUNKATSU_FLG ")
            sbSql.Append("  , 0 AS BUNKATSU_GAKU ")
            sbSql.Append("  , 0 AS BUNKATSU_NUM ")
            sbSql.Append("  , 0 AS BUNKATSU_ZAN_GAKU ")
            sbSql.Append("  , 1 AS SOKIN_END_FLG ")
            sbSql.Append("  , 1 AS SAKUSEI_MOTO_FLG ")
            sbSql.Append("  , 0 AS DFG ")
            sbSql.Append("  , @CREATEID ")
            sbSql.Append("  , @CREATEDATE ")
            sbSql.Append("  , @UPDATEID ")
            sbSql.Append("  , @UPDATETIME ")
            sbSql.Append("FROM SUB_BASE ")
            ' A non-deleted 9950 deduction may already exist for the same contract, sequence and
            ' date. In that case the guard inserts nothing, and the method still returns True, so
            ' repeating a run does not duplicate rows.
            sbSql.Append("WHERE NOT EXISTS(SELECT OWNER_KOUJO_ID FROM T_OWNER_KOUJO ")
            sbSql.Append("      WHERE KEIYAKU_ID = SUB_BASE.KEIYAKU_ID AND KY_SEQ = SUB_BASE.KY_SEQ AND KOUJO_DATE = @SOKIN_YOTEI_DATE ")
            sbSql.Append("      AND KOUJO_ITEM = 9950 AND DFG = " & 0 & ") ")

            ' Parameters are gathered in a table by the shared helpers and passed to
            ' ExecSqlCommand along with the SQL text.
            Dim params As DataTable = CreateParamDataTable()
            AddParamDataTable(params, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, row.Item("SOKINDATE"))
            AddParamDataTable(params, "@OWNER_ID", SqlDbType.Int, row.Item("SOKINSAKI_ID"))
            AddParamDataTable(params, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, IIf(IsDBNull(row.Item("SOKINSAKI_KOUZA_SEQ")), "", row.Item("SOKINSAKI_KOUZA_SEQ")))
            AddParamDataTable(params, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(params, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(params, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            AddParamDataTable(params, "@TAISHO_KIKAN_FROM", SqlDbType.VarChar, row.Item("GYOMU_KIKAN_FROM"))
            AddParamDataTable(params, "@KEIYAKU_ID", SqlDbType.Int, row.Item("KEIYAKU_ID"))
            AddParamDataTable(params, "@KY_SEQ", SqlDbType.SmallInt, row.Item("KY_SEQ"))
            ' The billing month is formatted as 'yyyy/MM' to match the FORMAT pattern in the SQL.
            ' Both sides must use the same pattern, or no lines match.
            AddParamDataTable(params, "@SEIKYU_HI", SqlDbType.VarChar, Format(row.Item("TAISHO_SEIKYU_DATE"), "yyyy/MM"))
            ' A single company id from the Company_id app setting drives both M_COMPANY joins.
            AddParamDataTable(params, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

            ExecSqlCommand(command, sbSql.ToString, params, timeoutstr)
            ' The shared mdlCommandTextWithParameters text is written to the info log after
            ' execution.
            log.Info(mdlCommandTextWithParameters)
            ' An operation log entry is written only when the form-level _counter equals 1. Any
            ' other value skips it.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If
            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#End Region
End Class
