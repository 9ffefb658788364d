' Validates the contract entry form before a save, showing one message and returning False at the
' first failed rule, or returning True when every rule passes. In new-entry or edit mode (intMode
' 1 or 2) it checks the dirty flag, required header fields, date ordering, the tenant grid against
' the master, and duplicate target months in the payment grids. It also confirms billing and
' vendor IDs exist in their masters and hands each grid to the tax, fee and deduction helpers.
' Edit mode adds limits on changing the payment and remittance months and blocks contracts that
' are past or already billed. Finally it asks the user to confirm dates that now lie before today.
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rules run in a fixed order and stop at the first failure, so the user fixes one problem per
    ''' attempt. On failure the matching tab is brought forward and the offending control or grid
    ''' row gets focus or selection. Question prompts (Q0113) are the only checks the user can
    ''' accept and pass.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean

        Dim objCommonMsg As New CommonMsg '共通メッセージロジッククラス
        Dim bolTougetsu As Boolean = False
        Dim DataTable As DataTable

        Dim BaseCom As New Common
        Dim objStr As New System.Text.StringBuilder '動的ＳＱＬｃｒｅａｔｅ

        Dim cmbNyukintsuki_index As Integer
        Dim cmbkeiyakusha_index As Integer


        Dim bolYokutsuki As Boolean

        ' Focus is moved through two controls before anything is read, so a value still being
        ' typed in another control, such as an open grid cell, can be committed before the checks
        ' read it.
        dtpKaishiDate.Focus()
        txtFurikae_start_month.Focus()
        ' Clearing every grid's selection first means that when a later check sets
        ' Rows(i).Selected, only the row at fault is highlighted.
        dgvKys.ClearSelection()
        dgvYokutsuki.ClearSelection()
        dgvTougetsu.ClearSelection()
        dgvKeiyakusha.ClearSelection()
        dgvGyosha.ClearSelection()
        dgvJikai.ClearSelection()
        dgvJikaiMaitsuki.ClearSelection()
        dgvMaitsuki.ClearSelection()
        dgvKeiyaku.ClearSelection()
        dgvKoshin.ClearSelection()

        dgvMaitsuki_koujo.ClearSelection()
        dgvKeiyaku_koujo.ClearSelection()
        dgvKoshin_koujo.ClearSelection()

        ' The content checks run only for new entry (1) or edit (2). In any other mode neither
        ' mode block matches, so the method reaches the final Return True without checking
        ' anything.
        If (intMode = 1 Or intMode = 2) Then
            ' An unchanged form is refused with a warning instead of being saved again.
            If _flgDirty = False Then
                'データ変更をされていない場合
                objCommonMsg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")

                Return False
            End If

            If String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
                '　□は必須項目です。
                objCommonMsg.DispMsg("E0002", Me.Text, "物件番号", "", "", "", "")

                txtBukken_no.Focus()
                Return False
            End If
            If String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
                '　□は必須項目です。
                objCommonMsg.DispMsg("E0002", Me.Text, "部屋番号", "", "", "", "")

                txtRoom_no.Focus()
                Return False
            End If
            If String.IsNullOrWhiteSpace(txtKys_id.Text) Then
                '　□は必須項目です。
                objCommonMsg.DispMsg("E0002", Me.Text, "契約者", "", "", "", "")

                txtKys_id.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(txtKeiyaku_date.Text) Then
                '　□は必須項目です。
                objCommonMsg.DispMsg("E0002", Me.Text, "契約日", "", "", "", "")
                tabMain.SelectedTab = tabBase
                txtKeiyaku_date.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
                '　□は必須項目です。
                objCommonMsg.DispMsg("E0002", Me.Text, "契約期間From", "", "", "", "")
                tabMain.SelectedTab = tabBase
                txtKeiyaku_kikan_from.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(txtKeiyaku_kikan_to.Text) Then
                '　□は必須項目です。
                objCommonMsg.DispMsg("E0002", Me.Text, "契約期間To", "", "", "", "")
                tabMain.SelectedTab = tabBase
                txtKeiyaku_kikan_to.Focus()
                Return False
            End If

            ' Compares the controls' Value properties, not their text, so the order is by date. A
            ' From later than To fails even when both fields are filled.
            If (txtKeiyaku_kikan_from.Value > txtKeiyaku_kikan_to.Value) Then
                '　□が□より大きい場合エラー
                objCommonMsg.DispMsg("E0004", Me.Text, "契約期間From", "契約期間To", "", "", "")
                tabMain.SelectedTab = tabBase
                txtKeiyaku_kikan_from.Focus()
                Return False
            End If

            ' The contract date may not fall after the start of the contract period. Equal dates
            ' pass.
            If (txtKeiyaku_date.Value > txtKeiyaku_kikan_from.Value) Then
                '　□が□より大きい場合エラー
                objCommonMsg.DispMsg("E0004", Me.Text, "契約日", "契約期間From", "", "", "")
                tabMain.SelectedTab = tabBase
                txtKeiyaku_date.Focus()
                Return False
            End If

            ' The end date is optional, so the order check runs only when it has text.
            If (String.IsNullOrWhiteSpace(dtpShuryoDate.Text) = False) Then
                ' Both dates are formatted with the day fixed to 01, so only year and month count.
                ' The zero-padded year/month text sorts the same way as the dates. For example, a
                ' start of 2024/03/20 and an end of 2024/03/05 both become 2024/03/01 and pass. An
                ' end in 2024/02 sorts lower and fails.
                If (Format(dtpKaishiDate.Value, "yyyy/MM/01") > Format(dtpShuryoDate.Value, "yyyy/MM/01")) Then
                    '　□が□より大きい場合エラー
                    objCommonMsg.DispMsg("E0004", Me.Text, "業務期間From", "業務期間To", "", "", "")
                    tabMain.SelectedTab = tabSokin
                    dtpShuryoDate.Focus()
                    Return False
                End If
            End If

            '賃借人の入力チェック
            For i As Integer = 0 To dgvKys.Rows.Count - 1
                ' This pass only needs one non-blank tenant ID anywhere in the grid, so it stops
                ' at the first one found.
                If (String.IsNullOrWhiteSpace(dgvKys.Rows(i).Cells("txtBase_kys_id").Value) = False) Then
                    bolTougetsu = True
                    Exit For
                End If
            Next

            If bolTougetsu = False Then
                '賃借人が１件も入力されていない場合
                objCommonMsg.DispMsg("E0002", Me.Text, "賃借人", "", "", "", "")
                tabMain.SelectedTab = tabBase
                dgvKys.Focus()
                Return False
            End If

            ' Existence is checked for every row except the grid's last one. getKys returns a
            ' table, and zero rows means the ID is not in the contractor master.
            For i As Integer = 0 To dgvKys.Rows.Count - 2
                DataTable = getKys(dgvKys.Rows(i).Cells("txtBase_kys_id").Value)
                If DataTable.Rows.Count = 0 Then
                    'xxxは存在しません。
                    objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvKys.Rows(i).Cells("txtBase_kys_id").Value, "契約者マスタ", "", "", "")
                    tabMain.SelectedTab = tabBase
                    ' The row that failed the lookup is selected, so the user can see which tenant
                    ' is unknown.
                    dgvKys.Rows(i).Selected = True
                    Return False
                End If
            Next

            '入力チェック
            If (chkMangaku.Checked = True) Then

                ' With the full-payment box checked, no row that has a payment month chosen may
                ' also have its arrears-guarantee box ticked. The same rule repeats for the three
                ' remittance grids below.
                For i As Integer = 0 To dgvMaitsuki.Rows.Count - 1
                    If (String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Nyukin").Value) = False) Then
                        ' The cell value is used directly as the condition, so it depends on the
                        ' checkbox cell holding a Boolean-convertible value.
                        If (dgvMaitsuki.Rows(i).Cells("chkMaitsuki_Taino").Value) Then
                            '　□は□です。
                            objCommonMsg.DispMsg("E0104", Me.Text, "満額入金がON", "滞納保障", "", "", "")
                            tabMain.SelectedTab = tabSokin
                            dgvMaitsuki.Focus()
                            Return False
                        End If
                    End If
                Next

                For i As Integer = 0 To dgvKeiyaku.Rows.Count - 1
                    If (String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Nyukin").Value) = False) Then
                        If (dgvKeiyaku.Rows(i).Cells("chkKeiyaku_Taino").Value) Then
                            '　□は□です。
                            objCommonMsg.DispMsg("E0104", Me.Text, "満額入金がON", "滞納保障", "", "", "")
                            tabMain.SelectedTab = tabSokin
                            dgvKeiyaku.Focus()
                            Return False
                        End If
                    End If
                Next

                For i As Integer = 0 To dgvKoshin.Rows.Count - 1
                    If (String.IsNullOrWhiteSpace(dgvKoshin.Rows(i).Cells("cmbKoshin_Nyukin").Value) = False) Then
                        If (dgvKoshin.Rows(i).Cells("chkKoshin_Taino").Value) Then
                            '　□は□です。
                            objCommonMsg.DispMsg("E0104", Me.Text, "満額入金がON", "滞納保障", "", "", "")
                            tabMain.SelectedTab = tabSokin
                            dgvKoshin.Focus()
                            Return False
                        End If
                    End If
                Next
            End If

            ' These two working variables are shared by all the duplicate-month loops below. Each
            ' loop reassigns them before comparing, so the -1 starting values are never what is
            ' compared.
            cmbNyukintsuki_index = -1
            cmbkeiyakusha_index = -1

            '入金対象月
            For i As Integer = 0 To dgvYokutsuki.Rows.Count - 2
                '2.入金対象月
                If (String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukin").Value) = False) Then
                    ' Integer.Parse throws if the cell holds text that is not a whole number. The
                    ' check assumes the combo cell stores a numeric value.
                    cmbNyukintsuki_index = Integer.Parse(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukin").Value)

                    For j As Integer = 0 To dgvYokutsuki.Rows.Count - 2
                        If (j = i) Then
                            Continue For
                        End If

                        If (String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(j).Cells("cmbYokutsuki_Nyukin").Value) = False) Then
                            cmbkeiyakusha_index = Integer.Parse(dgvYokutsuki.Rows(j).Cells("cmbYokutsuki_Nyukin").Value)

                            '入金対象月が重複してはいけない
                            If (cmbNyukintsuki_index.CompareTo(cmbkeiyakusha_index) = 0) Then
                                ' The message shows the duplicated month value, and the second
                                ' occurrence (j) is the row selected.
                                objCommonMsg.DispMsg("E0115", _strDefaultFormText, cmbkeiyakusha_index.ToString, "", "", "", "")
                                tabMain.SelectedTab = tabNyukin
                                tabNyukin1.SelectedTab = tabMaitsuki
                                dgvYokutsuki.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            '当月分管理費入金対象月
            For i As Integer = 0 To dgvTougetsu.Rows.Count - 2
                '2.入金対象月
                If (String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) = False) Then
                    cmbNyukintsuki_index = Integer.Parse(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value)

                    For j As Integer = 0 To dgvTougetsu.Rows.Count - 2
                        If (j = i) Then
                            Continue For
                        End If

                        If (String.IsNullOrWhiteSpace(dgvTougetsu.Rows(j).Cells("cmbTougetsu_Nyukin").Value) = False) Then
                            cmbkeiyakusha_index = Integer.Parse(dgvTougetsu.Rows(j).Cells("cmbTougetsu_Nyukin").Value)

                            '入金対象月が重複してはいけない
                            If (cmbNyukintsuki_index.CompareTo(cmbkeiyakusha_index) = 0) Then
                                objCommonMsg.DispMsg("E0115", _strDefaultFormText, cmbkeiyakusha_index.ToString, "", "", "", "")
                                tabMain.SelectedTab = tabNyukin
                                tabNyukin1.SelectedTab = tabMaitsuki
                                dgvTougetsu.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            '3.契約者から預かっている敷金、保証金等の金額
            For i As Integer = 0 To dgvKeiyakusha.Rows.Count - 2
                '2.入金対象月
                If (String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").Value) = False) Then
                    cmbNyukintsuki_index = Integer.Parse(dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").Value)

                    For j As Integer = 0 To dgvKeiyakusha.Rows.Count - 2
                        If (j = i) Then
                            Continue For
                        End If

                        If (String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(j).Cells("cmbKeiyakusha_Nyukin").Value) = False) Then
                            cmbkeiyakusha_index = Integer.Parse(dgvKeiyakusha.Rows(j).Cells("cmbKeiyakusha_Nyukin").Value)

                            '入金対象月が重複してはいけない
                            If (cmbNyukintsuki_index.CompareTo(cmbkeiyakusha_index) = 0) Then
                                objCommonMsg.DispMsg("E0115", _strDefaultFormText, cmbkeiyakusha_index.ToString, "", "", "", "")
                                tabMain.SelectedTab = tabNyukin
                                tabNyukin1.SelectedTab = tabKeiyaku
                                dgvKeiyakusha.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            '4.関連業者払
            For i As Integer = 0 To dgvGyosha.Rows.Count - 2
                '2.入金対象月
                If (String.IsNullOrWhiteSpace(dgvGyosha.Rows(i).Cells("cmbGyosha_Nyukin").Value) = False) Then
                    cmbNyukintsuki_index = Integer.Parse(dgvGyosha.Rows(i).Cells("cmbGyosha_Nyukin").Value)

                    For j As Integer = 0 To dgvGyosha.Rows.Count - 2
                        If (j = i) Then
                            Continue For
                        End If

                        If (String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukin").Value) = False) Then
                            cmbkeiyakusha_index = Integer.Parse(dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukin").Value)

                            '入金対象月が重複してはいけない
                            If (cmbNyukintsuki_index.CompareTo(cmbkeiyakusha_index) = 0) Then
                                objCommonMsg.DispMsg("E0115", _strDefaultFormText, cmbkeiyakusha_index.ToString, "", "", "", "")
                                tabMain.SelectedTab = tabNyukin
                                tabNyukin1.SelectedTab = tabKeiyaku
                                dgvGyosha.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            '入金対象月
            For i As Integer = 0 To dgvJikai.Rows.Count - 2
                '2.入金対象月
                If (String.IsNullOrWhiteSpace(dgvJikai.Rows(i).Cells("cmbJikai_Nyukin").Value) = False) Then
                    cmbNyukintsuki_index = Integer.Parse(dgvJikai.Rows(i).Cells("cmbJikai_Nyukin").Value)

                    For j As Integer = 0 To dgvJikai.Rows.Count - 2
                        If (j = i) Then
                            Continue For
                        End If

                        If (String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("cmbJikai_Nyukin").Value) = False) Then
                            cmbkeiyakusha_index = Integer.Parse(dgvJikai.Rows(j).Cells("cmbJikai_Nyukin").Value)

                            '入金対象月が重複してはいけない
                            If (cmbNyukintsuki_index.CompareTo(cmbkeiyakusha_index) = 0) Then
                                objCommonMsg.DispMsg("E0115", _strDefaultFormText, cmbkeiyakusha_index.ToString, "", "", "", "")
                                tabMain.SelectedTab = tabNyukin
                                tabNyukin1.SelectedTab = tabJikai
                                dgvJikai.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            '入金対象月
            For i As Integer = 0 To dgvJikaiMaitsuki.Rows.Count - 2
                '2.入金対象月
                If (String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukin").Value) = False) Then
                    cmbNyukintsuki_index = Integer.Parse(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukin").Value)

                    For j As Integer = 0 To dgvJikaiMaitsuki.Rows.Count - 2
                        If (j = i) Then
                            Continue For
                        End If

                        If (String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(j).Cells("cmbJikaiMaitsuki_Nyukin").Value) = False) Then
                            cmbkeiyakusha_index = Integer.Parse(dgvJikaiMaitsuki.Rows(j).Cells("cmbJikaiMaitsuki_Nyukin").Value)

                            '入金対象月が重複してはいけない
                            If (cmbNyukintsuki_index.CompareTo(cmbkeiyakusha_index) = 0) Then
                                objCommonMsg.DispMsg("E0115", _strDefaultFormText, cmbkeiyakusha_index.ToString, "", "", "", "")
                                tabMain.SelectedTab = tabNyukin
                                tabNyukin1.SelectedTab = tabJikai
                                dgvJikaiMaitsuki.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            '各タブの請求先入力チェック
            For i As Integer = 0 To dgvYokutsuki.Rows.Count - 2
                If (String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyu").Value) = False) Then
                    DataTable = getKys(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyu").Value)
                    If DataTable.Rows.Count = 0 Then
                        'xxxは存在しません。
                        objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyu").Value, "契約者マスタ", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabMaitsuki
                        dgvYokutsuki.Rows(i).Selected = True
                        Return False
                    End If
                End If
            Next
            For i As Integer = 0 To dgvTougetsu.Rows.Count - 2
                If (String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value) = False) Then
                    DataTable = getKys(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value)
                    If DataTable.Rows.Count = 0 Then
                        'xxxは存在しません。
                        objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value, "契約者マスタ", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabMaitsuki
                        dgvTougetsu.Rows(i).Selected = True
                        Return False
                    End If
                End If
            Next
            For i As Integer = 0 To dgvKeiyakusha.Rows.Count - 2
                If (String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyu").Value) = False) Then
                    DataTable = getKys(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyu").Value)
                    If DataTable.Rows.Count = 0 Then
                        'xxxは存在しません。
                        objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyu").Value, "契約者マスタ", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabKeiyaku
                        dgvKeiyakusha.Rows(i).Selected = True
                        Return False
                    End If
                End If
            Next
            ' The vendor grid's payee is looked up with getGyosha against the related-vendor
            ' master instead of the contractor master. The message names that master.
            For i As Integer = 0 To dgvGyosha.Rows.Count - 2
                If (String.IsNullOrWhiteSpace(dgvGyosha.Rows(i).Cells("txtGyosha_Shiharai").Value) = False) Then
                    DataTable = getGyosha(dgvGyosha.Rows(i).Cells("txtGyosha_Shiharai").Value)
                    If DataTable.Rows.Count = 0 Then
                        'xxxは存在しません。
                        objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvGyosha.Rows(i).Cells("txtGyosha_Shiharai").Value, "関連業者マスタ", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabKeiyaku
                        dgvGyosha.Rows(i).Selected = True
                        Return False
                    End If
                End If
            Next
            For i As Integer = 0 To dgvJikai.Rows.Count - 2
                If (String.IsNullOrWhiteSpace(dgvJikai.Rows(i).Cells("txtJikai_Seikyu").Value) = False) Then
                    DataTable = getKys(dgvJikai.Rows(i).Cells("txtJikai_Seikyu").Value)
                    If DataTable.Rows.Count = 0 Then
                        'xxxは存在しません。
                        objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvJikai.Rows(i).Cells("txtJikai_Seikyu").Value, "契約者マスタ", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabJikai
                        dgvJikai.Rows(i).Selected = True
                        Return False
                    End If
                End If
            Next
            For i As Integer = 0 To dgvJikaiMaitsuki.Rows.Count - 2
                If (String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyu").Value) = False) Then
                    DataTable = getKys(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyu").Value)
                    If DataTable.Rows.Count = 0 Then
                        'xxxは存在しません。
                        objCommonMsg.DispMsg("E0100", _strDefaultFormText, dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyu").Value, "契約者マスタ", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabJikai
                        dgvJikaiMaitsuki.Rows(i).Selected = True
                        Return False
                    End If
                End If
            Next

            ' The helpers run in a chain, and each runs only while every earlier one returned
            ' True. The first failure skips the rest. The second argument follows the same
            ' grouping as the sub-tabs used above: 1 for the monthly grids, 2 for the contractor
            ' and vendor grids, 3 for the Jikai grids.
            bolYokutsuki = chkTax_Nyukin(dgvYokutsuki, 1)
            If bolYokutsuki = True Then
                bolYokutsuki = chkTax_Nyukin(dgvTougetsu, 1)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkTax_Nyukin(dgvKeiyakusha, 2)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkTax_Nyukin(dgvGyosha, 2)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkTax_Nyukin(dgvJikai, 3)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkTax_Nyukin(dgvJikaiMaitsuki, 3)
            End If

            ' The same chain continues with the fee check on the three remittance grids, then the
            ' deduction check on the three deduction grids.
            If bolYokutsuki = True Then
                bolYokutsuki = chkSokinTesuryou(dgvMaitsuki)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkSokinTesuryou(dgvKeiyaku)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkSokinTesuryou(dgvKoshin)
            End If

            If bolYokutsuki = True Then
                bolYokutsuki = chkKoujou(dgvMaitsuki_koujo)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkKoujou(dgvKeiyaku_koujo)
            End If
            If bolYokutsuki = True Then
                bolYokutsuki = chkKoujou(dgvKoshin_koujo)
            End If

            ' On any helper failure this method returns without showing a message of its own.
            If bolYokutsuki = False Then
                Return False
            End If

            ' Unlike most loops above, this one includes the grid's last row. A row is checked
            ' only if it has a payment month and a non-empty deposit checkbox value, after
            ' FncConvEmpty normalises the cell.
            For i As Integer = 0 To dgvKeiyakusha.Rows.Count - 1
                If (String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").Value) = False AndAlso String.IsNullOrWhiteSpace(BaseCom.FncConvEmpty(dgvKeiyakusha.Rows(i).Cells("chkKeiyakusha_Azukari").Value)) = False) Then
                    ' A ticked deposit box needs a deposit category. A ticked box with a blank
                    ' category fails with E0104.
                    If dgvKeiyakusha.Rows(i).Cells("chkKeiyakusha_Azukari").Value AndAlso String.IsNullOrWhiteSpace(BaseCom.FncConvEmpty(dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Azukari").Value)) Then
                        objCommonMsg.DispMsg("E0104", Me.Text, "預り対象がOn", "預り区分を空白に", "", "", "")
                        tabMain.SelectedTab = tabNyukin
                        tabNyukin1.SelectedTab = tabKeiyaku
                        dgvKeiyakusha.Focus()
                        dgvKeiyakusha.Rows(i).Selected = True
                        Return False
                    End If

                End If
            Next

            ' For current-month rows with a month and a free-rent flag, any flag value other than
            ' 0 requires both free-rent dates. The flag text is parsed as an integer, so a
            ' non-numeric value throws here.
            For i As Integer = 0 To dgvTougetsu.Rows.Count - 1
                If (String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) = False AndAlso String.IsNullOrWhiteSpace(BaseCom.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value)) = False) Then
                    If Not Integer.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value).Equals(0) Then
                        If (String.IsNullOrWhiteSpace(BaseCom.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value)) Or String.IsNullOrWhiteSpace(BaseCom.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value))) Then
                            objCommonMsg.DispMsg("E0101", Me.Text, "フリーレント期間", "", "", "", "")
                            tabMain.SelectedTab = tabNyukin
                            tabNyukin1.SelectedTab = tabMaitsuki
                            dgvTougetsu.Focus()
                            ' CurrentCell is moved to the first column of the failing row as well
                            ' as selecting it, so the grid's current position lands on the problem
                            ' row.
                            dgvTougetsu.CurrentCell = dgvTougetsu(0, i)
                            dgvTougetsu.Rows(i).Selected = True
                            Return False
                        End If

                        ' The dates are parsed from cell text and held as Object, so the
                        ' comparison below is late-bound. It orders them as dates, not strings. A
                        ' From after To fails, and equal dates pass.
                        Dim Freerent_from As Object = DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value)
                        Dim Freerent_to As Object = DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value)
                        If (Freerent_from > Freerent_to) Then
                            objCommonMsg.DispMsg("E0101", Me.Text, "フリーレント期間", "", "", "", "")
                            tabMain.SelectedTab = tabNyukin
                            tabNyukin1.SelectedTab = tabMaitsuki
                            dgvTougetsu.Focus()
                            dgvTougetsu.CurrentCell = dgvTougetsu(0, i)
                            dgvTougetsu.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                End If
            Next

        End If

        ' Edit-only rules. They compare the current settings with values captured from the record
        ' before editing and with data already stored for this contract.
        If intMode = 2 Then
            ' The payment month may move by at most one step from its stored value. For example, 2
            ' to 3 passes and 2 to 4 fails, since |2 − 4| = 2. The check is skipped when there is
            ' no stored value or no current selection.
            If Not (IsNothing(_strBeforecmbNyukintsuki)) Then
                If Not (IsNothing(cmbNyukintsuki.SelectedValue)) Then
                    If Not (String.IsNullOrWhiteSpace(cmbNyukintsuki.SelectedValue.ToString)) Then
                        If Math.Abs(Integer.Parse(_strBeforecmbNyukintsuki) - Integer.Parse(cmbNyukintsuki.SelectedValue)) > 1 Then
                            '変更前。入金月が入金月より1月を超えている
                            objCommonMsg.DispMsg("E0102", Me.Text, "入金対象月", "", "", "", "")
                            tabMain.SelectedTab = tabSokin
                            cmbNyukintsuki.Focus()
                            Return False
                        End If
                    End If
                End If
            End If

            ' Same one-step limit for the remittance month, with the same skips when either value
            ' is missing.
            If Not (IsNothing(_strBeforecmbSokintsuki)) Then
                If Not (IsNothing(cmbSokintsuki.SelectedValue)) Then
                    If Not (String.IsNullOrWhiteSpace(cmbSokintsuki.SelectedValue.ToString)) Then
                        If Math.Abs(Integer.Parse(_strBeforecmbSokintsuki) - Integer.Parse(cmbSokintsuki.SelectedValue)) > 1 Then
                            '変更前。送金月が送金月より1月を超えている
                            objCommonMsg.DispMsg("E0102", Me.Text, "送金対象月", "", "", "", "")
                            tabMain.SelectedTab = tabSokin
                            cmbSokintsuki.Focus()
                            Return False
                        End If
                    End If
                End If
            End If

            '編集中の契約データの「契約期間Ｔｏ」が過去の場合、変更は不可
            If (BaseCom.chkKeiyaku(txtKeiyaku_id.Text, txtKySeq.Text, Nothing) = False) Then
                objCommonMsg.DispMsg("E0034", Me.Text, "過去の契約情報", "変更", "", "", "")
                btnExc.Focus()
                Return False
            End If

            'データテーブル
            DataTable = chkSeikyu(txtKeiyaku_id.Text)

            ' Any row returned by chkSeikyu blocks the edit. The loop returns on its first pass,
            ' so only the first row's billing month and payment date appear in the message.
            For i As Integer = 0 To DataTable.Rows.Count - 1
                objCommonMsg.DispMsg("E0114", Me.Text, Format(DataTable.Rows(i)("SEIKYU_MONTH"), "yyyy/MM"), Format(DataTable.Rows(i)("NYUKIN_DATE"), "yyyy/MM/dd"), "", "", "")
                Return False
            Next

        End If

        ' In new-entry mode, a contract date or period start before today is not an error. The
        ' user is asked to confirm, and only a No answer stops the save.
        If intMode = 1 Then
            ' Dates are compared as zero-padded yyyy/MM/dd text, which sorts in date order and
            ' ignores the time of day. A date of today itself passes without a question.
            If (Format(txtKeiyaku_date.Value, "yyyy/MM/dd") < Format(DateTime.Now, "yyyy/MM/dd")) Then
                If objCommonMsg.DispMsg("Q0113", _strDefaultFormText, "契約日", "", "", "", "") = MsgBoxResult.No Then
                    tabMain.SelectedTab = tabBase
                    txtKeiyaku_date.Focus()
                    Return False
                End If
            End If

            If (Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/dd") < Format(DateTime.Now, "yyyy/MM/dd")) Then
                If objCommonMsg.DispMsg("Q0113", _strDefaultFormText, "契約期間From", "", "", "", "") = MsgBoxResult.No Then
                    tabMain.SelectedTab = tabBase
                    txtKeiyaku_kikan_from.Focus()
                    Return False
                End If
            End If
        End If

        ' In edit mode the confirmation is asked only when a date that was today or later before
        ' editing has been changed to a past date. For example, with today 2024/05/01, a stored
        ' 2024/05/10 changed to 2024/04/20 asks. A stored 2024/04/01 that was already past never
        ' asks.
        If intMode = 2 Then
            If (Format(_dtmBeforetxtKeiyaku_date, "yyyy/MM/dd") >= Format(DateTime.Now, "yyyy/MM/dd")) Then
                If (Format(txtKeiyaku_date.Value, "yyyy/MM/dd") < Format(DateTime.Now, "yyyy/MM/dd")) Then
                    If objCommonMsg.DispMsg("Q0113", _strDefaultFormText, "契約日", "", "", "", "") = MsgBoxResult.No Then
                        tabMain.SelectedTab = tabBase
                        txtKeiyaku_date.Focus()
                        Return False
                    End If
                End If
            End If

            If (Format(_dtmBeforetxtKeiyaku_kikan_from, "yyyy/MM/dd") >= Format(DateTime.Now, "yyyy/MM/dd")) Then
                If (Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/dd") < Format(DateTime.Now, "yyyy/MM/dd")) Then
                    If objCommonMsg.DispMsg("Q0113", _strDefaultFormText, "契約期間From", "", "", "", "") = MsgBoxResult.No Then
                        tabMain.SelectedTab = tabBase
                        txtKeiyaku_kikan_from.Focus()
                        Return False
                    End If
                End If
            End If
        End If

        ' Reached only when no check failed and every question was answered with something other
        ' than No.
        Return True

    End Function

End Class
