' Passes brand lookups and writes through to the BrandsProviderSQL it creates when constructed,
' adding no logic of its own; getByCode and getByAlpha each return a single TitleBrand for the
' given key.
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers
Public Class BrandsProvider
    Private _provider As BrandsProviderSQL

    Public Sub New()
        _provider = New BrandsProviderSQL()
    End Sub

    Public Function GetAllActive() As IEnumerable(Of TitleBrand)
        Return _provider.GetAllActive()
    End Function

    Public Function GetAll() As IEnumerable(Of TitleBrand)
        Return _provider.GetAll()
    End Function

    Public Function getByCode(ByVal code As String) As TitleBrand
        Return _provider.GetByCode(code)
    End Function

    Public Function getByAlpha(ByVal alpha As String) As TitleBrand
        Return _provider.getByAlpha(alpha)
    End Function

    Public Sub AddNew(ByVal brand As TitleBrand)
        _provider.Add(brand)
    End Sub

    Public Sub Update(ByVal brand As TitleBrand)
        _provider.Update(brand)
    End Sub
End Class
End Namespace
