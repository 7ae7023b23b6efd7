' Reads and saves body types through one TitlesEntities context opened with
' DataManager.ConnectionString, so InitializeConnection must have run before this provider is
' made.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class BodyTypesProviderSQL

    Private _data As TitlesEntities

    Public Sub New()
        _data = New TitlesEntities(DataManager.ConnectionString)
    End Sub

    Public Function GetAllActive() As IEnumerable(Of TitleBodyType)
        ' Both reads return queries that run against this context only when enumerated;
        ' GetAllActive is unordered, while GetAll is sorted by Name.
        Dim bodytype = From b In _data.TitleBodyTypes Where b.Active = True
        Return bodytype
    End Function

    Public Function GetAll() As IEnumerable(Of TitleBodyType)
        Dim bodytype = From b In _data.TitleBodyTypes Order By b.Name
        Return bodytype
    End Function

    Public Sub Add(ByVal bodytype As TitleBodyType)
        _data.TitleBodyTypes.AddObject(bodytype)
        _data.SaveChanges()
    End Sub
    
    Public Sub Update(ByVal bodytype As TitleBodyType)
        ' A detached body type is attached and marked Modified so all its values are saved; one
        ' that this context already tracks is saved with its tracked changes.
        If bodytype.EntityState = EntityState.Detached Then
            _data.TitleBodyTypes.Attach(bodytype)
            _data.ObjectStateManager.ChangeObjectState(bodytype, EntityState.Modified)
        End If
        _data.SaveChanges()
    End Sub

End Class
End Namespace
