Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers
    ''' <summary>
    ''' The provider class for the User domain object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class UsersProvider
        ''' <summary>
        ''' Each UsersProvider owns its own SQL provider, and so its own data context.
        ''' </summary>
        Private _provider As SQL.UsersProviderSQL

        ''' <summary>
        ''' Default constructor for UsersProvider
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            _provider = New SQL.UsersProviderSQL
        End Sub


        ''' <summary>
        ''' Retrieves a User object by its user ID.
        ''' </summary>
        ''' <param name="userId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetByID(ByVal userId As Integer) As User
            ' Nothing when no user matches.
            Return _provider.GetByID(userId)
        End Function
        Public Function GetIssuers() As List(Of User)
            ' Only users with at least one issued title are returned, each once.
            Return Me._provider.GetIssuers()
        End Function

    End Class
End Namespace
