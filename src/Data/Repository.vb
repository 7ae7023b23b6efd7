' Gives callers one entry point to the data providers, each exposed as a read-only property backed
' by a private field. Each provider is created the first time its property is read, and the same
' object is returned for every later read on this Repository instance, so providers live as long
' as the Repository that made them. Separate Repository instances never share providers, since the
' fields are instance members.
Imports System.ComponentModel

Namespace ZENRATOR.Titles.Data
Public Class Repository

    Private _titlesProvider As Providers.TitlesProvider
    ''' <summary>
    ''' The field stays Nothing until the first read, so constructing a Repository creates no
    ''' providers; every property below repeats this check-then-create pattern.
    ''' </summary>
    Public ReadOnly Property Titles() As Providers.TitlesProvider
        Get
            If _titlesProvider Is Nothing Then
                _titlesProvider = New Providers.TitlesProvider()
            End If
            ' Every read after the first returns the cached instance, so any state a provider
            ' holds persists across calls made through the same Repository.
            Return _titlesProvider
        End Get
    End Property

    Private _makesProvider As Providers.MakesProvider
    Public ReadOnly Property Makes() As Providers.MakesProvider
        Get
            If _makesProvider Is Nothing Then
                _makesProvider = New Providers.MakesProvider()
            End If
            Return _makesProvider
        End Get
    End Property

    Private _bodyTypesProvider As Providers.BodyTypesProvider
    Public ReadOnly Property BodyTypes() As Providers.BodyTypesProvider
        Get
            If _bodyTypesProvider Is Nothing Then
                _bodyTypesProvider = New Providers.BodyTypesProvider()
            End If
            Return _bodyTypesProvider
        End Get
    End Property

    Private _brandsProvider As Providers.BrandsProvider
    Public ReadOnly Property Brands() As Providers.BrandsProvider
        Get
            If _brandsProvider Is Nothing Then
                _brandsProvider = New Providers.BrandsProvider()
            End If
            Return _brandsProvider
        End Get
    End Property

    Private _colorsProvider As Providers.ColorsProvider
    Public ReadOnly Property Colors() As Providers.ColorsProvider
        Get
            If _colorsProvider Is Nothing Then
                _colorsProvider = New Providers.ColorsProvider()
            End If
            Return _colorsProvider
        End Get
    End Property

    Private _liensProvider As Providers.LiensProvider
    Public ReadOnly Property Liens() As Providers.LiensProvider
        Get
            If _liensProvider Is Nothing Then
                _liensProvider = New Providers.LiensProvider()
            End If
            Return _liensProvider
        End Get
    End Property

    Private _modelsProvider As Providers.ModelsProvider
    Public ReadOnly Property Models() As Providers.ModelsProvider
        Get
            If _modelsProvider Is Nothing Then
                _modelsProvider = New Providers.ModelsProvider()
            End If
            Return _modelsProvider
        End Get
    End Property

    Private _odometerFlagsProvider As Providers.OdometerFlagsProvider
    ''' <summary>
    ''' TitleReportsProvider.GetTitle calls GetByCode on this property to fill in a title's odometer
    ''' flag name.
    ''' </summary>
    Public ReadOnly Property OdometerFlags() As Providers.OdometerFlagsProvider
        Get
            If _odometerFlagsProvider Is Nothing Then
                _odometerFlagsProvider = New Providers.OdometerFlagsProvider()
            End If
            Return _odometerFlagsProvider
        End Get
    End Property

    Private _titlesReportsProvider As Reporting.TitleReportsProvider
    ''' <summary>
    ''' The reports provider created here builds its own Repository when constructed, so the Titles
    ''' and OdometerFlags providers it reads through are different instances from the ones this
    ''' Repository returns.
    ''' </summary>
    Public ReadOnly Property TitlesReports() As Reporting.TitleReportsProvider
        Get
            If _titlesReportsProvider Is Nothing Then
                _titlesReportsProvider = New Reporting.TitleReportsProvider()
            End If
            Return _titlesReportsProvider
        End Get
    End Property

    Private _usersProvider As Providers.UsersProvider
    ''' <summary>
    ''' Each provider here is created with a parameterless constructor, so the Repository passes no
    ''' connection or settings to any of them.
    ''' </summary>
    Public ReadOnly Property Users() As Providers.UsersProvider
        Get
            If _usersProvider Is Nothing Then
                _usersProvider = New Providers.UsersProvider()
            End If
            Return _usersProvider
        End Get
    End Property

    Private _titlesEventLogProvider As Providers.TitlesEventLogProvider
    ''' <summary>
    ''' Named after the provider type it returns, unlike the plural property names above;
    ''' ProtectedVinProvider below does the same.
    ''' </summary>
    Public ReadOnly Property TitlesEventLogProvider() As Providers.TitlesEventLogProvider
        Get
            If _titlesEventLogProvider Is Nothing Then
                _titlesEventLogProvider = New Providers.TitlesEventLogProvider()
            End If
            Return _titlesEventLogProvider
        End Get
    End Property

    Private _protectedVinProvider As Providers.ProtectedVinProvider
    Public ReadOnly Property ProtectedVinProvider() As Providers.ProtectedVinProvider
        Get
            If _protectedVinProvider Is Nothing Then
                _protectedVinProvider = New Providers.ProtectedVinProvider()
            End If
            Return _protectedVinProvider
        End Get
    End Property

End Class
End Namespace
