Imports KellermanSoftware.NetDataAccessLayer
Imports SimpleDemo.Entities

Public Class MainFormTests

    ''' <summary>Starts from an empty database holding the given contacts, as DataHelper stores them.</summary>
    Private Shared Function Store(ParamArray contacts As Contact()) As DataHelper
        ' The database file and the log file that LiteDB keeps beside it until its next checkpoint.
        For Each file In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "SimpleDemo.Entities*.db")
            IO.File.Delete(file)
        Next
        Dim db As New DataHelper()
        db.Setup("SimpleDemo.Entities")
        For Each c In contacts
            db.Save(c)
        Next
        Return db
    End Function

    Private Shared Function ShowForm(form As MainForm) As DataGridView
        form.Show()
        Application.DoEvents()
        Return DirectCast(form.Controls("grid"), DataGridView)
    End Function

    <Fact>
    Public Sub ListsStoredContactsWithReadOnlyId()
        Store(New Contact With {.FirstName = "Ada", .LastName = "Lovelace"},
              New Contact With {.FirstName = "Alan", .LastName = "Turing"})

        Using form As New MainForm()
            Dim grid = ShowForm(form)

            Assert.Equal({"Ada", "Alan"}, From r As DataGridViewRow In grid.Rows Where Not r.IsNewRow Select CStr(r.Cells("FirstName").Value))
            Assert.Equal("ContactId", grid.Columns(0).DataPropertyName)
            Assert.True(grid.Columns(0).ReadOnly)
        End Using
    End Sub

End Class
