' Validates the rows of several DataGridView grids on the form: payment grids on the nyukin tab,
' plus a reduction-rule grid and a deduction grid on the sokin tab. Each function walks its grid
' row by row and checks cells by fixed column index. It stops at the first failing cell, shows a
' coded message through comMsg.DispMsg, switches tabMain and a sub-tab so the grid is visible,
' selects the offending row and returns False. True comes back only when every checked row passes.
' Most cell values are read through FncConvEmpty for blank tests and FncConvZeno for numeric ones.
Option Explicit On


Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    '共通クラス

    'フォームテキスト

    '******************************************************************************
    '機能：請求設定の入金で、税計算する時　チェック処理
    '
    '引数：　グリッド　KBN（1：　日付　2：　契約開始日に対する　3：次回入金日）
    '
    '戻値：True：入力チェックOK　　，False：入力チェックNG
    '
    '備考：
    '
    '作成：2015/10/01
    '更新：
    '******************************************************************************
    Private Function chkTax_Nyukin(_tarGrid As DataGridView, intKbn As Integer) As Boolean

        ' A Common instance supplies FncConvEmpty and FncConvZeno for reading cell values
        ' throughout this method.
        Dim com As New Common

        ' The loop covers every row up to the last one; unused rows are filtered out by the test
        ' on column 0 just below.
        For i As Integer = 0 To _tarGrid.Rows.Count - 1

            ' The Then branch is empty on purpose: a blank column 0 marks the row as unused, so
            ' none of the checks below apply to it.
            If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(0).Value)) Then
            Else

                Dim strUnitPrice As String

                '入力チェック：請求額
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(1).Value)) Then
                    ' Every failure in this method follows the same steps. It shows the message,
                    ' brings tabNyukin forward in tabMain and picks the sub-tab by intKbn. It then
                    ' focuses the grid, puts the current cell on row i and selects it. Returning
                    ' False means no later row is examined.
                    comMsg.DispMsg("E0002", Me.Text, "請求額")

                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabNyukin

                    '該当項目へフォーカス移動
                    Select Case intKbn
                        ' intKbn maps to the sub-tab holding the grid: 1 is tabMaitsuki, 2 is
                        ' tabKeiyaku, 3 is tabJikai. Any other value leaves tabNyukin1 on whatever
                        ' page it already shows.
                        Case 1
                            Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                        Case 2
                            Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                        Case 3
                            Me.tabNyukin1.SelectedTab = Me.tabJikai
                    End Select

                    _tarGrid.Focus()

                    ' CurrentCell always goes to column 0 of row i, so the cursor lands on the
                    ' failing row rather than on the failing column.
                    _tarGrid.CurrentCell = _tarGrid(0, i)
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                '入力チェック：税区分
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(2).Value)) Then
                    ' Tax category in column 2 is required for every used row; its converted value
                    ' decides which of the later tax checks run.
                    comMsg.DispMsg("E0002", Me.Text, "税区分", "")
                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabNyukin

                    '該当項目へフォーカス移動
                    Select Case intKbn
                        Case 1
                            Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                        Case 2
                            Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                        Case 3
                            Me.tabNyukin1.SelectedTab = Me.tabJikai
                    End Select

                    _tarGrid.Focus()

                    _tarGrid.CurrentCell = _tarGrid(0, i)
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                '入力チェック：税率
                If IsNothing(_tarGrid.Rows(i).Cells(3).Value) Then
                    ' Column 3 (tax rate) is read into a string with Nothing mapped to empty, so
                    ' the category test below can check it for blankness without calling ToString
                    ' on Nothing.
                    strUnitPrice = String.Empty
                Else
                    strUnitPrice = _tarGrid.Rows(i).Cells(3).Value.ToString
                End If

                ' When column 2 converts to 2, both the tax rate (column 3) and the tax amount
                ' (column 4) are required. When it converts to 3, only the tax amount is required.
                ' Other categories need neither.
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) Then

                    If String.IsNullOrWhiteSpace(strUnitPrice) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税率", "")
                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabNyukin

                        '該当項目へフォーカス移動
                        Select Case intKbn
                            Case 1
                                Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                            Case 2
                                Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                            Case 3
                                Me.tabNyukin1.SelectedTab = Me.tabJikai
                        End Select

                        _tarGrid.Focus()

                        _tarGrid.CurrentCell = _tarGrid(0, i)
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If

                    '入力チェック：税額
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(4).Value) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額", "")
                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabNyukin

                        '該当項目へフォーカス移動
                        Select Case intKbn
                            Case 1
                                Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                            Case 2
                                Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                            Case 3
                                Me.tabNyukin1.SelectedTab = Me.tabJikai
                        End Select

                        _tarGrid.Focus()

                        _tarGrid.CurrentCell = _tarGrid(0, i)
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If

                    '入力チェック：税額
                ElseIf FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then
                    ' Category 3 asks only for the tax amount; no tax rate is needed.
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(4).Value) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額", "")
                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabNyukin

                        '該当項目へフォーカス移動
                        Select Case intKbn
                            Case 1
                                Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                            Case 2
                                Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                            Case 3
                                Me.tabNyukin1.SelectedTab = Me.tabJikai
                        End Select

                        _tarGrid.Focus()

                        _tarGrid.CurrentCell = _tarGrid(0, i)
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If
                ' For categories 2 and 3, the tax amount must be strictly less than the billed
                ' amount in column 1. The comparison is skipped only when both convert to 0.
                ' Example: amount 1000 with tax 90 passes, while amount 1000 with tax 1000, or
                ' amount 0 with tax 50, fails with E0140.
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) OrElse
                    FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then
                    '請求額 OR 税額が入力されていたら チェック
                    If Not com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value).Equals(0D) _
                    OrElse Not com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).Equals(0D) Then
                        '入力チェック：内税額金額相違 請求額>税額でないとエラー
                        If com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).CompareTo(com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value)) >= 0 Then
                            '入力された内税額が請求額以上のため
                            comMsg.DispMsg("E0140", _strDefaultFormText)
                            '該当タブへフォーカス移動
                            Me.tabMain.SelectedTab = Me.tabNyukin

                            '該当項目へフォーカス移動
                            Select Case intKbn
                                Case 1
                                    Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                                Case 2
                                    Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                                Case 3
                                    Me.tabNyukin1.SelectedTab = Me.tabJikai
                            End Select

                            _tarGrid.Focus()

                            _tarGrid.CurrentCell = _tarGrid(0, i)
                            _tarGrid.Rows(i).Selected = True
                            Return False
                        End If
                    End If
                End If

                '入力チェック：入金区分
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(5).Value)) Then
                    ' The payment category in column 5 is required for every used row, whatever
                    ' its tax category.
                    comMsg.DispMsg("E0002", Me.Text, "入金区分", "")
                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabNyukin

                    '該当項目へフォーカス移動
                    Select Case intKbn
                        Case 1
                            Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                        Case 2
                            Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                        Case 3
                            Me.tabNyukin1.SelectedTab = Me.tabJikai
                    End Select

                    ' Unlike the other failures here, this one leaves CurrentCell where it was and
                    ' only selects row i.
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                '入力チェック：請求月/実行日
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(6).Value)) Then
                    ' Column 6 is required in every grid; only the field label passed to the
                    ' message changes. It is 実行日 for the grid named dgvGyosha and 請求月 for all
                    ' others.
                    If _tarGrid.Name.Equals("dgvGyosha") = True Then
                        comMsg.DispMsg("E0002", Me.Text, "実行日", "")
                    Else
                        comMsg.DispMsg("E0002", Me.Text, "請求月", "")
                    End If

                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabNyukin

                    '該当項目へフォーカス移動
                    Select Case intKbn
                        Case 1
                            Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                        Case 2
                            Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                        Case 3
                            Me.tabNyukin1.SelectedTab = Me.tabJikai
                    End Select

                    _tarGrid.Focus()

                    _tarGrid.CurrentCell = _tarGrid(0, i)
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                '入力チェック：請求先・請求先部署
                If _tarGrid.Equals(Me.dgvKeiyakusha) Or _tarGrid.Equals(Me.dgvJikai) Then
                    ' For dgvKeiyakusha and dgvJikai the required field is column 8 (請求先). A
                    ' filled value ends this row's checks with Continue For, so column 7 is never
                    ' tested for these two grids.
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(8).Value) Then

                        comMsg.DispMsg("E0002", Me.Text, "請求先")

                    Else
                        Continue For
                    End If

                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabNyukin

                    '該当項目へフォーカス移動
                    Select Case intKbn
                        ' Only cases 2 and 3 appear here, matching the two grids this branch
                        ' handles; for any other intKbn the sub-tab is left unchanged.
                        Case 2
                            Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                        Case 3
                            Me.tabNyukin1.SelectedTab = Me.tabJikai

                    End Select

                    _tarGrid.Focus()

                    _tarGrid.CurrentCell = _tarGrid(0, i)
                    _tarGrid.Rows(i).Selected = True
                    Return False

                ElseIf Not _tarGrid.Equals(Me.dgvGyosha) Then
                    ' Every grid other than dgvGyosha, dgvKeiyakusha and dgvJikai must fill column
                    ' 7, and the column's header text is passed to the message as the field name.
                    ' dgvGyosha rows have no requirement beyond column 6.
                    If String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(7).Value) Then
                        comMsg.DispMsg("E0002", Me.Text, _tarGrid.Columns(7).HeaderText)

                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabNyukin

                        '該当項目へフォーカス移動
                        Select Case intKbn
                            Case 1
                                Me.tabNyukin1.SelectedTab = Me.tabMaitsuki
                            Case 2
                                Me.tabNyukin1.SelectedTab = Me.tabKeiyaku
                            Case 3
                                Me.tabNyukin1.SelectedTab = Me.tabJikai
                        End Select

                        _tarGrid.Focus()

                        _tarGrid.CurrentCell = _tarGrid(0, i)
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If
            End If
        Next

        ' Reached only when no used row failed; an empty grid, or one whose rows all have blank
        ' column 0, also returns True.
        Return True

    End Function

    ''' <summary>
    ''' Checks the reduction-rule grid on the sokin tab. Column 0 must be unique across rows, and
    ''' columns 0 to 2 must be either all filled or all blank. Filled columns 1 and 2 must be
    ''' decimals from 0 to 100 inclusive.
    ''' </summary>
    Private Function chkSokinTesuryou(_tarGrid As DataGridView) As Boolean

        ' IntCntRowData holds the current row's column 0 value for the duplicate scan.
        ' IntCntRowBlank counts blank cells among columns 0 to 2, and strColBackColor collects the
        ' headers of those blank columns in column order.
        Dim IntCntRowData As Integer
        Dim IntCntRowBlank As Integer
        Dim strColBackColor As List(Of String) = New List(Of String)
        ' chklong1 and chklong2 only receive TryParse output; the range checks further down parse
        ' the cells again.
        Dim chklong1 As Decimal
        Dim chklong2 As Decimal
        ' '＊＊行Loop
        For i As Integer = 0 To _tarGrid.Rows.Count - 2  '行Max個数分ループ IsNewRow分-1している

            ' Both the counter and the header list are reset for each row, so blanks from one row
            ' never carry into the next.
            IntCntRowBlank = 0
            strColBackColor.Clear()

            '軽減適用区分行が空でない場合
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then

                ' Column 0 is parsed with Integer.Parse, so it is expected to hold integer text.
                ' Both sides of the duplicate test compare as integers, which makes 5 and 05 the
                ' same value.
                IntCntRowData = Integer.Parse(_tarGrid.Rows(i).Cells(0).Value)

                ' Every other row is compared with row i, and the first match reports E0115 and
                ' selects the other row j. Example: if rows 0 and 2 both hold 5, the scan stops at
                ' i = 0, j = 2 and selects row 2. This runs before the blank checks, so a
                ' duplicate is reported even on an incomplete row.
                For j As Integer = 0 To _tarGrid.Rows.Count - 2

                    If Not j = i Then
                        '軽減適用区分行が空でない場合
                        If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(j).Cells(0).Value) Then
                            If Integer.Parse(_tarGrid.Rows(j).Cells(0).Value) = IntCntRowData Then
                                comMsg.DispMsg("E0115", _strDefaultFormText, IntCntRowData.ToString)
                                '該当タブへフォーカス移動
                                Me.tabMain.SelectedTab = Me.tabSokin
                                Me.tabSokin1.SelectedTab = Me.tabRule
                                _tarGrid.Rows(j).Selected = True
                                ' On a duplicate the grid is neither focused nor given a new
                                ' current cell; only row j is selected.
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
            ' The blank count over columns 0, 1 and 2 decides the row's fate. A count of 0 means
            ' the row is complete and is checked further. A count of 3 means the row is unused and
            ' passes. A count of 1 or 2 means it is partly filled and fails.
            For j As Integer = 0 To 2
                ''1行の軽減適用区分,軽減区分,軽減率にデータが入っている場合
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(j).Value)) Then
                    IntCntRowBlank = IntCntRowBlank + 1
                    strColBackColor.Add(_tarGrid.Columns(j).HeaderText)
                End If
            Next
            If IntCntRowBlank = 1 Or IntCntRowBlank = 2 Then
                ' A partly filled row is reported by the first blank column's header. For example,
                ' with columns 1 and 2 blank, the message names column 1's header.
                comMsg.DispMsg("E0002", Me.Text, strColBackColor(0))
                '該当タブへフォーカス移動
                Me.tabMain.SelectedTab = Me.tabSokin
                Me.tabSokin1.SelectedTab = Me.tabRule
                _tarGrid.Focus()
                _tarGrid.Rows(i).Selected = True
                Return False
            ElseIf IntCntRowBlank = 0 Then
                ' Columns 1 and 2 must both parse as Decimal before the range checks, which parse
                ' them again with Decimal.Parse.
                If Not Decimal.TryParse(_tarGrid.Rows(i).Cells(1).Value, chklong1) Then
                    comMsg.DispMsg("E0006", Me.Text, _tarGrid.Columns(1).HeaderText)
                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabSokin
                    Me.tabSokin1.SelectedTab = Me.tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                If Not Decimal.TryParse(_tarGrid.Rows(i).Cells(2).Value, chklong2) Then
                    comMsg.DispMsg("E0006", Me.Text, _tarGrid.Columns(2).HeaderText)
                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabSokin
                    Me.tabSokin1.SelectedTab = Me.tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

                ' Each rate must lie between 0 and 100, with both ends accepted. IIf picks the
                ' hint from the sign: -5 gives 0以上 and 120 gives 100以下.
                If Decimal.Parse(_tarGrid.Rows(i).Cells(1).Value) < 0D Or Decimal.Parse(_tarGrid.Rows(i).Cells(1).Value) > 100D Then
                    comMsg.DispMsg("E0007", Me.Text, _tarGrid.Columns(1).HeaderText, IIf(_tarGrid.Rows(i).Cells(1).Value < 0D, "0以上", "100以下"))
                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabSokin
                    Me.tabSokin1.SelectedTab = Me.tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
                If Decimal.Parse(_tarGrid.Rows(i).Cells(2).Value) < 0D Or Decimal.Parse(_tarGrid.Rows(i).Cells(2).Value) > 100D Then
                    comMsg.DispMsg("E0007", Me.Text, _tarGrid.Columns(2).HeaderText, IIf(_tarGrid.Rows(i).Cells(2).Value < 0D, "0以上", "100以下"))
                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabSokin
                    Me.tabSokin1.SelectedTab = Me.tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If

            End If

        Next

        ' Reached when every row before the last is either complete and in range, or wholly blank.
        Return True

    End Function

    ''' <summary>
    ''' Checks the deduction grid on the sokin tab. It applies the same unique column 0 rule as
    ''' chkSokinTesuryou, then requires the deduction amount and tax category. Depending on the
    ''' category, it also requires the tax rate and tax amount, and finally keeps the tax amount
    ''' below the deduction amount.
    ''' </summary>
    Private Function chkKoujou(_tarGrid As DataGridView) As Boolean

        Dim com As New Common
        Dim IntCntRowData As Integer
        Dim IntCntRowBlank As Integer

        ' 行Loop
        For i As Integer = 0 To _tarGrid.Rows.Count - 2  '行Max個数分ループ

            '''REN-847 控除科目　重複データはエラーにする　Start
            '控除科目行が空でない場合
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value) Then

                ' The duplicate scan works like the one in chkSokinTesuryou. Column 0 is compared
                ' as an integer against every other row, and the first match is reported with
                ' E0115 on the other row j.
                IntCntRowData = Integer.Parse(_tarGrid.Rows(i).Cells(0).Value)

                For j As Integer = 0 To _tarGrid.Rows.Count - 2

                    If Not j = i Then
                        '控除科目行が空でない場合
                        If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(j).Cells(0).Value) Then
                            If Integer.Parse(_tarGrid.Rows(j).Cells(0).Value) = IntCntRowData Then
                                comMsg.DispMsg("E0115", _strDefaultFormText, IntCntRowData.ToString)
                                '該当タブへフォーカス移動
                                Me.tabMain.SelectedTab = Me.tabSokin
                                Me.tabSokin1.SelectedTab = Me.tabRule
                                _tarGrid.Rows(j).Selected = True
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
            '''REN-847 控除科目　重複データはエラーにする　End

            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(0).Value)) Then
                '1行の控除額が空の場合
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(1).Value)) Then

                    ' Only rows with column 0 filled reach this point; a row with a blank column 0
                    ' gets no checks beyond the duplicate scan.
                    comMsg.DispMsg("E0002", Me.Text, "控除額")

                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabSokin
                    Me.tabSokin1.SelectedTab = Me.tabRule

                    _tarGrid.Focus()

                    _tarGrid.Rows(i).Selected = True

                    Return False
                End If

                '1行の税区分が空の場合
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(2).Value)) Then
                    ' The tax category in column 2 must be present, since the checks after it
                    ' branch on its converted value.
                    comMsg.DispMsg("E0002", Me.Text, "税区分")

                    '該当タブへフォーカス移動
                    Me.tabMain.SelectedTab = Me.tabSokin
                    Me.tabSokin1.SelectedTab = Me.tabRule

                    _tarGrid.Focus()

                    _tarGrid.Rows(i).Selected = True

                    Return False
                End If

                ' As in chkTax_Nyukin, the tax rate is read as text with Nothing mapped to empty,
                ' so a missing cell value does not throw on ToString.
                Dim strUnitPrice As String

                If IsNothing(_tarGrid.Rows(i).Cells(3).Value) Then
                    strUnitPrice = String.Empty
                Else
                    strUnitPrice = _tarGrid.Rows(i).Cells(3).Value.ToString
                End If


                '１行の税率が空の場合 ★税区分=2の場合

                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) Then
                    ' Category 2 needs both the tax rate and the tax amount; category 3, tested
                    ' next, needs only the tax amount.
                    If String.IsNullOrWhiteSpace(strUnitPrice) Then

                        comMsg.DispMsg("E0002", _strDefaultFormText, "税率")

                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabSokin
                        Me.tabSokin1.SelectedTab = Me.tabRule

                        _tarGrid.Focus()

                        _tarGrid.Rows(i).Selected = True

                        Return False
                    End If
                    '1行の税額が空の場合 ★税区分=2の場合
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(4).Value)) Then

                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")

                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabSokin
                        Me.tabSokin1.SelectedTab = Me.tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If

                '1行の税額が空の場合
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(4).Value)) Then

                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")

                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabSokin
                        Me.tabSokin1.SelectedTab = Me.tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If

                ' For categories 2 and 3, a row whose deduction amount and tax amount both convert
                ' to 0 skips the comparison through Continue For. Otherwise the tax must be
                ' strictly below the deduction amount. Example: 500 with 45 passes, while 500 with
                ' 500 fails with E0130.
                If FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) OrElse
                    FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then
                    '控除額 OR 税額が入力されていたら チェック
                    If com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value).Equals(0D) Then
                        If com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).Equals(0D) Then
                            Continue For
                        End If
                    End If

                    '内税額が控除額より小さくないとエラー
                    Dim decTotalFee As Decimal = com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value)

                    ' The deduction amount is read with Decimal.Parse instead of FncConvZeno;
                    ' column 1 is already known to be non-blank from the check above.
                    If decTotalFee.CompareTo(Decimal.Parse(_tarGrid.Rows(i).Cells(1).Value)) >= 0 Then

                        comMsg.DispMsg("E0130", _strDefaultFormText)

                        '該当タブへフォーカス移動
                        Me.tabMain.SelectedTab = Me.tabSokin
                        Me.tabSokin1.SelectedTab = Me.tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If
            End If
        Next

        ' Reached when every row before the last that has column 0 filled passed all checks.
        Return True

    End Function

End Class
