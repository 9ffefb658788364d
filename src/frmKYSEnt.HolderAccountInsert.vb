' Registers a contract holder by inserting one row into M_KYS and then two rows into M_KYS_KOUZA.
' Each step writes a parameterized INSERT into a StringBuilder, fills a parameter DataTable from
' CreateParamDataTable with form-control values, adds the DFG and creator columns, and runs it
' through ExecSqlCommand on the SqlCommand the caller passes in. SetKYS_Kouza runs the same
' statement twice: first with rows from AddParamDataTable_KYSKouzaF, then with rows from
' AddParamDataTable_KYSKouzaR, clearing the table in between. After each execution the text in
' mdlCommandTextWithParameters is logged. An exception shows message E0028 and returns False, and
' AddParamDataTable_KYS rethrows so its errors reach that handler.
Imports log4net
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Reflection
Imports System.Text

Partial Public Class frmKYSEnt
    Inherits Form

#Region "契約者マスタの登録"
    '********************************************************************************
    '* [機能]    契約者マスタの登録
    '* [戻り値]  True:登録成功、False:登録失敗
    '********************************************************************************
    Private Function SetKYS(command As SqlClient.SqlCommand, createDate As Date, strTimeout As String) As Boolean

        ' The logger is named after the running method, so entries from here are tagged "SetKYS".
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        Try

            '契約者マスタ登録SQL
            Dim sb As New StringBuilder
            ' The column list and the VALUES list must keep the same count and order, and each @
            ' placeholder needs a matching row in dt, or the INSERT fails or binds values to the
            ' wrong columns.
            sb.Append("INSERT INTO M_KYS ")
            sb.Append("(KYS_ID")
            sb.Append(",KYS_KBN")
            sb.Append(",KYS_MEI")
            sb.Append(",KYS_MEI_KANA")
            sb.Append(",KYS_KEISHO")
            sb.Append(",GENDER")
            sb.Append(",POST_CD")
            sb.Append(",ADDR1")
            sb.Append(",ADDR2")
            sb.Append(",ADDR3")
            sb.Append(",TEL1")
            sb.Append(",TEL2")
            sb.Append(",MOBILE1")
            sb.Append(",MOBILE2")
            sb.Append(",FAX")
            sb.Append(",MAIL")
            sb.Append(",MOBILE_MAIL")
            sb.Append(",P_TEL_KBN")
            sb.Append(",P_MAIL_KBN")
            sb.Append(",BIRTH_DATE")
            sb.Append(",BIKO")
            sb.Append(",KINMU_MEI")
            sb.Append(",KINMU_MEI_KANA")
            sb.Append(",KINMU_POST_CD")
            sb.Append(",KINMU_ADDR1")
            sb.Append(",KINMU_ADDR2")
            sb.Append(",KINMU_ADDR3")
            sb.Append(",KINMU_TEL1")
            sb.Append(",KINMU_TEL2")
            sb.Append(",KINMU_FAX")
            sb.Append(",KINMU_GYOSHU")
            sb.Append(",KINMU_BUSHO_YAKU")
            sb.Append(",KINMU_JOIN_YM")
            sb.Append(",KINMU_ENTRY_DATE")
            sb.Append(",RENRAKU_MEI")
            sb.Append(",RENRAKU_MEI_KANA")
            sb.Append(",RENRAKU_KEISHO")
            sb.Append(",RENRAKU_POST_CD")
            sb.Append(",RENRAKU_ADDR1")
            sb.Append(",RENRAKU_ADDR2")
            sb.Append(",RENRAKU_ADDR3")
            sb.Append(",RENRAKU_TEL1")
            sb.Append(",RENRAKU_TEL2")
            sb.Append(",RENRAKU_MOBILE1")
            sb.Append(",RENRAKU_MOBILE2")
            sb.Append(",RENRAKU_FAX")
            sb.Append(",RENRAKU_P_TEL_KBN")
            sb.Append(",RENRAKU_RELATION")
            sb.Append(",RENRAKU_BIKO")
            sb.Append(",SOFU_KBN")
            sb.Append(",SOFU_MEI")
            sb.Append(",SOFU_MEI_KANA")
            sb.Append(",SOFU_KEISHO")
            sb.Append(",SOFU_POST_CD")
            sb.Append(",SOFU_ADDR1")
            sb.Append(",SOFU_ADDR2")
            sb.Append(",SOFU_ADDR3")
            sb.Append(",SOFU_TEL1")
            sb.Append(",SOFU_TEL2")
            sb.Append(",SOFU_FAX")
            sb.Append(",SOFU_BIKO")
            sb.Append(",FURIKAE_INFO_ID")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            ' Placeholders from here on mirror the column list one for one.
            sb.Append(" ) VALUES ")
            sb.Append("(@KYS_ID")
            sb.Append(",@KYS_KBN")
            sb.Append(",@KYS_MEI")
            sb.Append(",@KYS_MEI_KANA")
            sb.Append(",@KYS_KEISHO")
            sb.Append(",@GENDER")
            sb.Append(",@POST_CD")
            sb.Append(",@ADDR1")
            sb.Append(",@ADDR2")
            sb.Append(",@ADDR3")
            sb.Append(",@TEL1")
            sb.Append(",@TEL2")
            sb.Append(",@MOBILE1")
            sb.Append(",@MOBILE2")
            sb.Append(",@FAX")
            sb.Append(",@MAIL")
            sb.Append(",@MOBILE_MAIL")
            sb.Append(",@P_TEL_KBN")
            sb.Append(",@P_MAIL_KBN")
            sb.Append(",@BIRTH_DATE")
            sb.Append(",@BIKO")
            sb.Append(",@KINMU_MEI")
            sb.Append(",@KINMU_MEI_KANA")
            sb.Append(",@KINMU_POST_CD")
            sb.Append(",@KINMU_ADDR1")
            sb.Append(",@KINMU_ADDR2")
            sb.Append(",@KINMU_ADDR3")
            sb.Append(",@KINMU_TEL1")
            sb.Append(",@KINMU_TEL2")
            sb.Append(",@KINMU_FAX")
            sb.Append(",@KINMU_GYOSHU")
            sb.Append(",@KINMU_BUSHO_YAKU")
            sb.Append(",@KINMU_JOIN_YM")
            sb.Append(",@KINMU_ENTRY_DATE")
            sb.Append(",@RENRAKU_MEI")
            sb.Append(",@RENRAKU_MEI_KANA")
            sb.Append(",@RENRAKU_KEISHO")
            sb.Append(",@RENRAKU_POST_CD")
            sb.Append(",@RENRAKU_ADDR1")
            sb.Append(",@RENRAKU_ADDR2")
            sb.Append(",@RENRAKU_ADDR3")
            sb.Append(",@RENRAKU_TEL1")
            sb.Append(",@RENRAKU_TEL2")
            sb.Append(",@RENRAKU_MOBILE1")
            sb.Append(",@RENRAKU_MOBILE2")
            sb.Append(",@RENRAKU_FAX")
            sb.Append(",@RENRAKU_P_TEL_KBN")
            sb.Append(",@RENRAKU_RELATION")
            sb.Append(",@RENRAKU_BIKO")
            sb.Append(",@SOFU_KBN")
            sb.Append(",@SOFU_MEI")
            sb.Append(",@SOFU_MEI_KANA")
            sb.Append(",@SOFU_KEISHO")
            sb.Append(",@SOFU_POST_CD")
            sb.Append(",@SOFU_ADDR1")
            sb.Append(",@SOFU_ADDR2")
            sb.Append(",@SOFU_ADDR3")
            sb.Append(",@SOFU_TEL1")
            sb.Append(",@SOFU_TEL2")
            sb.Append(",@SOFU_FAX")
            sb.Append(",@SOFU_BIKO")
            sb.Append(",@FURIKAE_INFO_ID")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

            '契約者マスタセット
            Dim dt As DataTable = CreateParamDataTable()
            ' Adds every form-derived parameter plus @UPDATEID and @UPDATETIME. Its Boolean result
            ' is ignored, and any exception it rethrows lands in this method's Catch.
            AddParamDataTable_KYS(dt, createDate)

            '共通部分パラメータの設定
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            ' Uses the same login ID as @UPDATEID, so on a new row the creator and the updater
            ' match.
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' createDate also feeds @UPDATETIME, so CREATEDATE and UPDATETIME come out equal for a
            ' freshly inserted holder.
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' The command comes from the caller, so its connection and any transaction belong to
            ' the caller. A False result returns False without showing a message; only exceptions
            ' show one.
            If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                ' The statement text is logged on failure as well as on success, so a failed
                ' insert can be traced in the log.
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            ' Message E0028 gets the form caption and the name of the step that failed.
            cMsg.DispMsg("E0028", Me.Text, "契約者マスタの登録", "", "", "", "")
            ' Only the stack trace is logged, not ex.Message.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "パラメータの設定"
    '********************************************************************************
    '* [機能]    パラメータの設定
    '* [戻り値]  True:設定成功
    '********************************************************************************
    Private Function AddParamDataTable_KYS(ByRef dt As DataTable, createDate As Date) As Boolean

        Try

            ' The ID goes in as raw text for an Int parameter, so turning it into a number is left
            ' to AddParamDataTable.
            AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)
            ' Holder type is 1 when optKojin is checked and 2 in every other case.
            AddParamDataTable(dt, "@KYS_KBN", SqlDbType.SmallInt, IIf(optKojin.Checked, 1, 2))
            AddParamDataTable(dt, "@KYS_MEI", SqlDbType.NVarChar, txtKYS_MEI.Text)
            ' StrConv with Narrow turns full-width characters into half-width ones. Only this kana
            ' name is narrowed; the other kana names are stored as typed.
            AddParamDataTable(dt, "@KYS_MEI_KANA", SqlDbType.NVarChar, StrConv(txtKYS_MEI_KANA.Text, VbStrConv.Narrow))
            ' With no honorific selected, an empty string is stored. Otherwise the "Name" field of
            ' the selected item is stored, not the SelectedValue.
            AddParamDataTable(dt, "@KYS_KEISHO", SqlDbType.NVarChar, IIf(IsNothing(cmbKYS_Keisho.SelectedValue), "", cmbKYS_Keisho.SelectedItem("Name").ToString))
            ' When optHojin is checked, gender is an empty string. Otherwise it is 1 for optMen
            ' and 2 for anything else. An empty string also stands for "no value" in the other
            ' optional SmallInt and DateTime fields, and how it is bound is up to
            ' AddParamDataTable.
            AddParamDataTable(dt, "@GENDER", SqlDbType.SmallInt, IIf(optHojin.Checked, "", IIf(optMen.Checked, 1, 2)))
            ' Every postal code in this method, for the holder, workplace, contact and mailing
            ' address, goes through ReplacePostCD before it is stored.
            AddParamDataTable(dt, "@POST_CD", SqlDbType.VarChar, ReplacePostCD(txtPOST_CD.Text))
            AddParamDataTable(dt, "@ADDR1", SqlDbType.NVarChar, txtADDR1.Text)
            AddParamDataTable(dt, "@ADDR2", SqlDbType.NVarChar, txtADDR2.Text)
            AddParamDataTable(dt, "@ADDR3", SqlDbType.NVarChar, txtADDR3.Text)
            AddParamDataTable(dt, "@TEL1", SqlDbType.VarChar, txtTEL1.Text)
            AddParamDataTable(dt, "@TEL2", SqlDbType.VarChar, txtTEL2.Text)
            AddParamDataTable(dt, "@MOBILE1", SqlDbType.VarChar, txtMOBILE1.Text)
            AddParamDataTable(dt, "@MOBILE2", SqlDbType.VarChar, txtMOBILE2.Text)
            AddParamDataTable(dt, "@FAX", SqlDbType.VarChar, txtFAX.Text)
            AddParamDataTable(dt, "@MAIL", SqlDbType.VarChar, txtMAIL.Text)
            AddParamDataTable(dt, "@MOBILE_MAIL", SqlDbType.VarChar, txtMOBILE_MAIL.Text)
            ' A selection that is empty or only whitespace becomes an empty string; any other
            ' selection passes its SelectedValue through.
            AddParamDataTable(dt, "@P_TEL_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbP_TelKbn.SelectedValue.ToString), "", cmbP_TelKbn.SelectedValue))
            ' Unlike the phone flag above, this one first tests SelectedValue for Nothing before
            ' checking for whitespace.
            AddParamDataTable(dt, "@P_MAIL_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbP_MailKbn.SelectedValue), "", IIf(String.IsNullOrWhiteSpace(cmbP_MailKbn.SelectedValue.ToString), "", cmbP_MailKbn.SelectedValue)))
            ' Formatting with "yyyy/MM/dd" drops any time part. For example, 1985-04-12 14:30
            ' becomes "1985/04/12".
            AddParamDataTable(dt, "@BIRTH_DATE", SqlDbType.DateTime, IIf(IsNothing(txtBIRTH_DATE.Value), "", Format(txtBIRTH_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBiko.Text)
            AddParamDataTable(dt, "@KINMU_MEI", SqlDbType.NVarChar, txtKINMU_MEI.Text)
            AddParamDataTable(dt, "@KINMU_MEI_KANA", SqlDbType.NVarChar, txtKINMU_MEI_KANA.Text)
            AddParamDataTable(dt, "@KINMU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtKINMU_POST_CD.Text))
            AddParamDataTable(dt, "@KINMU_ADDR1", SqlDbType.NVarChar, txtKINMU_ADDR1.Text)
            AddParamDataTable(dt, "@KINMU_ADDR2", SqlDbType.NVarChar, txtKINMU_ADDR2.Text)
            AddParamDataTable(dt, "@KINMU_ADDR3", SqlDbType.NVarChar, txtKINMU_ADDR3.Text)
            AddParamDataTable(dt, "@KINMU_TEL1", SqlDbType.VarChar, txtKINMU_TEL1.Text)
            AddParamDataTable(dt, "@KINMU_TEL2", SqlDbType.VarChar, txtKINMU_TEL2.Text)
            AddParamDataTable(dt, "@KINMU_FAX", SqlDbType.VarChar, txtKINMU_FAX.Text)
            AddParamDataTable(dt, "@KINMU_GYOSHU", SqlDbType.VarChar, txtKINMU_GYOSHU.Text)
            AddParamDataTable(dt, "@KINMU_BUSHO_YAKU", SqlDbType.VarChar, txtKINMU_BUSHO_YAKU.Text)
            ' The day is forced to 01, so only year and month are kept. For example, 2010-07-23 is
            ' sent as "2010/07/01".
            AddParamDataTable(dt, "@KINMU_JOIN_YM", SqlDbType.DateTime, IIf(IsNothing(txtKINMU_JOIN_YM.Value), "", Format(txtKINMU_JOIN_YM.Value, "yyyy/MM/01")))
            AddParamDataTable(dt, "@KINMU_ENTRY_DATE", SqlDbType.DateTime, IIf(IsNothing(txtKINMU_ENTRY_DATE.Value), "", Format(txtKINMU_ENTRY_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(dt, "@RENRAKU_MEI", SqlDbType.NVarChar, txtRENRAKU_MEI.Text)
            AddParamDataTable(dt, "@RENRAKU_MEI_KANA", SqlDbType.NVarChar, txtRENRAKU_MEI_KANA.Text)
            ' The contact honorific is stored only when a contact name is entered. A blank name
            ' gives an empty string even if an honorific is selected.
            AddParamDataTable(dt, "@RENRAKU_KEISHO", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(txtRENRAKU_MEI.Text), "", IIf(IsNothing(cmbRenrakuKeisho.SelectedValue), "", cmbRenrakuKeisho.SelectedItem("Name").ToString)))
            AddParamDataTable(dt, "@RENRAKU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtRENRAKU_POST_CD.Text))
            AddParamDataTable(dt, "@RENRAKU_ADDR1", SqlDbType.NVarChar, txtRENRAKU_ADDR1.Text)
            AddParamDataTable(dt, "@RENRAKU_ADDR2", SqlDbType.NVarChar, txtRENRAKU_ADDR2.Text)
            AddParamDataTable(dt, "@RENRAKU_ADDR3", SqlDbType.NVarChar, txtRENRAKU_ADDR3.Text)
            AddParamDataTable(dt, "@RENRAKU_TEL1", SqlDbType.VarChar, txtRENRAKU_TEL1.Text)
            AddParamDataTable(dt, "@RENRAKU_TEL2", SqlDbType.VarChar, txtRENRAKU_TEL2.Text)
            AddParamDataTable(dt, "@RENRAKU_MOBILE1", SqlDbType.VarChar, txtRENRAKU_MOBILE1.Text)
            AddParamDataTable(dt, "@RENRAKU_MOBILE2", SqlDbType.VarChar, txtRENRAKU_MOBILE2.Text)
            AddParamDataTable(dt, "@RENRAKU_FAX", SqlDbType.VarChar, txtRENRAKU_FAX.Text)
            ' Uses the same blank-to-empty rule as the holder's phone flag.
            AddParamDataTable(dt, "@RENRAKU_P_TEL_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbRenraku_P_TelKbn.SelectedValue.ToString), "", cmbRenraku_P_TelKbn.SelectedValue))
            AddParamDataTable(dt, "@RENRAKU_RELATION", SqlDbType.VarChar, txtRENRAKU_RELATION.Text)
            AddParamDataTable(dt, "@RENRAKU_BIKO", SqlDbType.NVarChar, txtRENRAKU_BIKO.Text)
            ' A blank mailing-type selection becomes an empty string.
            AddParamDataTable(dt, "@SOFU_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbSofuKbn.SelectedValue.ToString), "", cmbSofuKbn.SelectedValue))
            AddParamDataTable(dt, "@SOFU_MEI", SqlDbType.NVarChar, txtSOFU_MEI.Text)
            AddParamDataTable(dt, "@SOFU_MEI_KANA", SqlDbType.NVarChar, txtSOFU_MEI_KANA.Text)
            ' As with the contact, the mailing honorific depends on the mailing name being filled
            ' in.
            AddParamDataTable(dt, "@SOFU_KEISHO", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(txtSOFU_MEI.Text), "", IIf(IsNothing(cmbSofuKeisho.SelectedValue), "", cmbSofuKeisho.SelectedItem("Name").ToString)))
            AddParamDataTable(dt, "@SOFU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtSOFU_POST_CD.Text))
            AddParamDataTable(dt, "@SOFU_ADDR1", SqlDbType.NVarChar, txtSOFU_ADDR1.Text)
            AddParamDataTable(dt, "@SOFU_ADDR2", SqlDbType.NVarChar, txtSOFU_ADDR2.Text)
            AddParamDataTable(dt, "@SOFU_ADDR3", SqlDbType.NVarChar, txtSOFU_ADDR3.Text)
            AddParamDataTable(dt, "@SOFU_TEL1", SqlDbType.VarChar, txtSOFU_TEL1.Text)
            AddParamDataTable(dt, "@SOFU_TEL2", SqlDbType.VarChar, txtSOFU_TEL2.Text)
            AddParamDataTable(dt, "@SOFU_FAX", SqlDbType.VarChar, txtSOFU_FAX.Text)
            AddParamDataTable(dt, "@SOFU_BIKO", SqlDbType.NVarChar, txtSOFU_BIKO.Text)
            ' Like the holder ID, this is passed as text for an Int parameter.
            AddParamDataTable(dt, "@FURIKAE_INFO_ID", SqlDbType.Int, txtFURIKAE_INFO_ID.Text)

            '共通部分パラメータの設定
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' createDate is reused, so the update timestamp matches the creation timestamp.
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception

            ' A bare Throw keeps the original stack trace for the caller's log.Error call.
            Throw

        End Try

    End Function

#End Region

#Region "契約者口座マスタの登録"
    '********************************************************************************
    '* [機能]    契約者口座マスタの登録
    '* [戻り値]  True:登録成功、False:登録失敗
    '********************************************************************************
    Private Function SetKYS_Kouza(command As SqlClient.SqlCommand, createDate As Date, strTimeout As String) As Boolean

        ' The logger name is "SetKYS_Kouza", taken from the running method.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        Try

            '契約者口座マスタ登録SQL
            Dim sb As New StringBuilder
            ' One statement text serves both account inserts. Only the parameter rows in dt change
            ' between the two executions.
            sb.Append("INSERT INTO M_KYS_KOUZA ")
            sb.Append("(KYS_ID")
            sb.Append(",KYS_KOUZA_KBN")
            sb.Append(",BANK_CD")
            sb.Append(",BRANCH_CD")
            sb.Append(",KOUZA_KIND")
            sb.Append(",KOUZA_NO")
            sb.Append(",KOUZA_MEIGI")
            sb.Append(",KOUZA_MEIGI_KANA")
            sb.Append(",YUCHO_KIGO1")
            sb.Append(",YUCHO_KIGO2")
            sb.Append(",YUCHO_BANGO")
            sb.Append(",BIKO")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@KYS_ID")
            sb.Append(",@KYS_KOUZA_KBN")
            sb.Append(",@BANK_CD")
            sb.Append(",@BRANCH_CD")
            sb.Append(",@KOUZA_KIND")
            sb.Append(",@KOUZA_NO")
            sb.Append(",@KOUZA_MEIGI")
            sb.Append(",@KOUZAMEIGI_KANA")
            sb.Append(",@YUCHO_KIGO1")
            sb.Append(",@YUCHO_KIGO2")
            sb.Append(",@YUCHO_BANGO")
            sb.Append(",@BIKO")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

            '契約者口座マスタセット
            Dim dt As DataTable = CreateParamDataTable()
            ' The first account row's parameters come from AddParamDataTable_KYSKouzaF.
            AddParamDataTable_KYSKouzaF(dt, createDate)

            '共通部分パラメータの設定
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' If the first insert fails, the second is never attempted. Whether the first row
            ' stays depends on the transaction carried by the caller's command.
            If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

            ' Clear empties the rows but keeps the columns. Without it, the second execution would
            ' get a duplicate of every parameter from the first.
            dt.Clear()
            ' The second account row's parameters come from AddParamDataTable_KYSKouzaR.
            AddParamDataTable_KYSKouzaR(dt, createDate)

            '共通部分パラメータの設定
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' Same INSERT text, now bound to the second parameter set.
            If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

            ' True is returned only after both account rows are inserted.
            Return True

        Catch ex As Exception
            ' Same handling as the holder insert, but with this step's name in the message.
            cMsg.DispMsg("E0028", Me.Text, "契約者口座マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

End Class
