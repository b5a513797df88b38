Imports System.Reflection

''' <summary>
''' Checks that Form1's Load creates the Prinorex database and its seed rows on a server that has
''' neither database, and that a later Load finds them and adds nothing. LoadForm1 raises Load again
''' on a form that is already shown.
''' </summary>
Public Class StartTests

    ''' <summary>Raises Form1's Load as the framework does when the main form is shown.</summary>
    Private Shared Sub LoadForm1()
        Ui.Run(Sub()
                   Dim form = Ui.Forms.Form1
                   form.Timer1.Stop()
                   If form.Visible Then
                       ' Show raises Load only on the first showing, so a visible form has OnLoad
                       ' invoked through reflection.
                       GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {EventArgs.Empty})
                   Else
                       form.Show()
                   End If
               End Sub)
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDatabaseAndLaterStartsFindIt()
        Using connection As New SqlConnection(Db.Server)
            connection.Open()
            Call New SqlCommand("DROP DATABASE IF EXISTS BeautyDataBase", connection).ExecuteNonQuery()
            Call New SqlCommand("DROP DATABASE IF EXISTS Prinorex", connection).ExecuteNonQuery()
        End Using
        Ui.Messages.Clear()
        LoadForm1()

        Dim counts = Function() Db.Rows("select (select count(*) from INFORMATION_SCHEMA.TABLES where TABLE_SCHEMA = 'Prinorex'), " &
                                        "(select count(*) from Prinorex.MST_Course where rt_cd = '0000'), (select count(*) from Prinorex.MST_Area), " &
                                        "(select count(*) from Prinorex.MST_Hair), (select count(*) from Prinorex.MST_Skin), (select count(*) from Prinorex.MST_Allergy)")(0)
        ' 14 tables, the single 0000 course that Shop.Open keeps, and the seeded area, hair, skin
        ' and allergy rows.
        Assert.Equal(New Object() {14, 1, 48, 10, 6, 3}, counts())
        Assert.Empty(Ui.Messages)
        Assert.True(Ui.Eval(Function() Ui.Forms.Form1.DataGridView2.RowCount) >= 2)

        LoadForm1()
        ' A second Load leaves every count as it was and shows no message.
        Assert.Equal(New Object() {14, 1, 48, 10, 6, 3}, counts())
        Assert.Empty(Ui.Messages)
    End Sub

End Class
