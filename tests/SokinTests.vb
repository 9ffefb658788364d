''' <summary>
''' 送金データ作成 and 送金ファイル出力, as far as they go without contracts: a month's remittance data is
''' built only from contracts' remittance rules, and only confirmed remittances reach the transfer file.
''' </summary>
<Collection("REMS")>
Public Class SokinTests

    ''' <summary>
    ''' Registers a property and its owner with two deductions but no contract remittance rule, then
    ''' asks for April's remittance data and expects a refusal that writes nothing.
    ''' </summary>
    <Fact>
    Public Sub SokinMake_WithoutContractRule_IsRefusedAndWritesNothing()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "送金荘", "送金家主")
            ' The owner's id is looked up by the name given to RegisterProperty, since the
            ' deduction entries below need it.
            Dim owner = CInt(Db.Scalar("SELECT OWNER_ID FROM M_OWNER WHERE OWNER_MEI = N'送金家主'"))
            Ui.Click(menu.btnYanushiKozyoList)
            Dim kl = Ui.WaitForm(Of frmYanushiKozyoList)()
            Sk.AnswerIfShown()
            Assert.Contains("登録", YanushiKozyoTests.NewKozyo(kl, owner, no, "修繕費控除", "12000"))
            Assert.Contains("登録", YanushiKozyoTests.NewKozyo(kl, owner, no, "振込手数料", "660"))
            Ui.Click(kl.btnEnd)

            Ui.Click(menu.btnSokinShuturyoku)
            Dim f = Ui.WaitForm(Of frmSokinShuturyoku)()
            Sk.AnswerIfShown()
            Ui.Do(Sub()
                      ' Both bounds are the same month, so the search covers April alone.
                      f.txtSHORI_NENGETSU_FROM.Value = New Date(2026, 4, 1)
                      f.txtSHORI_NENGETSU_TO.Value = New Date(2026, 4, 1)
                  End Sub)
            Ui.Click(f.btnSearch)
            ' Answering Yes to building the missing month's data leads straight to the refusal for
            ' lack of rules.
            Assert.Contains("2026/04の送金データが作成されていません", Ui.Answer(DialogResult.Yes))
            Assert.Contains("送金ルール情報が登録されていません", Ui.Answer())
            Assert.Equal(0, Ui.Get(Function() f.dgvOwnerSokin.Rows.Count))
            ' These counts cover the whole tables, so they hold only while no other test leaves
            ' rows there.
            Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SOKINM")))
            Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SOKIN_RESULT")))
            ' the deductions stay waiting for a remittance
            Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_OWNER_KOUJO WHERE KOUJOSAKI_ID = @O AND SOKIN_END_FLG <> 0", "@O", owner)))
        Finally
            ' Closing in Finally ends the program's thread even when an assertion fails, so the
            ' next test starts fresh.
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub SokinFileMake_NothingConfirmed_NoFileMade()
        Try
            Dim menu = Session.LoginAsAdmin()
            Ui.Click(menu.btnSokinFileMake)
            Dim f = Ui.WaitForm(Of frmSokinFileMake)()
            Ui.Do(Sub()
                      f.txtSOKIN_DATE_FROM.Value = New Date(2026, 4, 1)
                      f.txtSOKIN_DATE_TO.Value = New Date(2026, 4, 30)
                  End Sub)
            ' Reading Text back checks that the picker shows the date in yyyy/MM/dd form.
            Assert.Equal("2026/04/01", Ui.Get(Function() f.txtSOKIN_DATE_FROM.Text))
            Ui.Click(f.btnSearch)
            Assert.Contains("該当するデータがありません", Ui.Answer())
            Assert.Equal(0, Ui.Get(Function() f.dgvSokinList.Rows.Count))
            ' with nothing listed, ファイル出力 and the status change stay off
            Assert.False(Ui.Get(Function() f.btnFile.Enabled))
            Assert.False(Ui.Get(Function() f.btnStatus.Enabled))
        Finally
            Ui.CloseAll()
        End Try
    End Sub

End Class
