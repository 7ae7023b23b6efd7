Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers
''' <summary>
''' Facade over ModelsProviderSQL. AddNew and Update pass entities straight through to it.
''' </summary>
Public Class ModelsProvider
    ''' <summary>
    ''' Assigned only in the constructor, so every call on one instance goes to the same
    ''' ModelsProviderSQL object.
    ''' </summary>
    Private _provider As ModelsProviderSQL

    Public Sub New()
        ' Each ModelsProvider builds its own ModelsProviderSQL, so separate facade instances share
        ' nothing here.
        _provider = New ModelsProviderSQL()
    End Sub

    ''' <summary>
    ''' No filtering happens in this class, so ModelsProviderSQL alone decides which models count as
    ''' active.
    ''' </summary>
    Public Function GetAllActive() As IEnumerable(Of TitleModel)
        Return _provider.GetAllActive()
    End Function

    Public Function GetAll() As IEnumerable(Of TitleModel)
        Return _provider.GetAll()
    End Function

    Public Sub AddNew(ByVal model As TitleModel)
        _provider.Add(model)
    End Sub

    Public Sub Update(ByVal model As TitleModel)
        _provider.Update(model)
    End Sub
End Class
End Namespace
