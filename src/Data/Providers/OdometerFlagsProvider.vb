' Passes odometer flag reads and writes through to the OdometerFlagsProviderSQL it creates when
' constructed: active or all flags, one flag by code, and adding or updating a flag.
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers
Public Class OdometerFlagsProvider
    Private _provider As OdometerFlagsProviderSQL

    Public Sub New()
        _provider = New OdometerFlagsProviderSQL()
    End Sub

    Public Function GetAllActive() As IEnumerable(Of TitleOdometerFlag)
        Return _provider.GetAllActive()
    End Function

    Public Function GetAll() As IEnumerable(Of TitleOdometerFlag)
        Return _provider.GetAll()
    End Function

    Public Function GetByCode(ByVal code As String) As TitleOdometerFlag
        Return _provider.GetByCode(code)
    End Function

    Public Sub AddNew(ByVal odometerflag As TitleOdometerFlag)
        _provider.Add(odometerflag)
    End Sub

    Public Sub Update(ByVal odometerflag As TitleOdometerFlag)
        _provider.Update(odometerflag)
    End Sub
End Class
End Namespace
