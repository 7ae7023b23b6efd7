Imports Utilities.Repository.Options
Imports ZENRATOR.Titles.Data.Criteria
Imports ZENRATOR.Titles.Data.Providers

''' <summary>
''' Exercises Repository.Titles: reading a title with its related rows, saving new and existing
''' titles with their event logs, numbering from options, lists by date, number and cancel reason,
''' search criteria, derived titles and status changes. Options changed here stay set for the tests
''' that follow.
''' </summary>
Public Class TitlesProviderTests

    ''' <summary>
    ''' Adds a make with a unique code and the given Active flag, so a transfer can be checked
    ''' against an inactive make.
    ''' </summary>
    Private Shared Function ActiveMake(ByVal repository As Data.Repository, ByVal active As Boolean) As TitleMake
        Dim make As New TitleMake With {.Code = Unique(), .Name = "MAKE", .Active = active}
        repository.Makes.AddNew(make)
        Return make
    End Function

    <Fact>
    Public Sub GetByIDLoadsMakeBodyTypeAndUsers()
        Dim repository = Connect()
        Dim make = ActiveMake(repository, True)
        Dim body As New TitleBodyType With {.Code = Unique(), .Name = "PICKUP", .Active = True}
        repository.BodyTypes.AddNew(body)
        Dim approver = NewUser("Approver")
        Dim title = SaveTitle(repository, Sub(t)
                                              t.Make1 = make.Code
                                              t.Body = body.Code
                                              ' IssuedBy is the signed-in user that Connect
                                              ' created, named "Test Clerk" unless another test
                                              ' left a different user signed in.
                                              t.IssuedBy = EventManager.CurrentUser.UserID
                                              t.ApprovedBy = approver.UserID
                                          End Sub)

        ' The title is read through a new Connect call, and its make, body type and both users are
        ' loaded with it.
        Dim read = Connect().Titles.GetByID(title.ID)
        Assert.Equal(title.Number, read.Number)
        Assert.Equal("MAKE", read.TitleMake.Name)
        Assert.Equal("PICKUP", read.TitleBodyType.Name)
        Assert.Equal("Test Clerk", read.IssuedByEmployee.Name)
        Assert.Equal("Approver", read.ApprovedByEmployee.Name)
        ' A title read from storage reports Existing, and an unknown ID gives Nothing.
        Assert.Equal(DomainObjectStates.Existing, read.ObjectState)
        Assert.Null(repository.Titles.GetByID(-1))
    End Sub

    <Fact>
    Public Sub SaveNewTitleTakesNextNumberAndLogsCreated()
        Dim repository = Connect()
        ' The format, county number and counter work together: "[countynumber]-[inc]" with county
        ' 12 and counter 345 gives "12-345".
        ChangeOptionsValue("[countynumber]-[inc]", Options.Keys.AutoNumberFormat)
        ChangeOptionsValue(12, "county_number")
        ChangeOptionsValue(345, Options.Keys.NextAutoNumber)
        ' The number "< - auto - >" makes Save assign the next number from the options.
        Dim title As New Title With {.Number = "< - auto - >", .OwnerName = "NEW OWNER"}

        Assert.True(repository.Titles.Save(title))

        Assert.Equal("12-345", title.Number)
        ' Save advances the stored counter from 345 to 346.
        Assert.Equal(346, GetValueFromOptions(Of Integer)(Options.Keys.NextAutoNumber))
        Assert.Equal(DomainObjectStates.Existing, title.ObjectState)
        ' After saving, the title is Existing and has no pending action.
        Assert.Equal(LogActionTypes.NoAction, title.TitleAction)
        Dim row = Stored().Titles.Single(Function(t) t.ID = title.ID)
        Assert.Equal("12-345", row.Number)
        Assert.NotNull(row.LastModDateTime)
        ' Saving writes one log row, marked Created, with the signed-in user and this machine's
        ' name.
        Dim log = Assert.Single(LogsOf(title))
        Assert.Equal("Created", log.ActionType)
        Assert.Equal("Created", log.Title)
        Assert.Equal("Created title 12-345", log.Details)
        Assert.Equal(EventManager.CurrentUser.UserID, log.UserID)
        Assert.Equal(TitlesProvider.GetMachineName(), log.Workstation)
    End Sub

    <Fact>
    Public Sub NextNumberFallsBackToTheCounterAlone()
        Dim repository = Connect()
        ' With an empty format only the counter is written. Each call returns the counter and
        ' advances it, so 77 then 78.
        ChangeOptionsValue("", Options.Keys.AutoNumberFormat)
        ChangeOptionsValue(77, Options.Keys.NextAutoNumber)
        Assert.Equal("77", repository.Titles.GetNextTitleNumber())
        Assert.Equal("78", repository.Titles.GetNextTitleNumber())
    End Sub

    <Fact>
    Public Sub SaveExistingUpdatesAndCancelChangesRestores()
        ' The title is saved through one repository and edited through another, which tests the
        ' update path for a title read from storage.
        Dim title = SaveTitle(Connect())
        Dim repository = Connect()
        Dim read = repository.Titles.GetByID(title.ID)
        read.OwnerCity = "CODY"

        Assert.True(repository.Titles.Save(read))

        Assert.Equal("CODY", Stored().Titles.Single(Function(t) t.ID = title.ID).OwnerCity)
        ' The update adds a Modified log after the Created one.
        Assert.Equal({"Created", "Modified"}, LogsOf(title).Select(Function(e) e.ActionType))

        read.OwnerCity = "LANDER"
        ' A lien is added through another provider while the city change is unsaved. CancelChanges
        ' reverts the city to the stored "CODY" and reloads the liens, so the new lien shows up.
        Connect().Liens.AddNew(New TitleLien With {.TitleID = title.ID, .Number = "L1"})
        repository.Titles.CancelChanges(read)
        Assert.Equal("CODY", read.OwnerCity)
        Assert.Equal("L1", Assert.Single(read.TitleLiens).Number)
    End Sub

    <Fact>
    Public Sub GetTitleListByIssueDateAndByNumber()
        Dim repository = Connect()
        Dim u = Unique()
        Dim inRange = SaveTitle(repository, Sub(t) t.IssueDate = #1/15/1950#)
        Dim outOfRange = SaveTitle(repository, Sub(t) t.IssueDate = #2/15/1950#)
        Dim undated = SaveTitle(repository, Sub(t) t.IssueDate = Nothing)
        ' The date range includes titles inside it, leaves out the one a month later, and leaves
        ' out a title with no issue date.
        Dim byDate = repository.Titles.GetTitleList(#1/1/1950#, #1/31/1950#).Select(Function(t) t.ID).ToList()
        Assert.Contains(inRange.ID, byDate)
        Assert.DoesNotContain(outOfRange.ID, byDate)
        Assert.DoesNotContain(undated.ID, byDate)

        Dim first = SaveTitle(repository, Sub(t) t.Number = u & "1")
        Dim second = SaveTitle(repository, Sub(t) t.Number = u & "2")
        Dim third = SaveTitle(repository, Sub(t) t.Number = u & "3")
        ' The number range includes both ends, u1 and u2, and leaves out u3.
        Dim byNumber = repository.Titles.GetTitleList(u & "1", u & "2").Select(Function(t) t.ID).ToList()
        Assert.Equal({first.ID, second.ID}, byNumber.OrderBy(Function(id) id))
    End Sub

    <Fact>
    Public Sub GetCanceledTitleListFiltersByReasonAndAuditTag()
        Dim repository = Connect()
        ' One cancelled title is saved per reason, all on one day; "LOST" matches no flag.
        Dim reasons = {"TITLE TRANSFERRED", "TITLE DUPLICATED", "IN LIEU OF TITLE CREATED", "CANCELLED (CANTITLE)", "CANCELLED (ChgTitle)", "LOST"}
        Dim ids = reasons.Select(Function(reason) SaveTitle(repository, Sub(t)
                                                                           t.Cancelled = True
                                                                           t.CancelledDateTime = #3/3/1951#
                                                                           t.CancelledDescription = reason
                                                                       End Sub).ID).ToList()
        ' This title has a 1952 cancel date but is not Cancelled, and it lies outside the queried
        ' month.
        SaveTitle(repository, Sub(t) t.CancelledDateTime = #3/3/1952#)
        ' ids limits the results to this test's titles, because other runs may have left cancelled
        ' titles in the same month.
        Dim found = Function(transferred As Boolean, duplicated As Boolean, inLieuOf As Boolean, canTitle As Boolean, chgTitle As Boolean) _
            repository.Titles.GetCanceledTitleList(#3/1/1951#, #3/31/1951#, transferred, duplicated, inLieuOf, canTitle, chgTitle) _
                .Where(Function(t) ids.Contains(t.ID)).Select(Function(t) t.CancelledDescription).OrderBy(Function(d) d).ToList()

        ' With every flag off, all six reasons come back.
        Assert.Equal(reasons.OrderBy(Function(d) d), found(False, False, False, False, False))
        ' Flags combine as OR: transferred plus in-lieu-of returns both reasons.
        Assert.Equal({"IN LIEU OF TITLE CREATED", "TITLE TRANSFERRED"}, found(True, False, True, False, False))
        Assert.Equal({"TITLE DUPLICATED"}, found(False, True, False, False, False))
        Assert.Equal({"CANCELLED (CANTITLE)"}, found(False, False, False, True, False))
        Assert.Equal({"CANCELLED (ChgTitle)"}, found(False, False, False, False, True))
        Assert.Equal({"CANCELLED (CANTITLE)", "CANCELLED (ChgTitle)"}, found(False, False, False, True, True))
    End Sub

    <Fact>
    Public Sub MostRecentTitleAndLiensOfAUser()
        Dim repository = Connect()
        Dim user = NewUser("Recent")
        ' The user saves two titles, the later one gets a lien, and then another user's title is
        ' saved last.
        SaveTitle(repository, Sub(t) t.IssuedBy = user.UserID)
        Dim latest = SaveTitle(repository, Sub(t) t.IssuedBy = user.UserID)
        repository.Liens.AddNew(New TitleLien With {.TitleID = latest.ID, .Number = "RECENT"})
        Dim other = SaveTitle(repository)

        ' Without a user argument, the most recent title overall is the last one saved. The test
        ' relies on tests not running in parallel.
        Assert.Equal(other.ID, repository.Titles.GetMostRecentTitle().ID)
        Assert.Equal(latest.ID, repository.Titles.GetMostRecentTitle(user.UserID).ID)
        ' GetMostRecentLiens returns the liens of the user's latest title.
        Assert.Equal("RECENT", Assert.Single(repository.Titles.GetMostRecentLiens(user.UserID)).Number)
    End Sub

    <Fact>
    Public Sub SearchTitlesByEachCriterion()
        Dim repository = Connect()
        Dim u = Unique()
        Dim user = NewUser("Searcher")
        Dim make = ActiveMake(repository, True)
        ' a and b differ in where the unique value sits. a's owner starts with it, while b's has
        ' it in the middle; b's seller and VIN extend a's.
        Dim a = SaveTitle(repository, Sub(t)
                                          t.OwnerName = u & " SMITH"
                                          t.SellerName = "SELLER " & u
                                          t.VIN = u & "VIN"
                                          t.Make1 = make.Code
                                          t.Year = 1987
                                          t.TypeCode = "V"
                                          t.Body = "BOAT"
                                          t.IssuedBy = user.UserID
                                          t.IssueDate = #5/5/1960#
                                          t.PriorTitleNumber = u & "P"
                                      End Sub)
        Dim b = SaveTitle(repository, Sub(t)
                                          t.OwnerName = "MR " & u & " SMITHSON"
                                          t.SellerName = "SELLER " & u & " JR"
                                          t.VIN = "X" & u & "VIN"
                                          t.Year = 1988
                                          t.IssueDate = #5/5/1961#
                                      End Sub)
        Dim ids = {a.ID, b.ID}
        Dim found = Function(criteria As TitleCriteria) repository.Titles.SearchTitles(criteria) _
            .Select(Function(t) t.ID).Where(Function(id) ids.Contains(id)).OrderBy(Function(id) id).ToList()

        Assert.Equal({a.ID}, found(New TitleCriteria With {.Number = a.Number}))
        ' With the default search type, the owner name matches only a, where u comes first,
        ' because b has "MR " before u.
        Assert.Equal({a.ID}, found(New TitleCriteria With {.OwnerName = u}))
        ' Contains matches both titles.
        Assert.Equal(ids, found(New TitleCriteria With {.OwnerName = u & " SMITH", .OwnerSearchType = StringSearchTypes.Contains}))
        ' EndsWith " SMITH" skips b, which ends in "SMITHSON".
        Assert.Equal({a.ID}, found(New TitleCriteria With {.OwnerName = " SMITH", .OwnerSearchType = StringSearchTypes.EndsWith}))
        ' The Exact seller search skips a, even though a's seller is a prefix of b's.
        Assert.Equal({b.ID}, found(New TitleCriteria With {.SellerName = "SELLER " & u & " JR", .SellerSearchType = StringSearchTypes.Exact}))
        ' The VIN "X" & u matches only b.
        Assert.Equal({b.ID}, found(New TitleCriteria With {.VIN = "X" & u}))
        Assert.Equal({a.ID}, found(New TitleCriteria With {.Make = make.Code}))
        Assert.Equal({b.ID}, found(New TitleCriteria With {.Year = 1988}))
        ' When several criteria are set, a title must meet all of them.
        Assert.Equal({a.ID}, found(New TitleCriteria With {.TypeCode = "V", .BodyType = "BOAT", .IssuedBy = user.UserID}))
        ' DateFrom and DateTo split the two titles by issue year.
        Assert.Equal({b.ID}, found(New TitleCriteria With {.DateFrom = #1/1/1961#}))
        Assert.Equal({a.ID}, found(New TitleCriteria With {.DateTo = #12/31/1960#}))
        ' SearchTitle matches a's prior title number.
        Assert.Equal({a.ID}, found(New TitleCriteria With {.SearchTitle = u & "P"}))
        ' Empty criteria return every stored title.
        Assert.Equal(Stored().Titles.Count(), repository.Titles.SearchTitles(New TitleCriteria()).Count())
        ' Search results come back with their related make loaded.
        Assert.Equal(make.Name, repository.Titles.SearchTitles(New TitleCriteria With {.Number = a.Number}).Single().TitleMake.Name)
    End Sub

    <Fact>
    Public Sub TransferDuplicateAndInLieuOfAreSavedAsNewTitles()
        Dim repository = Connect()
        ' With the option empty, a transfer copies the owner into the seller fields.
        ChangeOptionsValue("", Options.Keys.TransferOwnerAsSeller)
        Dim make = ActiveMake(repository, True)
        Dim oldMake = ActiveMake(repository, False)
        Dim orig = SaveTitle(repository, Sub(t)
                                             t.Make1 = make.Code
                                             t.Make2 = oldMake.Code
                                             t.OwnerName = "FIRST OWNER"
                                             t.OwnerCity = "RIVERTON"
                                             t.OdometerRead = 50000
                                         End Sub)
        repository.Liens.AddNew(New TitleLien With {.TitleID = orig.ID, .Number = "ACTIVE", .Released = False})
        repository.Liens.AddNew(New TitleLien With {.TitleID = orig.ID, .Number = "PAID", .Released = True})

        ' The transfer gets the auto-number placeholder and the old number as prior number. The
        ' owner moves to the seller fields and the owner is cleared. The odometer is cleared for
        ' SaveTitle's type "R". The active make is kept, the inactive Make2 is blank, and there
        ' are no liens.
        Dim transfer = repository.Titles.CreateTransfer(orig)
        Assert.Equal("< - auto - >", transfer.Number)
        Assert.Equal(orig.Number, transfer.PriorTitleNumber)
        Assert.Equal("FIRST OWNER", transfer.SellerName)
        Assert.Equal("RIVERTON", transfer.SellerCity)
        Assert.Equal("", transfer.OwnerName)
        Assert.Null(transfer.OdometerRead)
        Assert.Equal(make.Code, transfer.Make1)
        Assert.Equal("", transfer.Make2)
        Assert.Empty(transfer.TitleLiens)
        ' Saving the transfer gives it a new ID and a real number in place of the placeholder.
        Assert.True(repository.Titles.Save(transfer))
        Assert.NotEqual(orig.ID, transfer.ID)
        Assert.NotEqual("< - auto - >", Stored().Titles.Single(Function(t) t.ID = transfer.ID).Number)
        Assert.Equal("Transferred", Assert.Single(LogsOf(transfer)).ActionType)
        ' The transfer's single log has ActionType Transferred and log title Created.
        Assert.Equal("Created", LogsOf(transfer).Single().Title)

        Dim duplicate = repository.Titles.CreateDuplicate(orig)
        ' A duplicate records the original's number and keeps the owner.
        Assert.Equal(orig.Number, duplicate.DuplicateNumber)
        Assert.Equal("FIRST OWNER", duplicate.OwnerName)
        repository.Titles.Save(duplicate)
        ' Only the unreleased lien is copied, and the copy is marked CopiedLien.
        Dim copied = Assert.Single(Stored().TitleLiens.Where(Function(l) l.TitleID = duplicate.ID).ToList())
        Assert.Equal("ACTIVE", copied.Number)
        Assert.True(copied.CopiedLien)
        Assert.Equal("Duplicated", Assert.Single(LogsOf(duplicate)).ActionType)

        Dim inLieuOf = repository.Titles.CreateInLieuOf(orig)
        Assert.Equal(orig.Number, inLieuOf.InLieuOfNumber)
        repository.Titles.Save(inLieuOf)
        ' An in-lieu-of title also gets only the unreleased lien.
        Assert.Equal("ACTIVE", Stored().TitleLiens.Single(Function(l) l.TitleID = inLieuOf.ID).Number)
        Assert.Equal("InLieuOf", Assert.Single(LogsOf(inLieuOf)).ActionType)
        ' The original still has both liens, so liens are copied rather than moved.
        Assert.Equal(2, Stored().TitleLiens.Count(Function(l) l.TitleID = orig.ID))
    End Sub

    <Fact>
    Public Sub TransferKeepsSellerBlankWhenOptionIsNoAndOdometerOfOtherTypes()
        Dim repository = Connect()
        ' With the option set to "no", the transfer's seller stays blank.
        ChangeOptionsValue("no", Options.Keys.TransferOwnerAsSeller)
        Dim vessel = SaveTitle(repository, Sub(t)
                                               t.TypeCode = "V"
                                               t.OdometerRead = 120
                                           End Sub)
        Dim transfer = repository.Titles.CreateTransfer(vessel)
        Assert.Equal("", transfer.SellerName)
        ' A vessel of type "V" keeps its odometer on transfer, unlike the type "R" title above.
        Assert.Equal(120, transfer.OdometerRead)
        ' The option is set back to empty for the tests that follow.
        ChangeOptionsValue("", Options.Keys.TransferOwnerAsSeller)
    End Sub

    <Fact>
    Public Sub CancelSurrenderAndTheirUndoAreSavedAndLogged()
        Dim title = SaveTitle(Connect())
        Dim repository = Connect()
        Dim read = repository.Titles.GetByID(title.ID)
        Dim row = Function() Stored().Titles.Single(Function(t) t.ID = title.ID)

        ' CancelTitle changes only the object; Save writes it, and row reads the stored values
        ' through its own context.
        repository.Titles.CancelTitle(read, #6/1/2020#, "LOST")
        repository.Titles.Save(read)
        Assert.True(row().Cancelled)
        Assert.Equal(#6/1/2020#, row().CancelledDateTime.Value)
        Assert.Equal("LOST", row().CancelledDescription)
        ' The log details read "Cancelled title", the number, a colon and the reason.
        Assert.Equal("Cancelled title " & title.Number & ": LOST", LogsOf(title).Last().Details)

        repository.Titles.SurrenderTitle(read, #6/2/2020#, "JUNKED")
        repository.Titles.Save(read)
        Assert.True(row().Surrendered)
        Assert.Equal("JUNKED", row().SurrenderReason)

        ' Reactivating clears the cancel flag and date but leaves the surrender.
        repository.Titles.ReactivateTitle(read)
        repository.Titles.Save(read)
        Assert.False(row().Cancelled)
        Assert.Null(row().CancelledDateTime)
        Assert.True(row().Surrendered)

        repository.Titles.UndoSurrender(read)
        repository.Titles.Save(read)
        Assert.False(row().Surrendered)
        ' Each change adds one log, and their titles appear in the order of the calls.
        Assert.Equal({"Created", "Cancelled", "Surrendered", "Re-Activated", "Undo Surrender"}, LogsOf(title).Select(Function(e) e.Title))
    End Sub

    <Fact>
    Public Sub DeleteLienIsGoneAfterSaveAndDetachStopsTracking()
        Dim title = SaveTitle(Connect())
        Connect().Liens.AddNew(New TitleLien With {.TitleID = title.ID, .Number = "GONE"})
        Dim repository = Connect()
        Dim read = repository.Titles.GetByID(title.ID)

        ' DeleteLien only marks the lien for removal. The row stays stored until Save.
        repository.Titles.DeleteLien(read.Liens.Single())
        Assert.Equal(1, Stored().TitleLiens.Count(Function(l) l.TitleID = title.ID))
        repository.Titles.Save(read)
        Assert.Equal(0, Stored().TitleLiens.Count(Function(l) l.TitleID = title.ID))

        ' After Detach, the title's EntityState is Detached.
        repository.Titles.Detach(read)
        Assert.Equal(EntityState.Detached, read.EntityState)
    End Sub
End Class
