<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Joins the library as the calling program does: one connection, a signed-in user, and rows
''' saved through the library. Every test makes its own rows and tells them apart by unique values.
''' </summary>
Public Module TestSupport

    Public ReadOnly Property DatabaseName As String
        Get
            Return If(Environment.GetEnvironmentVariable("TITLES_DB"), "titles")
        End Get
    End Property

    Public Function Connect() As Data.Repository
        DataManager.InitializeConnection("localhost", DatabaseName)
        If EventManager.CurrentUser Is Nothing Then EventManager.CurrentUser = NewUser("Test Clerk")
        Return DataManager.GetRepository()
    End Function

    Public Function NewUser(ByVal name As String) As User
        Dim user As New User With {.Name = name}
        Dim data = Stored()
        data.Users.AddObject(user)
        data.SaveChanges()
        Return user
    End Function

    Public Function Unique() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper()
    End Function

    ''' <summary>
    ''' A new title with a unique number and VIN, saved through Repository.Titles.
    ''' </summary>
    Public Function SaveTitle(ByVal repository As Data.Repository, Optional ByVal fill As Action(Of Title) = Nothing) As Title
        Dim title As New Title With {.Number = Unique(), .VIN = Unique(), .TypeCode = "R", .IssueDate = Today, .OwnerName = "OWNER"}
        If fill IsNot Nothing Then fill(title)
        repository.Titles.Save(title)
        Return title
    End Function

    ''' <summary>
    ''' A context of its own, to read the rows as they are stored.
    ''' </summary>
    Public Function Stored() As TitlesEntities
        Return New TitlesEntities(DataManager.ConnectionString)
    End Function

    Public Function LogsOf(ByVal title As Title) As List(Of TitlesEventLog)
        Return Stored().TitlesEventLogs.Where(Function(e) e.TitleID = title.ID).OrderBy(Function(e) e.ID).ToList()
    End Function
End Module
