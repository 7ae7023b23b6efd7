Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers
''' <summary>
''' Facade over ColorsProviderSQL. AddNew and Update pass entities straight through to it.
''' </summary>
Public Class ColorsProvider
    ''' <summary>
    ''' Assigned only in the constructor, so every call on one instance goes to the same
    ''' ColorsProviderSQL object.
    ''' </summary>
    Private _provider As ColorsProviderSQL

    Public Sub New()
        ' Each ColorsProvider builds its own ColorsProviderSQL, so separate facade instances share
        ' nothing here.
        _provider = New SQL.ColorsProviderSQL()
    End Sub

    ''' <summary>
    ''' No filtering happens in this class, so ColorsProviderSQL alone decides which colors count as
    ''' active.
    ''' </summary>
    Public Function GetAllActive() As IEnumerable(Of TitleColor)
        Return _provider.GetAllActive()
    End Function

    Public Function GetAll() As IEnumerable(Of TitleColor)
        Return _provider.GetAll()
    End Function

    Public Sub AddNew(ByVal color As TitleColor)
        _provider.Add(color)
    End Sub

    Public Sub Update(ByVal color As TitleColor)
        _provider.Update(color)
    End Sub
End Class
End Namespace
