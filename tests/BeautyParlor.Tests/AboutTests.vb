''' <summary>
''' Opens the About box from Form1's menu and checks its visibility, title, product name and the
''' version of the assembly that holds Form1, then presses OK and checks that no AboutBox1 stays
''' open.
''' </summary>
Public Class AboutTests

    <Fact>
    Public Sub AboutBoxShowsTheProgramsNameAndVersionAndClosesWithOk()
        Shop.Open()
        Ui.Run(Sub() Ui.Forms.Form1.バージョン情報AToolStripMenuItem.PerformClick())
        Dim program = GetType(Form1).Assembly.GetName()
        Assert.Equal({"True", "バージョン情報 - BeautyParlor", "BeautyParlor", "バージョン " & program.Version.ToString()},
                     Ui.Eval(Function() {Ui.Forms.AboutBox1.Visible.ToString(), Ui.Forms.AboutBox1.Text, Ui.Forms.AboutBox1.LabelProductName.Text, Ui.Forms.AboutBox1.LabelVersion.Text}))
        Ui.Run(Sub() Ui.Forms.AboutBox1.OKButton.PerformClick())
        ' Application.OpenForms is searched by type, so any AboutBox1 left open would fail this.
        Assert.False(Ui.Eval(Function() Application.OpenForms.OfType(Of AboutBox1)().Any()))
    End Sub

End Class
