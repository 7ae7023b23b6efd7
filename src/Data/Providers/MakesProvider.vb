Imports ZENRATOR.Titles.Data.Providers.SQL
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers
''' <summary>
''' Facade over MakesProviderSQL. AddNew and Update pass entities straight through to it.
''' </summary>
Public Class MakesProvider

    ''' <summary>
    ''' Assigned only in the constructor, so every call on one instance goes to the same
    ''' MakesProviderSQL object.
    ''' </summary>
    Private _provider As MakesProviderSQL

    Public Sub New()
        ' Each MakesProvider builds its own MakesProviderSQL, so separate facade instances share
        ' nothing here.
        _provider = New MakesProviderSQL()
    End Sub

    ''' <summary>
    ''' No filtering happens in this class, so MakesProviderSQL alone decides which makes count as
    ''' active.
    ''' </summary>
    Public Function GetAllActive() As IEnumerable(Of TitleMake)
        Return _provider.GetAllActive()
    End Function

    Public Function GetAll() As IEnumerable(Of TitleMake)
        Return _provider.GetAll()
    End Function

    Public Sub AddNew(ByVal make As TitleMake)
        _provider.Add(make)
    End Sub

    Public Sub Update(ByVal make As TitleMake)
        _provider.Update(make)
    End Sub
End Class
End Namespace
