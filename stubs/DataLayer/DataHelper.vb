' Stand-in for the outside data-access library that MainForm imports: only the members that MainForm calls.
' It really stores the objects, in a LiteDB database file beside the program, one collection per entity class,
' each keyed by its <ClassName>Id property.
Imports LiteDB

Public Class DataHelper
    Private _fileName As String

    ''' <summary>Opens, creating it on first use, the database of the entity classes of that namespace.</summary>
    Public Sub Setup(entityNamespace As String)
        _fileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, entityNamespace & ".db")
        Open().Dispose()
    End Sub

    Public Function LoadAll(Of T)() As List(Of T)
        Using db = Open()
            Return db.GetCollection(Of T)().FindAll().ToList()
        End Using
    End Function

    ''' <summary>An item whose key is 0 is stored under the next free number, which is left in the item.</summary>
    Public Sub Save(Of T)(item As T)
        Using db = Open()
            db.GetCollection(Of T)().Upsert(item)
        End Using
    End Sub

    Public Sub Delete(Of T)(item As T)
        Using db = Open()
            db.GetCollection(Of T)().Delete(db.Mapper.ToDocument(item)("_id"))
        End Using
    End Sub

    Private Function Open() As LiteDatabase
        Return New LiteDatabase(_fileName)
    End Function
End Class
