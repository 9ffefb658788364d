' Validates the rows of DataGridViews on this form and returns True only when every inspected row
' passes. Each routine walks rows 0 to Rows.Count - 2, so the grid's last row is never examined. A
' row fails on a duplicated code in column 0, a missing required cell, or an out-of-range value.
' The first failure shows a coded message through comMsg.DispMsg and returns False at once. Before
' returning, the routine may switch the form's tab controls, select the row or focus the grid.
' chkItem and chkItem_Genzyo apply the same billing-item rules with different navigation, while
' chkSokinTesuryou checks a fee grid whose first three columns must be filled together.
Option Explicit On

Imports log4net
Imports log4net.Repository.Hierarchy
Imports System.Data.SqlClient

Imports System.Drawing.Printing

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 請求項目の確認を行います
    ''' </summary>
    ''' <param name="_tarGrid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function chkItem(ByVal _tarGrid As DataGridView) As Boolean

        Dim intCode1 As Integer
        Dim intCode2 As Integer

        ' The bound is Rows.Count - 2, so the last row is excluded; a grid with a single row gives
        ' -1, the loop never runs and the function returns True.
        Dim intFor1 As Integer = _tarGrid.Rows.Count - 2

        ' Each row is checked completely, first for a duplicate code and then for required cells,
        ' before the next row starts. This means the first failing row in display order decides
        ' which message appears.
        For i As Integer = 0 To intFor1
            'コードの重複チェック
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then
                ' The code in column 0 must parse as an Integer; Integer.Parse raises an exception
                ' for any other text instead of returning False.
                intCode1 = Integer.Parse(_tarGrid.Rows(i).Cells(0).Value)

                ' Every other row is compared, not just later ones, so a pair is found from its
                ' earlier row. For example, codes 5, 7, 5 fail at i = 0 with ii = 2, and row 2 is
                ' the one selected.
                For ii As Integer = 0 To _tarGrid.Rows.Count - 2
                    If Not ii = i Then
                        If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(ii).Cells(0).Value) Then
                            intCode2 = Integer.Parse(_tarGrid.Rows(ii).Cells(0).Value)

                            If intCode1.CompareTo(intCode2) = 0 Then
                                comMsg.DispMsg("E0115", _strDefaultFormText, intCode2.ToString)
                                ' The three nested tab controls are switched from outer to inner
                                ' so that the page holding this grid comes to the front.
                                tabInfo.SelectedTab = tabSeisan
                                tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                                tabKeiyakutsuki.SelectedTab = tabNyukin
                                ' Only row ii is selected, and existing selections in the grid are
                                ' not cleared first.
                                _tarGrid.Rows(ii).Selected = True

                                Return False
                            End If
                        End If
                    End If
                Next
            End If

            '【請求項目】
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then
                ' Rows with a code are checked in column order: amount (1), tax category (2), the
                ' tax columns that depend on the category, payment category (5), then billing
                ' destination (6). Only the first missing cell is reported.
                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(1).Value) Then
                    comMsg.DispMsg("E0002", Text, "請求額")
                    tabInfo.SelectedTab = tabSeisan
                    tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                    tabKeiyakutsuki.SelectedTab = tabNyukin
                    _tarGrid.Focus()

                    Return False
                End If

                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(2).Value) Then
                    comMsg.DispMsg("E0002", Text, "税区分")
                    tabInfo.SelectedTab = tabSeisan
                    tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                    tabKeiyakutsuki.SelectedTab = tabNyukin
                    _tarGrid.Focus()

                    Return False
                End If

                ' Column 3 goes through a Nothing guard and ToString, while the other columns are
                ' passed straight to IsNullOrWhiteSpace. The string is consulted only when the
                ' category is 2.
                Dim str As String
                If IsNothing(_tarGrid.Rows(i).Cells(3).Value) Then
                    str = String.Empty
                Else
                    str = _tarGrid.Rows(i).Cells(3).Value.ToString()
                End If

                ' Tax category 2 requires both a rate in column 3 and a tax amount in column 4.
                ' Category 3, in the next block, requires only the tax amount, and any other
                ' category requires neither.
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value.ToString()).Equals(2) Then

                    If String.IsNullOrWhiteSpace(str) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税率")
                        tabInfo.SelectedTab = tabSeisan
                        tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                        tabKeiyakutsuki.SelectedTab = tabNyukin
                        _tarGrid.Focus()

                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(4).Value) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        tabInfo.SelectedTab = tabSeisan
                        tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                        tabKeiyakutsuki.SelectedTab = tabNyukin
                        _tarGrid.Focus()

                        Return False
                    End If
                End If

                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(4).Value) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        tabInfo.SelectedTab = tabSeisan
                        tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                        tabKeiyakutsuki.SelectedTab = tabNyukin
                        _tarGrid.Focus()

                        Return False
                    End If
                End If

                '2021/06/10 ins start the 外税/内税なのに金額が微妙なチェック
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) _
                    OrElse FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then

                    ' A row whose amount and tax are both zero skips the comparison; otherwise the
                    ' tax must be strictly smaller in magnitude than the amount.
                    If com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value).Equals(0D) _
                        AndAlso com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).Equals(0D) Then
                        'スルー
                    Else
                        ' Magnitudes are compared, so signs do not matter. Amount 1000 with tax
                        ' 100 passes, and amount -1100 with tax -100 passes. Amount 1000 with tax
                        ' 1000 fails with E0140 because equality counts as a failure.
                        If Math.Abs(com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value)) _
                           .CompareTo(Math.Abs(com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value))) >= 0 Then

                            comMsg.DispMsg("E0140", _strDefaultFormText)
                            tabInfo.SelectedTab = tabSeisan
                            tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                            tabKeiyakutsuki.SelectedTab = tabNyukin
                            _tarGrid.Focus()

                            Return False
                        End If
                    End If
                End If
                '2021/06/10 ins end

                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(5).Value) Then
                    comMsg.DispMsg("E0002", Text, "入金区分")
                    tabInfo.SelectedTab = tabSeisan
                    tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                    tabKeiyakutsuki.SelectedTab = tabNyukin
                    _tarGrid.Focus()

                    Return False
                End If

                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(6).Value) Then
                    comMsg.DispMsg("E0002", Text, "請求先")
                    tabInfo.SelectedTab = tabSeisan
                    tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                    tabKeiyakutsuki.SelectedTab = tabNyukin
                    _tarGrid.Focus()

                    Return False
                End If
            End If
        Next

        ' Reached only when no row failed, which includes a grid with no rows to check.
        Return True
    End Function

    ''' <summary>
    ''' 送金手数料の確認を行います
    ''' </summary>
    ''' <param name="_tarGrid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function chkSokinTesuryou(ByVal _tarGrid As DataGridView) As Boolean
        Dim intCode1 As Integer
        Dim intCode2 As Integer
        Dim intKeyCnt As Integer
        Dim decRateValue As Decimal
        ' lstErrMsg collects the header texts of blank key columns in the current row; it and
        ' intKeyCnt are reset for each row, so counts never carry over between rows.
        Dim lstErrMsg As New List(Of String)

        For i As Integer = 0 To _tarGrid.Rows.Count - 2
            intKeyCnt = 0
            lstErrMsg.Clear()

            ' The duplicate check works as in chkItem but switches only the outer tab. It runs
            ' before the completeness check, so a duplicated code is reported even when the row is
            ' also incomplete.
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then
                intCode1 = Integer.Parse(_tarGrid.Rows(i).Cells(0).Value)

                '振込先コード重複チェック
                For ii As Integer = 0 To _tarGrid.Rows.Count - 2
                    If Not ii = i Then
                        If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(ii).Cells(0).Value) Then
                            intCode2 = Integer.Parse(_tarGrid.Rows(ii).Cells(0).Value)

                            If intCode1.CompareTo(intCode2) = 0 Then
                                comMsg.DispMsg("E0115", _strDefaultFormText, intCode2.ToString)
                                tabInfo.SelectedTab = tabSokin
                                _tarGrid.Rows(ii).Selected = True
                                Return False
                            End If
                        End If
                    End If
                Next
            End If

            ' Columns 0 to 2 are tested through com.FncConvEmpty, and each blank column's header
            ' is added in column order, so the first entry names the leftmost blank column.
            For ii As Integer = 0 To 2
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(ii).Value)) Then
                    intKeyCnt = intKeyCnt + 1
                    lstErrMsg.Add(_tarGrid.Columns(ii).HeaderText)
                End If
            Next

            ' One or two blanks are reported with the first blank header. For example, with the
            ' code and column 1 filled but column 2 blank, the count is 1 and column 2 is named.
            ' Three blanks skip the row without a message, and zero blanks go on to the numeric
            ' checks.
            If intKeyCnt = 1 Or intKeyCnt = 2 Then      '一部のみの入力はエラー
                comMsg.DispMsg("E0002", Text, lstErrMsg.Item(0))
                tabInfo.SelectedTab = tabSokin
                _tarGrid.Focus()
                _tarGrid.Rows(i).Selected = True
                Return False
            ElseIf intKeyCnt = 0 Then
                ' decRateValue only receives the TryParse result; the values are parsed again with
                ' Decimal.Parse for the range checks below.
                If Not Decimal.TryParse(_tarGrid.Rows(i).Cells(1).Value, decRateValue) Then
                    comMsg.DispMsg("E0006", Text, _tarGrid.Columns(1).HeaderText)
                    tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
                If Not Decimal.TryParse(_tarGrid.Rows(i).Cells(2).Value, decRateValue) Then
                    comMsg.DispMsg("E0006", Text, _tarGrid.Columns(2).HeaderText)
                    tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                ' Both rates must lie between 0 and 100 inclusive. The message suffix names the
                ' bound that was broken: 120 gives "100以下" and -5 gives "0以上".
                If Decimal.Parse(_tarGrid.Rows(i).Cells(1).Value) < 0D Or Decimal.Parse(_tarGrid.Rows(i).Cells(1).Value) > 100D Then
                    comMsg.DispMsg("E0007", Text, _tarGrid.Columns(1).HeaderText, IIf(_tarGrid.Rows(i).Cells(1).Value < 0D, "0以上", "100以下"))
                    tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
                If Decimal.Parse(_tarGrid.Rows(i).Cells(2).Value) < 0D Or Decimal.Parse(_tarGrid.Rows(i).Cells(2).Value) > 100D Then
                    comMsg.DispMsg("E0007", Text, _tarGrid.Columns(2).HeaderText, IIf(_tarGrid.Rows(i).Cells(2).Value < 0D, "0以上", "100以下"))
                    tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
            End If

        Next

        Return True
    End Function

    ''' <summary>
    ''' 請求項目の確認を行います
    ''' </summary>
    ''' <param name="_tarGrid"></param>
    ''' <returns></returns>
    ''' <remarks>キーボード用2022/02/18</remarks>
    Private Function chkItem_Genzyo(ByVal _tarTab As TabControl, ByVal _tarTabpage As TabPage, ByVal _tarGrid As DataGridView _
                                    , ByVal intkbn As Integer) As Boolean

        Dim intCode1 As Integer
        Dim intCode2 As Integer

        Dim intFor1 As Integer = _tarGrid.Rows.Count - 2

        ' Selections in dgvSeikyu and dgvYanushi are cleared first, so after a duplicate error the
        ' only highlighted row in those grids is the one selected below.
        dgvSeikyu.ClearSelection()
        dgvYanushi.ClearSelection()

        For i As Integer = 0 To intFor1
            'コードの重複チェック
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then
                intCode1 = Integer.Parse(_tarGrid.Rows(i).Cells(0).Value)

                For ii As Integer = 0 To _tarGrid.Rows.Count - 2
                    If Not ii = i Then
                        If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(ii).Cells(0).Value) Then
                            intCode2 = Integer.Parse(_tarGrid.Rows(ii).Cells(0).Value)

                            If intCode1.CompareTo(intCode2) = 0 Then
                                comMsg.DispMsg("E0115", _strDefaultFormText, intCode2.ToString)
                                ' A duplicate switches tabSeisan_detail to tabKaiyaku. The
                                ' required-cell failures below only focus the grid and leave the
                                ' tabs as they are.
                                tabInfo.SelectedTab = tabSeisan
                                tabSeisan_detail.SelectedTab = tabKaiyaku
                                _tarGrid.Rows(ii).Selected = True

                                Return False
                            End If
                        End If
                    End If
                Next
            End If

            '【請求項目】
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then
                ' The required cells and the category-dependent tax rules are the same as in
                ' chkItem, and they are checked in the same order.
                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(1).Value) Then
                    comMsg.DispMsg("E0002", Text, "請求額")
                    _tarGrid.Focus()

                    Return False
                End If

                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(2).Value) Then
                    comMsg.DispMsg("E0002", Text, "税区分")
                    _tarGrid.Focus()

                    Return False
                End If

                Dim str As String
                If IsNothing(_tarGrid.Rows(i).Cells(3).Value) Then
                    str = String.Empty
                Else
                    str = _tarGrid.Rows(i).Cells(3).Value.ToString()
                End If

                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) Then

                    If String.IsNullOrWhiteSpace(str) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税率")
                        _tarGrid.Focus()

                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(4).Value) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        _tarGrid.Focus()

                        Return False
                    End If
                End If

                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(4).Value) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        _tarGrid.Focus()

                        Return False
                    End If
                End If

                '2021/06/10 ins start the 外税/内税なのに金額が微妙なチェック
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) _
                    OrElse FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then

                    If com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value).Equals(0D) _
                        AndAlso com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).Equals(0D) Then
                        'スルー
                    Else
                        ' Unlike chkItem, signed values are compared here without Math.Abs. Amount
                        ' 1000 with tax 100 passes and 1000 with 1000 fails, as before. Amount
                        ' -1100 with tax -100 fails, because -100 is greater than -1100.
                        If com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value) _
                           .CompareTo(com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value)) >= 0 Then

                            comMsg.DispMsg("E0140", _strDefaultFormText)
                            _tarGrid.Focus()

                            Return False
                        End If
                    End If
                End If
                '2021/06/10 ins end

                '2021/04/15　INS START
                If intkbn = 1 Then  '源泉のとき同一文字のため
                    ' When intkbn is 1, the payment category in column 5 is always required.
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(5).Value) Then
                        comMsg.DispMsg("E0002", Text, "入金区分")
                        _tarGrid.Focus()
                        Return False
                    End If

                Else

                    ' For any other intkbn the payment category is required only while rbSeikyu is
                    ' checked; with it unchecked, a blank column 5 passes.
                    If rbSeikyu.Checked Then
                        If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(5).Value) Then
                            comMsg.DispMsg("E0002", Text, "入金区分")
                            _tarGrid.Focus()
                            Return False
                        End If
                    End If
                End If
                '2021/04/15　INS E N D

                If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(6).Value) Then
                    ' The billing destination in column 6 is required whatever the value of intkbn
                    ' or rbSeikyu.
                    comMsg.DispMsg("E0002", Text, "請求先")
                    _tarGrid.Focus()

                    Return False
                End If

            End If
        Next

        Return True
    End Function

End Class
