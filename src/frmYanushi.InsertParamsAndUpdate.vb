' Gathers the owner screen's field values and bank-account grid rows into parameter tables for SQL
' Server commands, and runs the save as a single transaction. Parameters are staged as rows of a
' DataTable through CommonMdl.AddParamDataTable and then passed with the SQL text to
' ExecSqlCommand. UpdateSQL reads one timestamp first, then opens the shared connection Con and
' starts a transaction. It runs the lock, the owner update and the account update in that order
' and stops at the first failure. That timestamp and the login user ID go into every create and
' update audit parameter, so all rows written in one save share the same audit values.
Imports System.Data.SqlClient
Imports System.Text
Imports log4net

Partial Public Class frmYanushi
    Inherits Form

#Region "Private Method"

    ''' <summary>
    ''' オーナーマスタのデータテーブルを作成
    ''' </summary>
    ''' <param name="dt">対象のDataTable</param>
    Private Function AddParamDataTable_Yanushi(ByRef dt As DataTable,
                                               ByVal createDate As DateTime) As Boolean
        ' Each call appends one parameter name, SQL type and value taken directly from a control.
        ' The caller supplies the table and the timestamp. Any exception is rethrown by the Catch
        ' below, so True is returned only when every parameter was added.
        Try

            ' The owner ID is passed as the text box's raw text even though the type is Int; how
            ' that text is converted is left to CommonMdl.AddParamDataTable.
            CommonMdl.AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text) 'オーナーID
            ' Owner kind is 1 when optKojin is checked and 2 in every other state.
            CommonMdl.AddParamDataTable(dt, "@OWNER_KBN", SqlDbType.SmallInt, IIf(optKojin.Checked, 1, 2)) 'オーナー区分
            CommonMdl.AddParamDataTable(dt, "@OWNER_MEI", SqlDbType.NVarChar, txtOWNER_MEI.Text) 'オーナー名
            ' VbStrConv.Narrow turns full-width characters into their half-width forms, so kana
            ' typed in full width is stored as half-width.
            CommonMdl.AddParamDataTable(dt, "@OWNER_MEI_KANA", SqlDbType.NVarChar, StrConv(txtOWNER_MEI_KANA.Text, VbStrConv.Narrow)) 'オーナー名カナ
            ' If short-circuits, so SelectedItem is read only when a value is selected; the stored
            ' text is the item's Name column, not its value key.
            CommonMdl.AddParamDataTable(dt, "@OWNER_KEISHO", SqlDbType.NVarChar, If(IsNothing(cmbOWNER_KEISHO.SelectedValue), "", cmbOWNER_KEISHO.SelectedItem("Name").ToString)) 'オーナー敬称
            ' Gender is an empty string when optHojin is checked; otherwise it is 1 for optMan and
            ' 2 for anything else.
            CommonMdl.AddParamDataTable(dt, "@GENDER", SqlDbType.SmallInt, IIf(optHojin.Checked, "", IIf(optMan.Checked, 1, 2))) '性別
            ' Postal codes go through ReplacePostCD before storage, and the work, contact and
            ' mailing postal codes below are handled the same way.
            CommonMdl.AddParamDataTable(dt, "@POST_CD", SqlDbType.VarChar, ReplacePostCD(txtPOST_CD.Text)) '郵便番号
            CommonMdl.AddParamDataTable(dt, "@ADDR1", SqlDbType.NVarChar, txtADDR1.Text) '住所(都道府県市区町村)
            CommonMdl.AddParamDataTable(dt, "@ADDR2", SqlDbType.NVarChar, txtADDR2.Text) '住所(丁目番地号)
            CommonMdl.AddParamDataTable(dt, "@ADDR3", SqlDbType.NVarChar, txtADDR3.Text) '住所(マンション名等)
            CommonMdl.AddParamDataTable(dt, "@TEL1", SqlDbType.VarChar, txtTEL1.Text) '電話番号1
            CommonMdl.AddParamDataTable(dt, "@TEL2", SqlDbType.VarChar, txtTEL2.Text) '電話番号2
            CommonMdl.AddParamDataTable(dt, "@MOBILE1", SqlDbType.VarChar, txtMOBILE_TEL1.Text) '携帯電話番号1
            CommonMdl.AddParamDataTable(dt, "@MOBILE2", SqlDbType.VarChar, txtMOBILE_TEL2.Text) '携帯電話番号2
            CommonMdl.AddParamDataTable(dt, "@FAX", SqlDbType.VarChar, txtFAX.Text) 'FAX番号
            CommonMdl.AddParamDataTable(dt, "@MAIL", SqlDbType.VarChar, txtMAIL.Text) 'メールアドレス
            CommonMdl.AddParamDataTable(dt, "@MOBILE_MAIL", SqlDbType.VarChar, txtMOBILE_MAIL.Text) '携帯用メールアドレス
            ' The preferred phone kind is sent as an empty string when the combo's value text is
            ' blank, and otherwise as the selected value object itself.
            CommonMdl.AddParamDataTable(dt, "@P_TEL_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbP_TEL_KBN.SelectedValue.ToString), "", cmbP_TEL_KBN.SelectedValue)) '優先度(TEL) ID
            ' The check runs in two stages. If short-circuits on a Nothing SelectedValue, so
            ' ToString is never called on it. Only after that is a blank value text mapped to an
            ' empty string.
            CommonMdl.AddParamDataTable(dt, "@P_MAIL_KBN", SqlDbType.SmallInt, If(IsNothing(cmbP_MAIL_KBN.SelectedValue), "", IIf(String.IsNullOrWhiteSpace(cmbP_MAIL_KBN.SelectedValue.ToString), "", cmbP_MAIL_KBN.SelectedValue))) '優先度(Mail)
            ' Birth date is sent as year/month/day text, which drops any time of day, or as an
            ' empty string when the picker has no value.
            CommonMdl.AddParamDataTable(dt, "@BIRTH_DATE", SqlDbType.DateTime, IIf(IsNothing(txtBIRTH_DATE.Value), "", Format(txtBIRTH_DATE.Value, "yyyy/MM/dd"))) '生年月日
            CommonMdl.AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBIKO.Text) '備考
            CommonMdl.AddParamDataTable(dt, "@KINMU_MEI", SqlDbType.NVarChar, txtKINMU_MEI.Text) '勤務先名
            CommonMdl.AddParamDataTable(dt, "@KINMU_MEI_KANA", SqlDbType.NVarChar, txtKINMU_MEI_KANA.Text) '勤務先名カナ
            CommonMdl.AddParamDataTable(dt, "@KINMU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtKINMU_POST_CD.Text)) '郵便番号
            CommonMdl.AddParamDataTable(dt, "@KINMU_ADDR1", SqlDbType.NVarChar, txtKINMU_ADDR1.Text) '住所(都道府県市区町村)
            CommonMdl.AddParamDataTable(dt, "@KINMU_ADDR2", SqlDbType.NVarChar, txtKINMU_ADDR2.Text) '住所(丁目番地号)
            CommonMdl.AddParamDataTable(dt, "@KINMU_ADDR3", SqlDbType.NVarChar, txtKINMU_ADDR3.Text) '住所(マンション名等)
            CommonMdl.AddParamDataTable(dt, "@KINMU_TEL1", SqlDbType.VarChar, txtKINMU_TEL1.Text) '電話番号1
            CommonMdl.AddParamDataTable(dt, "@KINMU_TEL2", SqlDbType.VarChar, txtKINMU_TEL2.Text) '電話番号2
            CommonMdl.AddParamDataTable(dt, "@KINMU_FAX", SqlDbType.VarChar, txtKINMU_FAX.Text) 'FAX番号
            CommonMdl.AddParamDataTable(dt, "@KINMU_GYOSHU", SqlDbType.VarChar, txtKINMU_GYOSHU.Text) '業種
            CommonMdl.AddParamDataTable(dt, "@KINMU_BUSHO_YAKU", SqlDbType.VarChar, txtKINMU_BUSHO_YAKU.Text) '部署役職
            ' Join month keeps only year and month: the day is forced to 01, so any day picked
            ' within a month records the first of that month.
            CommonMdl.AddParamDataTable(dt, "@KINMU_JOIN_YM", SqlDbType.DateTime, IIf(IsNothing(txtKINMU_JOIN_YM.Value), "", Format(txtKINMU_JOIN_YM.Value, "yyyy/MM/01"))) '入社年月
            CommonMdl.AddParamDataTable(dt, "@KINMU_ENTRY_DATE", SqlDbType.DateTime, IIf(IsNothing(txtKINMU_ENTRY_DATE.Value), "", Format(txtKINMU_ENTRY_DATE.Value, "yyyy/MM/dd"))) '入社年月日
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_MEI", SqlDbType.NVarChar, txtRENRAKU_MEI.Text) '連絡先名
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_MEI_KANA", SqlDbType.NVarChar, txtRENRAKU_MEI_KANA.Text) '連絡先カナ
            ' The contact honorific is kept only when a contact name is entered. With a blank name
            ' it is sent empty even if a honorific is selected.
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_KEISHO", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(txtRENRAKU_MEI.Text), "", If(IsNothing(cmbRENRAKU_KEISHO.SelectedValue), "", cmbRENRAKU_KEISHO.SelectedItem("Name").ToString))) '連絡先敬称
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtRENRAKU_POST_CD.Text)) '郵便番号
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_ADDR1", SqlDbType.NVarChar, txtRENRAKU_ADDR1.Text) '住所(都道府県市区町村)
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_ADDR2", SqlDbType.NVarChar, txtRENRAKU_ADDR2.Text) '住所(丁目番地号)
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_ADDR3", SqlDbType.NVarChar, txtRENRAKU_ADDR3.Text) '住所(マンション名等)
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_TEL1", SqlDbType.VarChar, txtRENRAKU_TEL1.Text) '電話番号1
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_TEL2", SqlDbType.VarChar, txtRENRAKU_TEL2.Text) '電話番号2
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_MOBILE1", SqlDbType.VarChar, txtRENRAKU_MOBILE1.Text) '携帯番号1
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_MOBILE2", SqlDbType.VarChar, txtRENRAKU_MOBILE2.Text) '携帯番号2
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_FAX", SqlDbType.VarChar, txtRENRAKU_FAX.Text) 'FAX番号
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_P_TEL_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbRENRAKU_P_TEL_KBN.SelectedValue.ToString), "", cmbRENRAKU_P_TEL_KBN.SelectedValue)) '優先度(TEL) ID
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_RELATION", SqlDbType.NVarChar, txtRENRAKU_RELATION.Text) '続柄
            CommonMdl.AddParamDataTable(dt, "@RENRAKU_BIKO", SqlDbType.NVarChar, txtRENRAKU_BIKO.Text) '連絡先備考
            CommonMdl.AddParamDataTable(dt, "@SOFU_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbSOFU_KBN.SelectedValue.ToString), "", cmbSOFU_KBN.SelectedValue)) '送付先区分
            CommonMdl.AddParamDataTable(dt, "@SOFU_MEI", SqlDbType.NVarChar, txtSOFU_MEI.Text) '送付先名
            CommonMdl.AddParamDataTable(dt, "@SOFU_MEI_KANA", SqlDbType.NVarChar, txtSOFU_MEI_KANA.Text) '送付先名カナ
            ' Same rule as for the contact honorific: the mailing honorific is dropped when the
            ' mailing name is blank.
            CommonMdl.AddParamDataTable(dt, "@SOFU_KEISHO", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(txtSOFU_MEI.Text), "", If(IsNothing(cmbSOFU_KEISHO.SelectedValue), "", cmbSOFU_KEISHO.SelectedItem("Name").ToString))) '送付先敬称
            CommonMdl.AddParamDataTable(dt, "@SOFU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtSOFU_POST_CD.Text)) '郵便番号
            CommonMdl.AddParamDataTable(dt, "@SOFU_ADDR1", SqlDbType.NVarChar, txtSOFU_ADDR1.Text) '住所(都道府県市区町村)
            CommonMdl.AddParamDataTable(dt, "@SOFU_ADDR2", SqlDbType.NVarChar, txtSOFU_ADDR2.Text) '住所(丁目番地号)
            CommonMdl.AddParamDataTable(dt, "@SOFU_ADDR3", SqlDbType.NVarChar, txtSOFU_ADDR3.Text) '住所(マンション名等)
            CommonMdl.AddParamDataTable(dt, "@SOFU_TEL1", SqlDbType.VarChar, txtSOFU_TEL1.Text) '電話番号1
            CommonMdl.AddParamDataTable(dt, "@SOFU_TEL2", SqlDbType.VarChar, txtSOFU_TEL2.Text) '電話番号2
            CommonMdl.AddParamDataTable(dt, "@SOFU_FAX", SqlDbType.VarChar, txtSOFU_FAX.Text) 'FAX番号
            CommonMdl.AddParamDataTable(dt, "@SOFU_BIKO", SqlDbType.NVarChar, txtSOFU_BIKO.Text) '送付先備考
            ' Audit values are the logged-in user and the caller's timestamp, so rows written with
            ' the same createDate carry identical update times.
            CommonMdl.AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            CommonMdl.AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' オーナー口座マスタへの登録処理を行う
    ''' </summary>
    ''' <param name="command">対象のコマンド</param>
    Private Function SetYanushi_Kouza(ByVal command As SqlCommand,
                                      ByVal createDate As DateTime,
                                      ByVal strTimeout As String) As Boolean
        'ロガー初期設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' The message helper is used only in the Catch block, to show the failure to the user.
        Dim CommonMsg As New CommonMsg

        Try
            Dim strsql As StringBuilder
            Dim dt As DataTable
            ' seqNo counts inserted rows only and becomes each account's SEQ_NO, starting at 1.
            Dim seqNo As Integer = 0

            ' The INSERT text is built once and reused for every grid row; only the parameter
            ' table changes from row to row.
            strsql = New StringBuilder
            strsql.Append("INSERT INTO M_OWNER_KOUZA ")
            strsql.Append("(OWNER_ID")    'オーナーID
            strsql.Append(",SEQ_NO")      '連番
            strsql.Append(",BANK_CD")     '銀行コード
            strsql.Append(",BRANCH_CD")   '支店コード
            strsql.Append(",KOUZA_KIND")  '口座種別
            strsql.Append(",KOUZA_NO")    '口座番号
            strsql.Append(",KOUZA_MEIGI") '口座名義
            strsql.Append(",KOUZA_MEIGI_KANA") '口座名義カナ
            strsql.Append(",YUCHO_KIGO1") '郵便口座記号1
            strsql.Append(",YUCHO_KIGO2") '郵便口座記号2
            strsql.Append(",YUCHO_BANGO") '郵便口座番号
            strsql.Append(",DFG")
            strsql.Append(",CREATEID")
            strsql.Append(",CREATEDATE")
            strsql.Append(",UPDATEID")
            strsql.Append(",UPDATETIME")
            strsql.Append(" ) VALUES ")
            strsql.Append("(@OWNER_ID")
            strsql.Append(",@SEQ_NO")
            strsql.Append(",@BANK_CD")
            strsql.Append(",@BRANCH_CD")
            strsql.Append(",@KOUZA_KIND")
            strsql.Append(",@KOUZA_NO")
            strsql.Append(",@KOUZA_MEIGI")
            ' The parameter is named @KOUZAMEIGI_KANA while the column is KOUZA_MEIGI_KANA. It
            ' must stay identical to the name added in AddParamDataTable_YanushiKouza.
            strsql.Append(",@KOUZAMEIGI_KANA")
            strsql.Append(",@YUCHO_KIGO1")
            strsql.Append(",@YUCHO_KIGO2")
            strsql.Append(",@YUCHO_BANGO")
            strsql.Append(",@DFG")
            strsql.Append(",@CREATEID")
            strsql.Append(",@CREATEDATE")
            strsql.Append(",@UPDATEID")
            strsql.Append(",@UPDATETIME")
            strsql.Append(" ) ")

            ' A single parameter table is created and reused. It is emptied after every grid row,
            ' so each INSERT sees only that row's parameters.
            dt = CreateParamDataTable()

            ' Every grid row is visited, but only rows with a non-blank bank code produce an
            ' INSERT. Blank rows still reach dt.Clear.
            For i As Integer = 0 To Me.dgvBankList.Rows.Count - 1
                '口座の行でなければ飛ばす
                If Not String.IsNullOrWhiteSpace(dgvBankList.Rows(i).Cells("colBANK_CD").Value) Then

                    ' The row index i tells the helper which row's cells to read. It adds the row
                    ' values and the update audit parameters, but not the four create-time
                    ' parameters added just below.
                    AddParamDataTable_YanushiKouza(dt, createDate, i)

                    ' Numbering runs over inserted rows only, so blank rows leave no gaps. With
                    ' bank codes in rows 0 and 2 and row 1 blank, the two inserts get SEQ_NO 1 and
                    ' 2.
                    seqNo += 1
                    CommonMdl.AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, seqNo)
                    ' Each new account row is inserted with DFG 0, and its creation audit values
                    ' equal its update audit values.
                    CommonMdl.AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                    CommonMdl.AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
                    CommonMdl.AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

                    ' A failed execution ends the loop at once and returns False. Rows already
                    ' inserted stay in the command's transaction until its owner commits or rolls
                    ' it back.
                    If (ExecSqlCommand(command, strsql.ToString, dt, strTimeout) = False) Then
                        ' The logged text is the module-level mdlCommandTextWithParameters, not
                        ' strsql.
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                End If

                ' Clearing here, outside the If, stops one row's parameters from carrying into the
                ' next INSERT.
                dt.Clear()

            Next

            ' Logging happens once after the loop, so a successful run writes a single entry
            ' however many rows were inserted.
            log.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            ' Exceptions, including those rethrown by the parameter helper, become an E0028
            ' message with the form caption and a False result, so the caller receives a failure
            ' rather than an exception.
            CommonMsg.DispMsg("E0028", MyBase.Text, "家主口座マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' オーナー口座マスタのデータテーブルを作成(ループ内処理)
    ''' </summary>
    ''' <param name="dt">対象のDataTable</param>
    Private Function AddParamDataTable_YanushiKouza(
                            ByRef dt As DataTable,
                            ByVal createDate As DateTime,
                            ByVal i As Integer) As Boolean
        ' Every cell follows the same pattern. The outer IsNothing check is needed because the IIf
        ' condition calls Value.ToString, which would throw on Nothing. A cell whose text is blank
        ' or whitespace, including a DBNull cell whose ToString is empty, becomes an empty string.
        ' Otherwise the cell's original object is passed, not its text.
        Try
            ' The owner ID comes from the form's text box, the same source used for the owner
            ' row's parameter.
            CommonMdl.AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colBANK_CD").Value) Then
                CommonMdl.AddParamDataTable(dt, "@BANK_CD", SqlDbType.SmallInt, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@BANK_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colBANK_CD").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colBANK_CD").Value))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colBRANCH_CD").Value) Then
                CommonMdl.AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colBRANCH_CD").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colBRANCH_CD").Value))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colKOUZA_KIND").Value) Then
                CommonMdl.AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colKOUZA_KIND").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colKOUZA_KIND").Value))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colKOUZA_NO").Value) Then
                ' The declared SqlDbType differs per column: Int for the account number, SmallInt
                ' for the codes and account kind, and string types for the rest.
                CommonMdl.AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colKOUZA_NO").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colKOUZA_NO").Value()))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colKOUZA_MEIGI").Value) Then
                CommonMdl.AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colKOUZA_MEIGI").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colKOUZA_MEIGI").Value()))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value) Then
                CommonMdl.AddParamDataTable(dt, "@KOUZAMEIGI_KANA", SqlDbType.NVarChar, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@KOUZAMEIGI_KANA", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value()))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value) Then
                CommonMdl.AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value()))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value) Then
                CommonMdl.AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value()))
            End If
            If IsNothing(Me.dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value) Then
                CommonMdl.AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, "")
            Else
                CommonMdl.AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(Me.dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value.ToString), "", Me.dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value()))
            End If
            ' Only the update audit values are added here; SetYanushi_Kouza adds the matching
            ' create audit values after this returns.
            CommonMdl.AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            CommonMdl.AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            ' The exception is rethrown, so the Catch in SetYanushi_Kouza shows the message and
            ' turns it into a False result.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' DBの更新処理を行う
    ''' </summary>
    ''' <returns>処理結果(0:正常、9:異常)</returns>
    Private Function UpdateSQL() As Integer
        'ロガー初期設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Returns 0 only when every step succeeds and the transaction commits, and 9 on every
        ' other path, including exceptions. The Finally closes the connection on all paths, the
        ' early return after a failed connect included.
        Try
            ' The timestamp is read once, before connecting, and reused by every step so all audit
            ' times in this save match.
            Dim cm As New Common
            Dim strTimeout As String
            Dim udate As DateTime
            Dim rtn As Boolean

            '日付取得
            udate = cm.GetDateTime

            'DB接続
            If Not ConnectionSet(Nothing) Then
                ' When the connection cannot be set up, no transaction is started and 9 is
                ' returned.
                Return 9
            End If

            ' The timeout setting is fetched once and passed as text to each step.
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlCommand

                Dim tran As SqlTransaction
                ' The transaction is started on the shared connection Con. SqlClient requires
                ' commands on that connection to carry the pending transaction, which is why both
                ' assignments below are made.
                tran = Con.BeginTransaction

                command.Connection = Con
                command.Transaction = tran

                'オーナーマスタをロック
                rtn = LockYanushi(command)

                '家主マスタ更新
                If rtn = True Then
                    ' Each step runs only when the previous one returned True, so the lock, the
                    ' owner update and the account update run in that order and the first failure
                    ' skips the rest.
                    rtn = UpdYanushi(command, udate, strTimeout)
                End If

                '家主口座マスタ登録処理
                If rtn = True Then
                    rtn = UpdYanushiKouza(command, udate, strTimeout)
                End If

                If rtn = True Then
                    ' Commit happens only after all three steps succeed. _flgDirty is cleared only
                    ' here, so a failed save leaves it unchanged.
                    tran.Commit()
                    _flgDirty = False
                    Return 0
                Else
                    ' Any False result rolls back the whole transaction, undoing the lock step and
                    ' any rows the earlier steps wrote.
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' Only the stack trace is logged, not the exception message, and the result is 9.
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' ConnectionClose runs on every exit, after the Using block has already disposed the
            ' command.
            ConnectionClose()
        End Try

    End Function
#End Region

End Class
