''' <summary>
''' Checks that the data module refuses a repository until a connection is set up, then returns one
''' and builds a MySQL entity connection string, all inside a separate application domain so module
''' state left by other tests can't leak in.
''' </summary>
Public Class DataManagerTests

    <Fact>
    Public Sub RepositoryOnlyAfterInitializeConnection()
        ' A fresh application domain, so that no other test has connected the module yet.
        Dim fresh = AppDomain.CreateDomain("fresh", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            ' DoCallBack runs the shared, argument-free CheckConnection inside the fresh domain.
            fresh.DoCallBack(AddressOf CheckConnection)
        Finally
            ' Unloading in Finally removes the domain even when an assertion fails.
            AppDomain.Unload(fresh)
        End Try
    End Sub

    Private Shared Sub CheckConnection()
        ' This order matters: the throw is only expected before InitializeConnection runs.
        Assert.Throws(Of ApplicationException)(Function() DataManager.GetRepository())
        DataManager.InitializeConnection("localhost", DatabaseName)
        Assert.IsType(Of Data.Repository)(DataManager.GetRepository())
        Dim info = DataManager.GetConnectionInfo()
        Assert.StartsWith("metadata=res://ZENRATOR.Titles/Data.TitlesModel.csdl|", info)
        Assert.Contains("provider=MySql.Data.MySqlClient", info)
        Assert.Contains("database=" & DatabaseName, info)
    End Sub
End Class
