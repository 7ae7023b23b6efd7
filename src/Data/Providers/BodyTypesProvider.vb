' Passes body type reads and writes through to the BodyTypesProviderSQL it creates, so each
' instance has its own SQL layer and data context.
Imports ZENRATOR.Titles.Data.Providers.SQL
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers
Public Class BodyTypesProvider

    Private _provider As BodyTypesProviderSQL

    Public Sub New()
        _provider = New BodyTypesProviderSQL()
    End Sub

    Public Function GetAllActive() As IEnumerable(Of TitleBodyType)
        Return _provider.GetAllActive()
    End Function

    Public Function GetAll() As IEnumerable(Of TitleBodyType)
        Return _provider.GetAll()
    End Function

    ''' <summary>
    ''' The SQL layer saves the new row at once.
    ''' </summary>
    Public Sub AddNew(ByVal bodytype As TitleBodyType)
        _provider.Add(bodytype)
    End Sub

    Public Sub Update(ByVal bodytype As TitleBodyType)
        _provider.Update(bodytype)
    End Sub

End Class
End Namespace
