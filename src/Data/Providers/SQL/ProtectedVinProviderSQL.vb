' Reads and saves protected VIN records through one entity context per provider instance. It also
' builds a text list of the reasons a VIN is currently protected. Add and Update save at once, and
' Update attaches detached records first.
Imports ZENRATOR.Data.BaseClasses
Imports ZENRATOR.Titles.Domain

namespace ZENRATOR.Titles.Data.Providers.SQL
    Public Class ProtectedVinProviderSQL

        Private _data as New TitlesEntities(DataManager.ConnectionString)

        Public Function GetAll() As IEnumerable(Of ProtectedVin)
            Return From pv In _data.ProtectedVins
                    Select pv
        End Function

        Public Sub Add(newVin As ProtectedVin)
             _data.ProtectedVins.AddObject(newVin)
             _data.SaveChanges()
        End Sub

        Public Sub Update(vin As ProtectedVin)
             If vin.EntityState = EntityState.Detached Then
                _data.ProtectedVins.Attach(vin)
                _data.ObjectStateManager.ChangeObjectState(vin, EntityState.Modified)
             End If
             _data.SaveChanges()
        End Sub

        Public Function GetReason(vin As String) As String
            Dim reasons As String = ""
            ' Only records for this VIN whose expiration date is later than the current time
            ' count, ordered oldest start date first.
            Dim protectedVins As List(Of ProtectedVin) = (From pv In _data.ProtectedVins
                         Where pv.VIN = vin And pv.ExpirationDate > Now
                         Order By pv.StartDate).ToList()
            For Each prot As ProtectedVin In protectedVins
                ' Each reason goes on its own line, prefixed by its start date and a colon when a
                ' start date is set.
                If prot.StartDate.HasValue Then
                    reasons += prot.StartDate.Value.ToShortDateString + ": "
                End If
                reasons += prot.Reason + Environment.NewLine
            Next
            Return reasons
        End Function
    End Class
End Namespace
