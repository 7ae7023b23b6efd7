' Lists, adds and updates title models using one context per instance. GetAllActive leaves the
' rows unordered while GetAll sorts them by name, and both queries run only when enumerated.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class ModelsProviderSQL
    Private _data As New TitlesEntities(DataManager.ConnectionString)

    Public Function GetAllActive() As IEnumerable(Of TitleModel)
        Dim models = From m In _data.TitleModels
                     Where m.Active

        Return models
    End Function

    Public Function GetAll() As IEnumerable(Of TitleModel)
        Dim models = From m In _data.TitleModels
                     Order By m.Name

        Return models
    End Function

    Public Sub Add(ByVal model As TitleModel)
        _data.TitleModels.AddObject(model)
        _data.SaveChanges()
    End Sub

    Public Sub Update(ByVal model As TitleModel)
        ' A detached model is attached as Modified so that every column is written, while a
        ' tracked model saves only its tracked changes.
        If model.EntityState = System.Data.Entity.EntityState.Detached Then
            _data.TitleModels.Attach(model)
            _data.ObjectStateManager.ChangeObjectState(model, EntityState.Modified)
        End If
        _data.SaveChanges()
    End Sub
End Class
End Namespace
