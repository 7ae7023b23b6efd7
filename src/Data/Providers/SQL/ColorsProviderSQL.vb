' Lists, adds and updates title colors through a context this instance creates and keeps. The
' returned queries run only when enumerated and need the instance still alive, and every write
' saves immediately.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class ColorsProviderSQL
    Private _data As New TitlesEntities(DataManager.ConnectionString)

    Public Function GetAllActive() As IEnumerable(Of TitleColor)
        Dim colors = From c In _data.TitleColors
                    Where c.Active

        Return colors
    End Function

    Public Function GetAll() As IEnumerable(Of TitleColor)
        Dim colors = From c In _data.TitleColors
                    Order By c.Name

        Return colors
    End Function

    Public Sub Add(ByVal color As TitleColor)
        _data.TitleColors.AddObject(color)
        _data.SaveChanges()
    End Sub

    Public Sub Update(ByVal color As TitleColor)
        If color.EntityState = System.Data.Entity.EntityState.Detached Then
            _data.TitleColors.Attach(color)
            ' A detached color is attached and flagged Modified so that SaveChanges updates all
            ' its columns, while a tracked color saves only its tracked changes.
            _data.ObjectStateManager.ChangeObjectState(color, EntityState.Modified)
        End If
        _data.SaveChanges()
    End Sub
End Class
End Namespace
