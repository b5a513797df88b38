<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class BoardHoursTests

    <Fact>
    Public Sub BadlyFormedOpeningTimeGivesItsMessageAndGoesNoFurther()
        ' The dialog's opening field is read before the bad input, so the test can show that Form2
        ' was not touched.
        Dim opening As String = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   opening = Ui.Forms.Form2.MaskedTextBox7.Text
                   ' 9:00 has a single hour digit, unlike the hh:mm form that the other boxes and
                   ' Shop.Hours use.
                   Ui.Forms.Form1.ToolStripTextBox1.Text = "9:00"
                   Ui.Forms.Form1.ToolStripTextBox2.Text = "20:00"
                   Ui.Forms.Form1.ToolStripTextBox3.Text = "00:30"
                   Ui.Forms.Form1.実行ToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal({"開店時刻の指定が誤っています。"}, Ui.Messages)
        ' The opening box is expected to end at 10:00, not to keep the rejected 9:00.
        Assert.Equal("10:00", Ui.Eval(Function() Ui.Forms.Form1.ToolStripTextBox1.Text))
        Assert.Equal(opening, Ui.Eval(Function() Ui.Forms.Form2.MaskedTextBox7.Text))
    End Sub

End Class
