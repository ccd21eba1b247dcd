Imports KellermanSoftware.NetDataAccessLayer

Public Class MainForm

#Region "Fields"
    ReadOnly _db As New DataHelper()
    ReadOnly _bindingSource As New BindingSource()
    Private _contacts As List(Of Entities.Contact)
    Private _isLoading As Boolean = False
#End Region

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add initialization code below.
    End Sub

#Region "Form Events"

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Binding the grid raises row events; this flag stops RowLeave from saving while loading.
        _isLoading = True

        _db.Setup("SimpleDemo.Entities")

        grid.AutoGenerateColumns = True
        grid.AutoSize = True

        _contacts = _db.LoadAll(Of Entities.Contact)()

        _bindingSource.DataSource = _contacts

        grid.DataSource = _bindingSource

        ' Columns only exist once DataSource is set, so this must follow binding.
        grid.Columns(0).ReadOnly = True

        _isLoading = False

    End Sub

#End Region

#Region "DataGrid Events"

    Private Sub grid_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles grid.RowLeave
        ' Mono's grid also leaves its placeholder new row, whose index is past the list.
        If _isLoading OrElse e.RowIndex >= _contacts.Count Then Return

        ' Pushes any pending cell edit into the bound Contact so the save sees it.
        grid.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)

        Dim c = _contacts(e.RowIndex)

        ' Mono's grid adds blank contacts of its own while a new row is entered; none is stored.
        If c.ContactId = 0 AndAlso String.IsNullOrEmpty(c.FirstName & c.LastName & c.Phone & c.Email) Then Return

        _db.Save(Of Entities.Contact)(c)

        ' Ends the binding source's pending new item, which Mono's grid would otherwise cancel out of the list.
        DirectCast(_bindingSource, System.ComponentModel.ICancelAddNew).EndNew(e.RowIndex)
    End Sub

    Private Sub grid_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles grid.UserDeletingRow
        _db.Delete(Of Entities.Contact)(DirectCast(e.Row.DataBoundItem, Entities.Contact))
    End Sub

    Private Sub grid_KeyDown(sender As Object, e As KeyEventArgs) Handles grid.KeyDown
        ' Mono's grid removes the selected rows on the Delete key without raising UserDeletingRow.
        If e.KeyCode <> Keys.Delete Then Return
        For Each row As DataGridViewRow In grid.SelectedRows
            If Not row.IsNewRow Then grid_UserDeletingRow(grid, New DataGridViewRowCancelEventArgs(row))
        Next
    End Sub

#End Region

End Class
