Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers

    ''' <summary>
    ''' The provider class for the TitlesEventLog domain object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TitlesEventLogProvider
        ''' <summary>
        ''' Every TitlesEventLogProvider creates its own SQL provider; title log entries are written
        ''' through TitlesProvider.WriteToLog instead.
        ''' </summary>
        Private _provider As SQL.TitlesEventLogProviderSQL


        ''' <summary>
        ''' Default constructor for TitlesEventLogProvider
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            _provider = New SQL.TitlesEventLogProviderSQL
        End Sub

    End Class
End Namespace
