Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles
''' <summary>
''' Holds one connection string for the whole process. InitializeConnection must run before
''' GetRepository, which throws until it has.
''' </summary>
Public Module DataManager
    Private _connectionString As String
    Private _connectionInitialized As Boolean = False
    Public ReadOnly Property ConnectionString As String
        Get
            Return _connectionString
        End Get
    End Property

    Public ReadOnly Property ConnectionInitialized As Boolean
        Get
            Return _connectionInitialized
        End Get
    End Property

    Public Sub InitializeConnection(ByVal server As String, ByVal database As String)
        ' The flag is set only after the string is built, so if building it throws, GetRepository
        ' still refuses.
        _connectionString = getConnectionString(server, database)
        _connectionInitialized = True
    End Sub

    Public Function GetRepository() As Data.Repository
        If Not _connectionInitialized Then Throw New ApplicationException("Connection has not been initialized.")
        Return New Data.Repository()
    End Function

    Public Function GetConnectionInfo() As String
        Using data As New TitlesEntities(_connectionString)
            Return data.Connection.ConnectionString
        End Using
    End Function

    ''' <summary>
    ''' Registers the MySQL provider with Entity Framework before the first context is made.
    ''' </summary>
    Sub New()
        System.Data.Entity.DbConfiguration.SetConfiguration(New MySql.Data.Entity.MySqlEFConfiguration())
    End Sub

    ''' <summary>
    ''' Wraps a MySqlClient connection string in an Entity Framework one. The database's own
    ''' account "titles" has no password, so none goes into the string.
    ''' </summary>
    Private Function getConnectionString(ByVal server As String, ByVal database As String) As String
        Dim sqlBuilder As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder()
        sqlBuilder.Server = server
        sqlBuilder.Database = database
        sqlBuilder.UserID = "titles"


        Dim entityBuilder As New System.Data.Entity.Core.EntityClient.EntityConnectionStringBuilder
        entityBuilder.Provider = "MySql.Data.MySqlClient"
        entityBuilder.ProviderConnectionString = sqlBuilder.ToString()
        ' These resource paths name the model embedded in the ZENRATOR.Titles assembly. Renaming
        ' the assembly or the model breaks them.
        entityBuilder.Metadata = "res://ZENRATOR.Titles/Data.TitlesModel.csdl|res://ZENRATOR.Titles/Data.TitlesModel.ssdl|res://ZENRATOR.Titles/Data.TitlesModel.msl"
        Return entityBuilder.ToString()
    End Function
End Module
End Namespace
