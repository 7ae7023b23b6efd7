' Passes protected VIN reads and writes through to the ProtectedVinProviderSQL it creates;
' GetReason returns a string for a VIN, while the other methods work on ProtectedVin objects.
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers
Public Class ProtectedVinProvider

    Private _provider As ProtectedVinProviderSQL

    Public Sub New()
        _provider = New ProtectedVinProviderSQL()
    End Sub

    Public Function GetAll() As IEnumerable(Of ProtectedVin)
        Return _provider.GetAll()
    End Function

    Public Sub Add(ByVal newVin As ProtectedVin)
        _provider.Add(newVin)
    End Sub

    Public Sub Update(ByVal vin As ProtectedVin)
        _provider.Update(vin)
    End Sub

    Public Function GetReason(ByVal vin As String) As String
        Return _provider.GetReason(vin)
    End Function

End Class
End Namespace
