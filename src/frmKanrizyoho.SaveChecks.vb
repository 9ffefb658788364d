' Checks the form's input before it is saved and returns True only when every check passes. The
' checks run in a fixed order: the _flgDirty flag, required text boxes and combo boxes, the tax
' and lessor grids, payment and remittance settings, the three billing/payment grids, the three
' deduction grids, billing combos, send-schedule ranges, bank rows named ゆうちょ銀行, tax row order,
' the contract status default, and finally the kana and registration-number formats. The first
' failing check shows one CommonMsg message, switches tabMain (and tabSub or tabSub2 where the
' input lives on a sub-page), focuses the control or selects the grid row, and returns False, so
' no later check runs. The locals flg, cnt and strMsg are shared by several grid loops and are
' reset after each row. Any exception, including a failed Parse on a grid cell, ends in the Catch,
' which shows E0028, logs the stack trace and returns False.
Option Explicit On

Imports System.Text.RegularExpressions
Imports log4net
Imports System.Reflection

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after every check has passed. A failure returns False at once, after
    ''' showing exactly one message and moving the user to the offending input, so the order of the
    ''' checks below decides which problem is reported when several exist.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        'ログ出力
        Dim objLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim objCmnMsg As New CommonMsg          'メッセージ出力用
        Dim objCmn As New Common
        ' Set when a blank cell is found in a tax-list row or a ゆうちょ銀行 bank row. It is reset to
        ' False after each row, so one row's result never carries into the next row or into a
        ' later grid loop.
        Dim flg As Boolean = False
        ' Number of blank cells in the current row of the lessor grid or a billing/payment grid.
        ' It is reset to 0 after each row, because the all-blank and none-blank tests compare
        ' against fixed totals (6 or 3).
        Dim cnt As Integer = 0
        ' Holds the first character of the registration number during the format check at the end.
        Dim Key As String
        ' Nyukin, Nyukin2 and LukinZei only receive Decimal.TryParse output. Their values are not
        ' read afterwards; only whether the parse succeeded matters.
        Dim Nyukin As Decimal
        Dim Nyukin2 As Decimal
        Dim LukinZei As Decimal
        ' Tax-rate text of the current deduction row. It is String.Empty when the rate cell is
        ' Nothing, and is set again for every row that has a deduction item.
        Dim koujoTaxRate As String
        ' Header texts of the blank cells found in the current grid row, in column order. Only
        ' Item(0), the leftmost blank column, is shown in a message, and the list is cleared after
        ' each row.
        Dim strMsg As New List(Of String)
        ' Loop index over bank-row cells 7 to 9 in the ゆうちょ銀行 check.
        Dim bankTmp As Integer

        Try
            'データ未選択チェック
            If _flgDirty = False Then
                objCmnMsg.DispMsg("W0101", _strDefaultFormText)
                Return False
            End If

            '●必須入力チェック
            '会社名
            If String.IsNullOrWhiteSpace(Me.txtCOMPANY_MEI.Text) Then
                ' Required text fields are tested with IsNullOrWhiteSpace, so a value of only
                ' spaces counts as missing, just like an empty one.
                objCmnMsg.DispMsg("E0002", Me.Text, "会社名")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.txtCOMPANY_MEI.Focus()
                Return False
            End If

            '会社カナ
            If String.IsNullOrWhiteSpace(Me.txtCOMPANY_MEI_KANA.Text) Then
                objCmnMsg.DispMsg("E0002", Me.Text, "会社名カナ")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.txtCOMPANY_MEI_KANA.Focus()
                Return False
            End If

            '郵便番号
            If Me.txtPOST_CD.Text = "   -" Then
                objCmnMsg.DispMsg("E0002", Me.Text, "郵便番号")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.txtPOST_CD.Focus()
                Return False
            End If

            '住所1
            If String.IsNullOrWhiteSpace(Me.txtADDR1.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "住所1")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.txtADDR1.Focus()
                Return False
            End If

            '住所2
            If String.IsNullOrWhiteSpace(Me.txtADDR2.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "住所2")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.txtADDR2.Focus()
                Return False
            End If

            '消費税算出法
            If String.IsNullOrWhiteSpace(CType(Me.cmbTAX_HASU_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "消費税算出法")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.cmbTAX_HASU_KBN.Focus()
                Return False
            End If

            '日割り額丸め桁
            If String.IsNullOrWhiteSpace(CType(Me.cmbDAILY_CALC_KETA.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "日割り額丸め桁")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.cmbDAILY_CALC_KETA.Focus()
                Return False
            End If

            '日割り額
            If String.IsNullOrWhiteSpace(CType(Me.cmbDAILY_CALC_HASU_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "日割り額")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.cmbDAILY_CALC_HASU_KBN.Focus()
                Return False
            End If

            '管理手数料丸め桁
            If String.IsNullOrWhiteSpace(CType(Me.cmbKANRI_FEE_CALC_KETA.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "管理手数料丸め桁")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.cmbKANRI_FEE_CALC_KETA.Focus()
                Return False
            End If

            '管理手数料
            If String.IsNullOrWhiteSpace(CType(Me.cmbKANRI_FEE_CALC_HASU_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "管理手数料")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.cmbKANRI_FEE_CALC_HASU_KBN.Focus()
                Return False
            End If

            '上記以外の丸め
            If String.IsNullOrWhiteSpace(CType(Me.cmbOTHER_HASU_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "上記以外の丸め")
                Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                Me.cmbOTHER_HASU_KBN.Focus()
                Return False
            End If

            '消費税
            For i As Integer = 0 To Me.dgvTaxList.Rows.Count - 2
                For j As Integer = 0 To 1
                    ' Exit For stops at the first blank cell. strMsg therefore holds a single
                    ' header, and the message names that column: cell 0 when both cells are blank.
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvTaxList.Rows(i).Cells(j).Value)) Then
                        flg = True
                        strMsg.Add(dgvTaxList.Columns(j).HeaderText)
                        Exit For
                    End If
                Next
                If flg Then
                    ' The row is rejected as soon as any one of its two cells is blank. Tax rows
                    ' have no "leave the whole row empty" exemption, unlike the lessor and billing
                    ' grids.
                    objCmnMsg.DispMsg("E0002", Me.Text, strMsg.Item(0))
                    Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                    Me.tabSub.SelectedTab = Me.tabTax           '消費税
                    Me.dgvTaxList.Focus()
                    Return False
                End If
                ' Reset so the next tax row starts unflagged. The same flg is reused later by the
                ' bank and tax-update loops.
                flg = False
            Next
            strMsg.Clear()

            '賃貸人設定
            For i As Integer = 0 To Me.dgvBankList.Rows.Count - 1
                For j As Integer = 1 To 6
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvBankList.Rows(i).Cells(j).Value)) Then
                        cnt += 1
                        strMsg.Add(dgvBankList.Columns(j).HeaderText)
                    End If
                Next

                ' Passes when cnt is 0 (row complete) or 6 (row entirely empty). Any count from 1
                ' to 5 means a partly filled row.
                If Not cnt = 0 And Not cnt = 6 Then
                    objCmnMsg.DispMsg("E0002", Me.Text, strMsg.Item(0))
                    Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                    Me.tabSub.SelectedTab = Me.tabYachin        '賃貸人設定
                    Me.dgvBankList.Focus()
                    Return False
                End If
                ' cnt and strMsg are cleared per row. Without this, blanks from earlier rows would
                ' add up and push a complete row past the 0 test.
                cnt = 0
                strMsg.Clear()
            Next
            strMsg.Clear()

            '入金予定設定
            '入金対象月区分
            If String.IsNullOrWhiteSpace(CType(Me.cmbNYUKIN_MONTH_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "入金対象月区分")
                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                Me.tabSub2.SelectedTab = Me.tabSokinRule        '送金ルール
                Me.cmbNYUKIN_MONTH_KBN.Focus()
                Return False
            End If

            '入金対象日区分
            If String.IsNullOrWhiteSpace(CType(Me.cmbNYUKIN_DATE_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "入金対象日区分")
                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                Me.tabSub2.SelectedTab = Me.tabSokinRule        '送金ルール
                Me.cmbNYUKIN_DATE_KBN.Focus()
                Return False
            End If

            '送金ルール
            '送金対象月区分
            If String.IsNullOrWhiteSpace(CType(Me.cmbSOKIN_MONTH_KBN.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "送金対象月区分")
                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                Me.tabSub2.SelectedTab = Me.tabSokinRule        '送金ルール
                Me.cmbSOKIN_MONTH_KBN.Focus()
                Return False
            End If

            '送金対象日区分
            If String.IsNullOrWhiteSpace(CType(Me.cmbSOKIN_DATE.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "送金対象日区分")
                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                Me.tabSub2.SelectedTab = Me.tabSokinRule        '送金ルール
                Me.cmbSOKIN_DATE.Focus()
                Return False
            End If

            '算出ルール
            If Me.optTEIRITSU.Checked = False And Me.optTEIGAKU.Checked = False Then
                objCmnMsg.DispMsg("E0002", Me.Text, "算出ルール")
                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                Me.tabSub2.SelectedTab = Me.tabSokinRule        '送金ルール
                Me.grpCALC_RULE_KBN.Focus()
                Return False
            End If

            '定額
            If Me.optTEIGAKU.Checked Then
                If String.IsNullOrWhiteSpace(Me.txtTEIGAKU.Text) Then
                    objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "定額")
                    Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                    Me.tabSub2.SelectedTab = Me.tabSokinRule        '送金ルール
                    Me.grpCALC_RULE_KBN.Focus()
                    Return False
                End If
            End If

            '請求入金リスト()リスト
            '毎月
            For i As Integer = 0 To Me.dgvSeikyuNyukinList_Maitsuki.Rows.Count - 2
                For j As Integer = 0 To 2
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(j).Value)) Then
                        cnt += 1
                        strMsg.Add(dgvSeikyuNyukinList_Maitsuki.Columns(j).HeaderText)
                    End If
                Next
                ' cnt is 1 or 2: part of the row is filled. The message names the leftmost blank
                ' column and the row is selected so the user can see which one.
                If cnt = 1 Or cnt = 2 Then
                    objCmnMsg.DispMsg("E0002", Me.Text, strMsg.Item(0))
                    Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                    Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                    Me.dgvSeikyuNyukinList_Maitsuki.Focus()
                    Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Selected = True
                    Return False

                ElseIf cnt = 0 Then
                    If Not Decimal.TryParse(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(1).Value, Nyukin) Then
                        objCmnMsg.DispMsg("E0006", Me.Text, Me.dgvSeikyuNyukinList_Maitsuki.Columns(1).HeaderText)
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Maitsuki.Focus()
                        Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Selected = True
                        Return False

                    ElseIf Not Decimal.TryParse(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(2).Value, Nyukin) Then
                        objCmnMsg.DispMsg("E0006", Me.Text, Me.dgvSeikyuNyukinList_Maitsuki.Columns(2).HeaderText)
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Maitsuki.Focus()
                        Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Selected = True
                        Return False

                    ElseIf Decimal.Parse(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(1).Value) < 0 _
                    Or Decimal.Parse(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(1).Value) > 100 Then
                        objCmnMsg.DispMsg("E0007", Me.Text, Me.dgvSeikyuNyukinList_Maitsuki.Columns(1).HeaderText _
                                          , CType(IIf(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(1).Value < 0, "0以上", "100以下"), String))
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Maitsuki.Focus()
                        Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Selected = True
                        Return False

                    ElseIf Decimal.Parse(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(2).Value) < 0 _
                    Or Decimal.Parse(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(2).Value) > 100 Then
                        objCmnMsg.DispMsg("E0007", Me.Text, Me.dgvSeikyuNyukinList_Maitsuki.Columns(2).HeaderText _
                                          , CType(IIf(Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells(2).Value < 0, "0以上", "100以下"), String))
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Maitsuki.Focus()
                        Me.dgvSeikyuNyukinList_Maitsuki.Rows(i).Selected = True
                        Return False
                    End If
                End If
                ' Reset per row so the next row's blank count starts from zero.
                cnt = 0
                strMsg.Clear()
            Next
            strMsg.Clear()

            '契約
            For i As Integer = 0 To Me.dgvSeikyuNyukinList_Keiyaku.Rows.Count - 2
                For j As Integer = 0 To 2
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(j).Value)) Then
                        cnt += 1
                        strMsg.Add(dgvSeikyuNyukinList_Keiyaku.Columns(j).HeaderText)
                    End If
                Next
                If cnt = 1 Or cnt = 2 Then
                    objCmnMsg.DispMsg("E0002", Me.Text, strMsg.Item(0))
                    Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                    Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                    Me.dgvSeikyuNyukinList_Keiyaku.Focus()
                    Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Selected = True
                    Return False

                ElseIf cnt = 0 Then
                    ' As in the monthly grid, the parsed value in LukinZei is not used. The parse
                    ' only proves that the cell holds a number before the range test parses it
                    ' again.
                    If Not Decimal.TryParse(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(1).Value, LukinZei) Then
                        objCmnMsg.DispMsg("E0006", Me.Text, Me.dgvSeikyuNyukinList_Keiyaku.Columns(1).HeaderText)
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Keiyaku.Focus()
                        Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Selected = True
                        Return False

                    ElseIf Not Decimal.TryParse(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(2).Value, LukinZei) Then
                        objCmnMsg.DispMsg("E0006", Me.Text, Me.dgvSeikyuNyukinList_Keiyaku.Columns(2).HeaderText)
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Keiyaku.Focus()
                        Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Selected = True
                        Return False

                    ElseIf Decimal.Parse(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(1).Value) < 0 _
                    Or Decimal.Parse(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(1).Value) > 100 Then
                        objCmnMsg.DispMsg("E0007", Me.Text, Me.dgvSeikyuNyukinList_Keiyaku.Columns(1).HeaderText _
                                          , CType(IIf(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(1).Value < 0, "0以上", "100以下"), String))
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Keiyaku.Focus()
                        Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Selected = True
                        Return False

                    ElseIf Decimal.Parse(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(2).Value) < 0 _
                    Or Decimal.Parse(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(2).Value) > 100 Then
                        objCmnMsg.DispMsg("E0007", Me.Text, Me.dgvSeikyuNyukinList_Keiyaku.Columns(2).HeaderText _
                                          , CType(IIf(Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells(2).Value < 0, "0以上", "100以下"), String))
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Keiyaku.Focus()
                        Me.dgvSeikyuNyukinList_Keiyaku.Rows(i).Selected = True
                        Return False
                    End If
                End If
                cnt = 0
                strMsg.Clear()
            Next
            strMsg.Clear()

            '更新
            For i As Integer = 0 To Me.dgvSeikyuNyukinList_Koshin.Rows.Count - 2
                For j As Integer = 0 To 2
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(j).Value)) Then
                        cnt += 1
                        strMsg.Add(dgvSeikyuNyukinList_Koshin.Columns(j).HeaderText)
                    End If
                Next
                If cnt = 1 Or cnt = 2 Then
                    objCmnMsg.DispMsg("E0002", Me.Text, strMsg.Item(0))
                    Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                    Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                    Me.dgvSeikyuNyukinList_Koshin.Focus()
                    Me.dgvSeikyuNyukinList_Koshin.Rows(i).Selected = True
                    Return False

                ElseIf cnt = 0 Then
                    If Not Decimal.TryParse(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(1).Value, Nyukin2) Then
                        objCmnMsg.DispMsg("E0006", Me.Text, Me.dgvSeikyuNyukinList_Koshin.Columns(1).HeaderText)
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Koshin.Focus()
                        Me.dgvSeikyuNyukinList_Koshin.Rows(i).Selected = True
                        Return False

                    ElseIf Not Decimal.TryParse(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(2).Value, Nyukin2) Then
                        objCmnMsg.DispMsg("E0006", Me.Text, Me.dgvSeikyuNyukinList_Koshin.Columns(2).HeaderText)
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Koshin.Focus()
                        Me.dgvSeikyuNyukinList_Koshin.Rows(i).Selected = True
                        Return False

                    ElseIf Decimal.Parse(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(1).Value) < 0 _
                    Or Decimal.Parse(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(1).Value) > 100 Then
                        objCmnMsg.DispMsg("E0007", Me.Text, Me.dgvSeikyuNyukinList_Koshin.Columns(1).HeaderText _
                                          , CType(IIf(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(1).Value < 0, "0以上", "100以下"), String))
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Koshin.Focus()
                        Me.dgvSeikyuNyukinList_Koshin.Rows(i).Selected = True
                        Return False

                    ElseIf Decimal.Parse(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(2).Value) < 0 _
                    Or Decimal.Parse(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(2).Value) > 100 Then
                        objCmnMsg.DispMsg("E0007", Me.Text, Me.dgvSeikyuNyukinList_Koshin.Columns(2).HeaderText _
                                          , CType(IIf(Me.dgvSeikyuNyukinList_Koshin.Rows(i).Cells(2).Value < 0, "0以上", "100以下"), String))
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin     '請求入金リスト
                        Me.dgvSeikyuNyukinList_Koshin.Focus()
                        Me.dgvSeikyuNyukinList_Koshin.Rows(i).Selected = True
                        Return False
                    End If
                End If
                cnt = 0
                strMsg.Clear()
            Next
            strMsg.Clear()

            '控除入金予定(毎月)
            For i As Integer = 0 To Me.dgvKojoNyukinList_Maitsuki.Rows.Count - 2

                ' Only rows with a deduction item are checked, and a row without one passes
                ' whatever its other cells hold. An amount that is Nothing, empty or DBNull counts
                ' as missing. In the tax-class check only Nothing counts as missing, and an empty
                ' string or DBNull passes it. An empty tax class then fails Integer.Parse and ends
                ' in E0028.
                If Not String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_ITEM_Maitsuki").Value, String)) Then

                    '控除額
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_GAKU_Maitsuki").Value)) Then
                        objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "控除額")
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                        Me.dgvKojoNyukinList_Maitsuki.Focus()
                        Me.dgvKojoNyukinList_Maitsuki.Rows(i).Selected = True
                        Return False

                    End If

                    '税区分
                    If IsNothing(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value) Then
                        objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税区分")
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                        Me.dgvKojoNyukinList_Maitsuki.Focus()
                        Me.dgvKojoNyukinList_Maitsuki.Rows(i).Selected = True
                        Return False

                    End If

                    '税率
                    If IsNothing(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").Value) Then
                        koujoTaxRate = String.Empty
                    Else
                        koujoTaxRate = dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").Value.ToString
                    End If

                    '控除に対する消費税
                    Select Case Integer.Parse(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value.ToString)
                        Case 2 '課税（内税）
                            If String.IsNullOrWhiteSpace(koujoTaxRate) Then
                                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税率")
                                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                                Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                                Me.dgvKojoNyukinList_Maitsuki.Focus()
                                Me.dgvKojoNyukinList_Maitsuki.Rows(i).Selected = True
                                Return False

                            End If
                            ' Class 2 also needs the cell at index 4 (税額) to be filled, and this
                            ' is tested after the rate. A row missing both reports 税率.
                            If String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(4).Value, String)) Then
                                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税額")
                                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                                Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                                Me.dgvKojoNyukinList_Maitsuki.Focus()
                                Me.dgvKojoNyukinList_Maitsuki.Rows(i).Selected = True
                                Return False

                            End If
                    End Select

                    '内税をセットした場合、税額も入力する(課税 2, 内税 3)
                    If Integer.Parse(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(2).Value.ToString) = 3 Then
                        If String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(4).Value, String)) Then
                            objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税額")
                            Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                            Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                            Me.dgvKojoNyukinList_Maitsuki.Focus()
                            Me.dgvKojoNyukinList_Maitsuki.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                    '非課税・不課税以外で、税額>控除額ならエラー
                    If objCmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(2).Value).Equals(2D) _
                        OrElse objCmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(2).Value).Equals(3D) Then

                        '控除額、税額ともに未入力(0)の場合は判定しない
                        If objCmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(1).Value).Equals(0D) AndAlso objCmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells(4).Value).Equals(0D) Then
                            Continue For
                        End If

                        ' Rejected when the tax amount is greater than or equal to the deduction
                        ' amount. For example, deduction 1000 with tax 1000 fails, while deduction
                        ' 1000 with tax 90 passes. The deduction cell is read with Decimal.Parse,
                        ' so non-numeric text throws and ends in E0028.
                        If objCmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").Value).CompareTo(
                            Decimal.Parse(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_GAKU_Maitsuki").Value)) >= 0 Then

                            objCmnMsg.DispMsg("E0130", Me._strDefaultFormText)
                            Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                            Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                            Me.dgvKojoNyukinList_Maitsuki.Focus()
                            Me.dgvKojoNyukinList_Maitsuki.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                End If

            Next

            '控除入金予定(契約)
            koujoTaxRate = String.Empty

            ' The contract deduction grid gets the same sequence of checks as the monthly one:
            ' amount, tax class, class-2 rate and tax amount, class-3 tax amount, then tax amount
            ' below deduction amount. Rows without a deduction item are skipped.
            For i As Integer = 0 To Me.dgvKojoNyukinList_Keiyaku.Rows.Count - 2

                ' A row whose deduction-item cell is blank is ignored entirely, whatever its other
                ' cells hold. CType to String gives Nothing for an empty cell, which counts as
                ' blank.
                If Not String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_ITEM_Keiyaku").Value, String)) Then

                    '控除額
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_GAKU_Keiyaku").Value)) Then
                        objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "控除額")
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                        Me.dgvKojoNyukinList_Keiyaku.Focus()
                        Me.dgvKojoNyukinList_Keiyaku.Rows(i).Selected = True
                        Return False

                    End If

                    '税区分
                    If IsNothing(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value) Then
                        objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税区分")
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                        Me.dgvKojoNyukinList_Keiyaku.Focus()
                        Me.dgvKojoNyukinList_Keiyaku.Rows(i).Selected = True
                        Return False

                    End If

                    '税率
                    If IsNothing(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").Value) Then
                        koujoTaxRate = String.Empty
                    Else
                        koujoTaxRate = dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").Value.ToString
                    End If

                    '控除に対する消費税
                    Select Case Integer.Parse(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value.ToString)
                        Case 2 '課税（内税）
                            If String.IsNullOrWhiteSpace(koujoTaxRate) Then
                                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税率")
                                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                                Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                                Me.dgvKojoNyukinList_Keiyaku.Focus()
                                Me.dgvKojoNyukinList_Keiyaku.Rows(i).Selected = True
                                Return False

                            End If
                            If String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(4).Value, String)) Then
                                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税額")
                                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                                Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                                Me.dgvKojoNyukinList_Keiyaku.Focus()
                                Me.dgvKojoNyukinList_Keiyaku.Rows(i).Selected = True
                                Return False

                            End If
                    End Select

                    '内税をセットした場合、税額も入力する(課税 2, 内税 3)
                    If Integer.Parse(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(2).Value.ToString) = 3 Then
                        If String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(4).Value, String)) Then
                            objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税額")
                            Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                            Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                            Me.dgvKojoNyukinList_Keiyaku.Focus()
                            Me.dgvKojoNyukinList_Keiyaku.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                    '非課税・不課税以外で、税額>控除額ならエラー
                    If objCmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(2).Value).Equals(2D) _
                        OrElse objCmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(2).Value).Equals(3D) Then

                        '控除額、税額ともに未入力(0)の場合は判定しない
                        If objCmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(1).Value).Equals(0D) AndAlso objCmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells(4).Value).Equals(0D) Then
                            Continue For
                        End If

                        ' The same greater-or-equal test as the monthly grid. Equal amounts are
                        ' rejected, and an unparsable deduction amount ends in E0028 through the
                        ' Catch.
                        If objCmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").Value).CompareTo(
                            Decimal.Parse(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_GAKU_Keiyaku").Value)) >= 0 Then

                            objCmnMsg.DispMsg("E0130", Me._strDefaultFormText)
                            Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                            Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                            Me.dgvKojoNyukinList_Keiyaku.Focus()
                            Me.dgvKojoNyukinList_Keiyaku.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                End If

            Next

            '控除入金予定(更新)
            koujoTaxRate = String.Empty

            ' The renewal deduction grid gets the same check sequence and skips the last row, as
            ' the other two deduction grids do.
            For i As Integer = 0 To Me.dgvKojoNyukinList_Koshin.Rows.Count - 2

                ' Only rows with a deduction item are examined, so a row with an amount but no
                ' item passes untouched.
                If Not String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_ITEM_Koshin").Value, String)) Then

                    '控除額
                    If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_GAKU_Koshin").Value)) Then
                        objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "控除額")
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                        Me.dgvKojoNyukinList_Koshin.Focus()
                        Me.dgvKojoNyukinList_Koshin.Rows(i).Selected = True
                        Return False

                    End If

                    '税区分
                    If IsNothing(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value) Then
                        objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税区分")
                        Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                        Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                        Me.dgvKojoNyukinList_Koshin.Focus()
                        Me.dgvKojoNyukinList_Koshin.Rows(i).Selected = True
                        Return False

                    End If

                    '税率
                    If IsNothing(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").Value) Then
                        koujoTaxRate = String.Empty
                    Else
                        koujoTaxRate = dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").Value.ToString
                    End If

                    '控除に対する消費税
                    Select Case Integer.Parse(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value.ToString)
                        Case 2 '課税（内税）
                            If String.IsNullOrWhiteSpace(koujoTaxRate) Then
                                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税率")
                                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                                Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                                Me.dgvKojoNyukinList_Koshin.Focus()
                                Me.dgvKojoNyukinList_Koshin.Rows(i).Selected = True
                                Return False

                            End If
                            If String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Koshin.Rows(i).Cells(4).Value, String)) Then
                                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税額")
                                Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                                Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                                Me.dgvKojoNyukinList_Koshin.Focus()
                                Me.dgvKojoNyukinList_Koshin.Rows(i).Selected = True
                                Return False

                            End If
                    End Select

                    '内税をセットした場合、税額も入力する(課税 2, 内税 3)
                    If Integer.Parse(dgvKojoNyukinList_Koshin.Rows(i).Cells(2).Value.ToString) = 3 Then
                        If String.IsNullOrWhiteSpace(CType(dgvKojoNyukinList_Koshin.Rows(i).Cells(4).Value, String)) Then
                            objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "税額")
                            Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                            Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                            Me.dgvKojoNyukinList_Koshin.Focus()
                            Me.dgvKojoNyukinList_Koshin.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                    '非課税・不課税以外で、税額>控除額ならエラー
                    If objCmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells(2).Value).Equals(2D) _
                        OrElse objCmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells(2).Value).Equals(3D) Then
                        '控除額、税額ともに未入力(0)の場合は判定しない
                        If objCmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells(1).Value).Equals(0D) AndAlso objCmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells(4).Value).Equals(0D) Then
                            Continue For
                        End If

                        ' Rejected when the renewal row's tax amount is not strictly less than its
                        ' deduction amount.
                        If objCmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").Value).CompareTo(
                            Decimal.Parse(dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_GAKU_Koshin").Value)) >= 0 Then

                            objCmnMsg.DispMsg("E0130", Me._strDefaultFormText)
                            Me.tabMain.SelectedTab = Me.tabBukken           '物件情報
                            Me.tabSub2.SelectedTab = Me.tabKojoNyukin       '控除入金予定
                            Me.dgvKojoNyukinList_Koshin.Focus()
                            Me.dgvKojoNyukinList_Koshin.Rows(i).Selected = True
                            Return False

                        End If
                    End If

                End If

            Next

            '請求入金	
            '請求対象月区分
            If String.IsNullOrWhiteSpace(CType(Me.cmbSEIKYU_MONTH_KBN.SelectedValue, String)) Then
                ' The billing combos sit directly on tabSeikyu, so only tabMain is switched and no
                ' sub-tab is selected.
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "請求対象月区分")
                Me.tabMain.SelectedTab = Me.tabSeikyu         '請求入金
                Me.cmbSEIKYU_MONTH_KBN.Focus()
                Return False
            End If

            '請求対象日区分
            If String.IsNullOrWhiteSpace(CType(Me.cmbSEIKYU_DATE.SelectedValue, String)) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "請求対象日区分")
                Me.tabMain.SelectedTab = Me.tabSeikyu         '請求入金
                Me.cmbSEIKYU_DATE.Focus()
                Return False
            End If

            '送信スケジュール取得
            '空室数
            If Me.chkEMPTY_COUNT.Checked = True And String.IsNullOrWhiteSpace(Me.txtEMPTY_COUNT_L.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "空室数From")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtEMPTY_COUNT_L.Focus()
                Return False
            End If

            '解約率
            If Me.chkCANCEL_RATE.Checked = True And String.IsNullOrWhiteSpace(Me.txtCANCEL_RATE_L.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "解約率From")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtCANCEL_RATE_L.Focus()
                Return False
            End If

            '平均空室期間
            If Me.chkEMPTY_KIKAN.Checked = True And String.IsNullOrWhiteSpace(Me.txtEMPTY_KIKAN_L.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "平均空室期間From")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtEMPTY_KIKAN_L.Focus()
                Return False
            End If

            '未回収家賃
            If Me.chkYACHIN_MIKAISHU.Checked = True And String.IsNullOrWhiteSpace(Me.txtYACHIN_MIKAISHU_L.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "未回収家賃From")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtYACHIN_MIKAISHU_L.Focus()
                Return False
            End If

            '空室数
            If Me.chkEMPTY_COUNT.Checked = True And String.IsNullOrWhiteSpace(Me.txtEMPTY_COUNT_H.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "空室数To")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtEMPTY_COUNT_H.Focus()
                Return False
            End If
            '解約率
            If Me.chkCANCEL_RATE.Checked = True And String.IsNullOrWhiteSpace(Me.txtCANCEL_RATE_H.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "解約率To")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtCANCEL_RATE_H.Focus()
                Return False
            End If

            '平均空室期間
            If Me.chkEMPTY_KIKAN.Checked = True And String.IsNullOrWhiteSpace(Me.txtEMPTY_KIKAN_H.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "平均空室期間To")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtEMPTY_KIKAN_H.Focus()
                Return False
            End If

            '未回収家賃
            If Me.chkYACHIN_MIKAISHU.Checked = True And String.IsNullOrWhiteSpace(Me.txtYACHIN_MIKAISHU_H.Text) Then
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "未回収家賃To")
                Me.tabMain.SelectedTab = Me.tabOshirase   '送信スケジュール取得
                Me.txtYACHIN_MIKAISHU_H.Focus()
                Return False
            End If

            '●入力保障チェック
            '空室数
            If Me.chkEMPTY_COUNT.Checked = True _
                AndAlso objCmn.FncConvZeno(Me.txtEMPTY_COUNT_L.Text) >= objCmn.FncConvZeno(Me.txtEMPTY_COUNT_H.Text) Then
                objCmnMsg.DispMsg("E0020", Me._strDefaultFormText, "空室数From", "空室数Toより小さい値")
                Me.tabMain.SelectedTab = Me.tabOshirase         '送信スケジュール取得
                Me.txtEMPTY_COUNT_L.Focus()
                Return False
            End If

            '解約率
            If Me.chkCANCEL_RATE.Checked = True _
                AndAlso objCmn.FncConvZeno(Me.txtCANCEL_RATE_L.Text) >= objCmn.FncConvZeno(Me.txtCANCEL_RATE_H.Text) Then
                ' The same strict From-below-To rule applies to the cancel rate.
                objCmnMsg.DispMsg("E0020", Me._strDefaultFormText, "解約率From", "解約率Toより小さい値")
                Me.tabMain.SelectedTab = Me.tabOshirase         '送信スケジュール取得
                Me.txtCANCEL_RATE_L.Focus()
                Return False
            End If

            '平均空室期間
            If Me.chkEMPTY_KIKAN.Checked = True _
                AndAlso objCmn.FncConvZeno(Me.txtEMPTY_KIKAN_L.Text) >= objCmn.FncConvZeno(Me.txtEMPTY_KIKAN_H.Text) Then
                ' The same strict From-below-To rule applies to the average vacancy period.
                objCmnMsg.DispMsg("E0020", Me._strDefaultFormText, "平均空室期間From", "平均空室期間Toより小さい値")
                Me.tabMain.SelectedTab = Me.tabOshirase         '送信スケジュール取得
                Me.txtEMPTY_KIKAN_L.Focus()
                Return False
            End If

            '未回収家賃
            If Me.chkYACHIN_MIKAISHU.Checked = True _
                AndAlso objCmn.FncConvZeno(Me.txtYACHIN_MIKAISHU_L.Text) >= objCmn.FncConvZeno(Me.txtYACHIN_MIKAISHU_H.Text) Then
                ' The same strict From-below-To rule applies to uncollected rent.
                objCmnMsg.DispMsg("E0020", Me._strDefaultFormText, "未回収家賃From", "未回収家賃Toより小さい値")
                Me.tabMain.SelectedTab = Me.tabOshirase         '送信スケジュール取得
                Me.txtYACHIN_MIKAISHU_L.Focus()
                Return False
            End If

            'ゆうちょ銀行
            For i As Integer = 0 To Me.dgvBankList.Rows.Count - 1
                If Me.dgvBankList.Rows(i).Cells(1).Value = "ゆうちょ銀行" Then
                    ' Exit For stops at the first blank of the three cells. E0135 does not name a
                    ' column, so which cell was blank does not matter.
                    For bankTmp = 7 To 9
                        If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvBankList.Rows(i).Cells(bankTmp).Value)) Then
                            flg = True
                            Exit For
                        End If
                    Next
                    If flg Then
                        objCmnMsg.DispMsg("E0135", Me.Text)
                        Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                        Me.tabSub.SelectedTab = Me.tabYachin        '賃貸人設定
                        Me.dgvBankList.Focus()
                        Return False
                    End If
                    ' flg is reset only inside the ゆうちょ銀行 branch. Rows with other bank names never
                    ' set it, so it stays False for them.
                    flg = False
                End If
            Next

            '消費税を更新する場合
            If Me._blnUpdTax = True Then
                '消費税
                For i As Integer = 0 To Me.dgvTaxList.Rows.Count - 2
                    ' When _blnUpdTax is set, the tax rows are checked again for blank cells 0 and
                    ' 1, with the same bounds as the first tax loop.
                    For j As Integer = 0 To 1
                        If String.IsNullOrWhiteSpace(objCmn.FncConvEmpty(Me.dgvTaxList.Rows(i).Cells(j).Value)) Then
                            flg = True
                            Exit For
                        End If
                    Next
                    If flg Then
                        ' The zero-based row index i is turned into text and passed as the message
                        ' argument.
                        objCmnMsg.DispMsg("E0136", Me.Text, CType(i, String))
                        Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                        Me.tabSub.SelectedTab = Me.tabTax           '消費税
                        Me.dgvTaxList.Focus()
                        Return False
                    End If
                    flg = False
                Next

                ' Starting at the second row, each row's cell 1 is compared with the row above,
                ' through the last row checked (Rows.Count - 2). Values may stay equal but must
                ' not go down. For example, 8 followed by 10 passes, while 10 followed by 8 fails
                ' and reports 8.
                For i As Integer = 1 To Me.dgvTaxList.Rows.Count - 2
                    If Me.dgvTaxList.Rows(i - 1).Cells(1).Value > Me.dgvTaxList.Rows(i).Cells(1).Value Then
                        ' The reported value is the later row's cell 1, the one that is smaller
                        ' than its predecessor.
                        objCmnMsg.DispMsg("E0137", Me.Text, CType(Me.dgvTaxList.Rows(i).Cells(1).Value, String))
                        Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                        Me.tabSub.SelectedTab = Me.tabTax           '消費税
                        Me.dgvTaxList.Focus()
                        Return False
                    End If
                Next
            End If

            '契約
            '契約状態初期値
            If String.IsNullOrWhiteSpace(CType(Me.cmbKEIYAKU_STATUS_DEFAULT.SelectedValue, String)) Then
                ' The contract status default must be selected. This check is tested after the tax
                ' checks, and it switches to tabKeiyaku, which has no sub-tab.
                objCmnMsg.DispMsg("E0002", Me._strDefaultFormText, "契約状態初期値")
                Me.tabMain.SelectedTab = Me.tabKeiyaku              '契約
                Me.cmbKEIYAKU_STATUS_DEFAULT.Focus()
                Return False
            End If

            '入力項目フォーマットチェック
            If Not String.IsNullOrWhiteSpace(Me.txtCOMPANY_MEI_KANA.Text) Then
                ' The company kana must consist only of ASCII 0x20 to 0x7E, half-width katakana
                ' U+FF61 to U+FF9F, and the yen sign U+00A5, one character or more. For example,
                ' "ｶﾌﾞｼｷ" passes, while full-width "カブシキ" fails because of its full-width
                ' characters.
                If Not Regex.IsMatch(Me.txtCOMPANY_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                    objCmnMsg.DispMsg("E0151", Me.Text, "会社カナ")
                    Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                    Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                    Me.txtCOMPANY_MEI_KANA.SelectAll()
                    Me.txtCOMPANY_MEI_KANA.Focus()
                    ' After the error, the IME is switched to half-width katakana, so the user's
                    ' next typing in this box matches the allowed range.
                    Me.txtCOMPANY_MEI_KANA.ImeMode = ImeMode.KatakanaHalf '半角カナ入力
                    Return False
                End If
            End If

            '登録番号
            If Not String.IsNullOrWhiteSpace(Me.txtREG_NUMBER.Text) Then
                ' A blank field skips this check. Otherwise the text must be "T" followed by
                ' exactly 13 digits 0 to 9, 14 characters in all. The
                ' comparison is case-sensitive, so "t" fails. The text is not trimmed, so a
                ' leading space fails as the first character and a trailing space makes the
                ' remainder 14 long. A lone "T" leaves an empty remainder, which the digit
                ' pattern rejects.
                Key = Me.txtREG_NUMBER.Text.Substring(0, 1)
                ' Blank text was skipped above, so the text has at least one character.
                ' Substring(1, Length - 1) therefore stays in range and gives an empty string for
                ' a one-character text.
                Dim tmpNum As String = Me.txtREG_NUMBER.Text.Substring(1, Me.txtREG_NUMBER.Text.Length - 1)
                If Not Key.Equals("T") _
                    OrElse Not Regex.IsMatch(tmpNum, "^[0-9]+$") _
                    OrElse Not tmpNum.Length.Equals(13) Then

                    ' E0020 is reused here with a format hint in place of the From/To wording used
                    ' by the range checks.
                    objCmnMsg.DispMsg("E0020", Me._strDefaultFormText, "登録番号", "「T」+ 数字13桁 ")
                    Me.tabMain.SelectedTab = Me.tabGeneral      '宛先
                    Me.tabSub.SelectedTab = Me.tabBase          '基本情報
                    Me.txtREG_NUMBER.Focus()
                    Return False
                End If
            End If

            ' Reached only when every check above has passed without returning.
            Return True

        Catch ex As Exception
            ' Any exception in the checks, such as Integer.Parse or Decimal.Parse on a bad grid
            ' cell, or an invalid cast, lands here. The user sees the generic E0028 rather than a
            ' field-specific message.
            objCmnMsg.DispMsg("E0028", Me.Text, "入力データチェック")
            ' Only the stack trace is logged, not ex.Message, through the logger named after this
            ' method.
            objLogger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

End Class
