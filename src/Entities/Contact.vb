' Contact record that is edited, saved and deleted through the main form's grid.
Namespace Entities
Public Class Contact

#Region "Properties"
    ''' <summary>
    ''' The form does not save a contact whose ID is zero and whose text fields are all empty.
    ''' </summary>
    Public Property ContactId As Integer
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Phone As String
    Public Property Email As String
#End Region
End Class
End Namespace
