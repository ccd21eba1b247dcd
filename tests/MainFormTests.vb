Imports KellermanSoftware.NetDataAccessLayer
Imports SimpleDemo.Entities

''' <summary>
''' Each test drives MainForm through its grid and then reads the database back through a
''' DataHelper, starting every time from StoreAdaAndAlan so the ids are known.
''' </summary>
Public Class MainFormTests

    ''' <summary>Starts from an empty database holding Ada Lovelace (1) and Alan Turing (2), saved through DataHelper.</summary>
    Private Shared Function StoreAdaAndAlan() As DataHelper
        ' The database file and the log file that LiteDB keeps beside it until its next checkpoint.
        For Each dbFile In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "SimpleDemo.Entities*.db")
            ' Removing both files before Setup keeps contacts from earlier runs out, so the
            ' numbering starts again at 1.
            File.Delete(dbFile)
        Next
        Dim db As New DataHelper()
        db.Setup("SimpleDemo.Entities")
        ' A new Contact has ContactId 0, so Save stores Ada under 1 and then Alan under 2.
        db.Save(New Contact With {.FirstName = "Ada", .LastName = "Lovelace"})
        db.Save(New Contact With {.FirstName = "Alan", .LastName = "Turing"})
        Return db
    End Function

    Private Shared Function ShowForm(form As MainForm) As DataGridView
        ' Pumping the message queue once lets the form finish showing before the grid is looked up
        ' by its control name.
        form.Show()
        Application.DoEvents()
        Return DirectCast(form.Controls("grid"), DataGridView)
    End Function

    ''' <summary>Makes that cell current, then types the text into it, as a user does.</summary>
    Private Shared Sub TypeInto(grid As DataGridView, row As Integer, column As String, text As String)
        ' BeginEdit acts on the current cell, so the cell must be made current first; the text
        ' stays in the editing control until the current cell moves.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
    End Sub

    Private Shared Function Describe(contacts As IEnumerable(Of Contact)) As String()
        ' An empty phone still leaves the trailing space, as in "2 Alan Turing ".
        Return contacts.Select(Function(c) $"{c.ContactId} {c.FirstName} {c.LastName} {c.Phone}").ToArray()
    End Function

    <Fact>
    Public Sub ListsStoredContactsWithReadOnlyId()
        StoreAdaAndAlan()

        Using form As New MainForm()
            Dim grid = ShowForm(form)

            ' The grid's new row holds no contact, so it is skipped.
            Assert.Equal({"Ada", "Alan"}, From r As DataGridViewRow In grid.Rows Where Not r.IsNewRow Select CStr(r.Cells("FirstName").Value))
            Assert.Equal("ContactId", grid.Columns(0).DataPropertyName)
            Assert.True(grid.Columns(0).ReadOnly)
        End Using
    End Sub

    <Fact>
    Public Sub AddingContactInNewRowStoresItUnderNewId()
        Dim db = StoreAdaAndAlan()

        Using form As New MainForm()
            Dim grid = ShowForm(form)
            Dim newRow = grid.NewRowIndex
            TypeInto(grid, newRow, "FirstName", "Grace")
            TypeInto(grid, newRow, "LastName", "Hopper")
            ' Leaving the new row is what commits both typed values and stores Grace as the third
            ' contact.
            grid.CurrentCell = grid.Rows(0).Cells("FirstName")

            Assert.Equal({"1 Ada Lovelace ", "2 Alan Turing ", "3 Grace Hopper "}, Describe(db.LoadAll(Of Contact)()))
            Assert.Equal(3, grid.Rows(newRow).Cells("ContactId").Value)
        End Using
    End Sub

    <Fact>
    Public Sub EditingPhoneStoresItOnLeavingRow()
        Dim db = StoreAdaAndAlan()

        Using form As New MainForm()
            Dim grid = ShowForm(form)
            TypeInto(grid, 0, "Phone", "555-0100")
            ' Until the current cell moves to row 1, the phone exists only in the grid.
            grid.CurrentCell = grid.Rows(1).Cells("Phone")

            Assert.Equal({"1 Ada Lovelace 555-0100", "2 Alan Turing "}, Describe(db.LoadAll(Of Contact)()))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteKeyOnSelectedRowDeletesContact()
        Dim db = StoreAdaAndAlan()

        Using form As New MainForm()
            Dim grid = ShowForm(form)
            ' OnKeyDown is protected, so reflection is used to call it.
            grid.Rows(0).Selected = True
            ' The grid's own key handling, as a Delete key press reaches it.
            GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).
                Invoke(grid, {New KeyEventArgs(Keys.Delete)})

            ' Alan keeps his id 2 after Ada's deletion.
            Assert.Equal({"2 Alan Turing "}, Describe(db.LoadAll(Of Contact)()))
        End Using
    End Sub

End Class
