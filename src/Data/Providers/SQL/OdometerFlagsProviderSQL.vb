' Reads and saves odometer flag records through one entity context, which each provider instance
' creates from DataManager.ConnectionString and keeps for its lifetime. Reads and writes share
' that context's change tracking.
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Data.BaseClasses

namespace ZENRATOR.Titles.Data.Providers.SQL
    Public Class OdometerFlagsProviderSQL

        Private _data AS New TitlesEntities(DataManager.ConnectionString)

        Public function GetAllActive() as IEnumerable(Of TitleOdometerFlag)
            ' Returns a query that has not run yet; it executes against the context when
            ' enumerated.
            Return  _data.TitleOdometerFlags.Where(function(o) o.Active = True)
        End Function

        Public Function GetAll() as IEnumerable(of TitleOdometerFlag)
            Return _data.TitleOdometerFlags.OrderBy(Function(o) o.Name)
        End Function

        Public Function GetByCode(code As string) As TitleOdometerFlag
            Return _data.TitleOdometerFlags.Where(function(o) o.Code = code).FirstOrDefault()
        End Function

        Public Sub Add(odometerFlag As TitleOdometerFlag)
            _data.TitleOdometerFlags.AddObject(odometerFlag)
            _data.SaveChanges()
        End Sub

        Public Sub Update(odometerFlag As TitleOdometerFlag)
            ' A detached flag is attached and marked Modified so SaveChanges writes all its
            ' columns; a flag the context already tracks is saved from its recorded changes.
            If odometerFlag.EntityState = EntityState.Detached Then
                _data.TitleOdometerFlags.Attach(odometerFlag)
                _data.ObjectStateManager.ChangeObjectState(odometerFlag, EntityState.Modified)
            End If
            _data.SaveChanges()
        End Sub
    End Class
End Namespace
