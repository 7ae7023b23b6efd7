Imports ZENRATOR.Titles
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Export

' Calls the library as a program would: connect, sign a user in, save a title, read it back and
' print its line of the state export.
Module Program
    Sub Main(ByVal args As String())
        DataManager.InitializeConnection("localhost", If(args.Length > 0, args(0), "titles"))

        ' The program's own sign-in would give the user; here one is stored for the example.
        Dim clerk As New User With {.Name = "Example Clerk"}
        Dim data As New TitlesEntities(DataManager.ConnectionString)
        data.Users.AddObject(clerk)
        data.SaveChanges()
        EventManager.CurrentUser = clerk

        Dim title As New Title With {.Number = "< - auto - >", .TypeCode = "R", .IssueDate = Today,
            .Make1 = "FORD", .Year = 2004, .VIN = "1FTRX18L14NA12345", .OwnerName = "JANE DOE",
            .OwnerCity = "CASPER", .OwnerState = "WY", .OwnerZip = "82601", .IssuedBy = clerk.UserID}
        DataManager.GetRepository().Titles.Save(title)

        Dim stored As Title = DataManager.GetRepository().Titles.GetByID(title.ID)
        Console.WriteLine("Title {0} for {1}, {2}, issued by {3}", stored.Number, stored.OwnerName,
                          stored.ObjectState, stored.IssuedByEmployee.Name)
        Console.Write(New Exporter().GetStateExport({stored}, 12))
    End Sub
End Module
