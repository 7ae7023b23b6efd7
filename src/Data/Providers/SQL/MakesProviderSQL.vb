' Lists, adds and updates title makes against a context held for the instance's lifetime. The
' returned queries are deferred, so they run on enumeration and need that context.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class MakesProviderSQL
    Private _data As New TitlesEntities(DataManager.ConnectionString)

    Public Function GetAllActive() As IEnumerable(Of TitleMake)
        Dim makes = From m In _data.TitleMakes
                    Where m.Active

        Return makes
    End Function

    Public Function GetAll() As IEnumerable(Of TitleMake)
        Dim makes = From m In _data.TitleMakes
                    Order By m.Name

        Return makes
    End Function

    Public Sub Add(ByVal make As TitleMake)
        _data.TitleMakes.AddObject(make)
        _data.SaveChanges()
    End Sub

    Public Sub Update(ByVal make As TitleMake)
        ' Only a detached make is attached and marked Modified, which writes every column, while a
        ' tracked make saves only its tracked changes.
        If make.EntityState = System.Data.Entity.EntityState.Detached Then
            _data.TitleMakes.Attach(make)
            _data.ObjectStateManager.ChangeObjectState(make, EntityState.Modified)
        End If
        _data.SaveChanges()
    End Sub
End Class
End Namespace
