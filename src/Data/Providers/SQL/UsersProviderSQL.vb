' Queries users from an entity context built on the shared connection string, either by ID or as
' the set of users who issued titles.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
    Public Class UsersProviderSQL

        Private _data As TitlesEntities

        Public Sub New()

            _data = New TitlesEntities(DataManager.ConnectionString)
        End Sub

        ''' <summary>
        ''' Retrieves a User object by its user ID.
        ''' </summary>
        ''' <param name="userId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetByID(ByVal userId As Integer) As User
            ' Yields Nothing when no user matches.
            Dim user = (From u In Me._data.Users
                        Where u.UserID = userId).FirstOrDefault
            Return user
        End Function

        Public Function GetIssuers() As List(Of User)
            ' The join gives one row per issued title, so Distinct keeps each issuer once; users
            ' without titles are excluded.
            Return (From u In Me._data.Users
                    Join t In Me._data.Titles
                    On u.UserID Equals t.IssuedBy
                    Select u
                    Distinct).ToList
        End Function


    End Class
End Namespace
