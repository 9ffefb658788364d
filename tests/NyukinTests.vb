<Collection("REMS")>
Public Class NyukinSmokeTests

    <Fact>
    Public Sub Smoke()
        Dim menu = Session.LoginAsAdmin()
        Dim log As New System.Text.StringBuilder
        For Each name In {"btnKeiyakuNyukin", "btnKozaNyukin", "btnYanushiNyukinList", "btnNyukinJokyo", "btnNyukinMaching", "btnMinyuikinList", "btnAzukariList", "btnKazyo"}
            Try
                Dim b = CType(Ui.Get(Function() Ui.AllControls(menu).First(Function(c) c.Name = name)), Button)
                Ui.Click(b)
                Threading.Thread.Sleep(1500)
                log.AppendLine(name & ": " & String.Join(", ", Ui.OpenForms().Select(Function(f) f.GetType().Name & "[" & Ui.Get(Function() f.Text) & "]")))
                For i = 1 To 5
                    Dim forms = Ui.OpenForms()
                    Dim last = forms.Last()
                    If TypeOf last Is frmMenu Then Exit For
                    If last.GetType().Name = "MessageBoxForm" Then
                        log.AppendLine("  msg: " & Ui.Answer(DialogResult.OK))
                    Else
                        Ui.Act(Sub() last.Close())
                    End If
                Next
            Catch ex As Exception
                log.AppendLine(name & " EX " & ex.ToString())
            End Try
        Next
        IO.File.WriteAllText("/tmp/j13/smoke.txt", log.ToString())
        Ui.CloseAll()
    End Sub

End Class
