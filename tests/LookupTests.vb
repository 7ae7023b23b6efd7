Imports ZENRATOR.Titles.Data

''' <summary>
''' The lookup lists, cached lists, liens, protected VINs and users, each through its provider.
''' </summary>
Public Class LookupTests

    ''' <summary>
    ''' AddNew, GetAll by Name, GetAllActive, and Update of a tracked and of a detached entity, through
    ''' one lookup provider (late bound: the six share these members).
    ''' </summary>
    Private Shared Sub CheckLookup(ByVal provider As Func(Of Object), ByVal newEntity As Func(Of Object))
        ' A fresh twelve-character prefix keeps this run's rows apart from rows left by earlier
        ' runs and by the other lookup tests, because names keeps only names that start with it.
        Dim u = Unique()
        ' Name is read late bound, and appending an empty string turns a Nothing name into ""
        ' before StartsWith. The list keeps the provider's order, so the asserts below also check
        ' that rows come back sorted by name.
        Dim names = Function(list As Object) CType(list, IEnumerable).Cast(Of Object).Select(Function(e) CStr(e.Name) & "").Where(Function(n) n.StartsWith(u)).ToList()
        Dim lookups = provider()
        ' The indexed Select pairs Active True, Nothing and False with i = 0, 1, 2. "BAC"(i)
        ' indexes the string, so the names are u & "B", u & "A" and u & "C", and the rows are
        ' added in a different order from their name order.
        Dim entities = {True, Nothing, False}.Select(Function(active, i)
                                                         Dim entity = newEntity()
                                                         ' The code is the first eight characters of the
                                                         ' prefix plus the index, so the three codes differ
                                                         ' from each other.
                                                         entity.Code = u.Substring(0, 8) & i
                                                         entity.Name = u & "BAC"(i)
                                                         entity.Active = active
                                                         lookups.AddNew(entity)
                                                         Return entity
                                                     End Function).ToList()

        ' These rows are read back through a new provider call rather than through lookups, the
        ' provider that added them.
        Assert.Equal({u & "A", u & "B", u & "C"}, names(provider().GetAll()))
        ' Only the entity with Active True is listed; the one with Active Nothing is left out,
        ' like the False one.
        Assert.Equal({u & "B"}, names(provider().GetAllActive()))

        ' entities(0) is the object that lookups added, so this step is the update of a tracked
        ' entity.
        entities(0).Name = u & "D"
        lookups.Update(entities(0))
        ' The detached entity is a new object that carries only the ID and code of entities(1). It
        ' is saved through another provider call, so the update has to find the row by its ID.
        Dim detached = newEntity()
        detached.ID = entities(1).ID
        detached.Code = entities(1).Code
        detached.Name = u & "E"
        detached.Active = True
        provider().Update(detached)
        ' B was renamed D and A was renamed E, while C is untouched, so the sorted names are C, D,
        ' E.
        Assert.Equal({u & "C", u & "D", u & "E"}, names(provider().GetAll()))
    End Sub

    <Fact>
    Public Sub Makes()
        CheckLookup(Function() Connect().Makes, Function() New TitleMake)
    End Sub

    <Fact>
    Public Sub Models()
        CheckLookup(Function() Connect().Models, Function() New TitleModel)
    End Sub

    <Fact>
    Public Sub Colors()
        CheckLookup(Function() Connect().Colors, Function() New TitleColor)
    End Sub

    <Fact>
    Public Sub BodyTypes()
        CheckLookup(Function() Connect().BodyTypes, Function() New TitleBodyType)
    End Sub

    <Fact>
    Public Sub BrandsAndTheirLookupByCodeAndAlpha()
        CheckLookup(Function() Connect().Brands, Function() New TitleBrand)
        Dim u = Unique()
        ' Alpha is the code plus "A", so getByCode and getByAlpha each find the row by the key
        ' that the other assert reads back.
        Connect().Brands.AddNew(New TitleBrand With {.Code = u, .Alpha = u & "A", .Name = "SALVAGE"})
        Assert.Equal(u & "A", Connect().Brands.getByCode(u).Alpha)
        Assert.Equal(u, Connect().Brands.getByAlpha(u & "A").Code)
        ' A code that matches no brand gives Nothing rather than an error.
        Assert.Null(Connect().Brands.getByCode(u & "X"))
    End Sub

    <Fact>
    Public Sub OdometerFlagsAndTheirLookupByCode()
        CheckLookup(Function() Connect().OdometerFlags, Function() New TitleOdometerFlag)
        Dim u = Unique()
        Connect().OdometerFlags.AddNew(New TitleOdometerFlag With {.Code = u, .Name = "NOT ACTUAL"})
        Assert.Equal("NOT ACTUAL", Connect().OdometerFlags.GetByCode(u).Name)
        ' The same holds for odometer flags: an unknown code gives Nothing.
        Assert.Null(Connect().OdometerFlags.GetByCode(u & "X"))
    End Sub

    <Fact>
    Public Sub CachedListsHandOutOneListUntilRefreshed()
        ' Connect runs first so that the connection and the signed-in user exist before
        ' CachedLists reads anything.
        Connect()
        ' Each tuple holds the list getter, its refresh, and a step that adds an active row with
        ' the given code through a provider.
        Dim lists = {(Function() CType(CachedLists.Colors(), IList), Sub() CachedLists.RefreshColors(), Sub(code As String) Connect().Colors.AddNew(New TitleColor With {.Code = code, .Active = True})),
                     (Function() CType(CachedLists.Makes(), IList), Sub() CachedLists.RefreshMakes(), Sub(code As String) Connect().Makes.AddNew(New TitleMake With {.Code = code, .Active = True})),
                     (Function() CType(CachedLists.Models(), IList), Sub() CachedLists.RefreshModels(), Sub(code As String) Connect().Models.AddNew(New TitleModel With {.Code = code, .Active = True}))}
        For Each list In lists
            Dim code = Unique()
            Dim first = list.Item1()
            ' Assert.Same requires the very same list object on the second call, not an equal
            ' copy.
            Assert.Same(first, list.Item1())
            list.Item3(code)
            ' The list taken before the add must not show the new row, so the cache is not
            ' reloaded on its own.
            Assert.DoesNotContain(code, first.Cast(Of Object).Select(Function(e) CStr(e.Code)))
            list.Item2()
            ' Only after the refresh does a newly fetched list hold the added code.
            Assert.Contains(code, list.Item1().Cast(Of Object).Select(Function(e) CStr(e.Code)))
        Next
    End Sub

    <Fact>
    Public Sub LiensAddUpdateReleaseCloneAndDelete()
        Dim repository = Connect()
        Dim user = NewUser("Lien Clerk")
        Dim title = SaveTitle(repository)
        Dim liens = repository.Liens
        ' AddNew sets lien's ID. The same object is then updated, cloned, released and deleted
        ' below.
        Dim lien As New TitleLien With {.TitleID = title.ID, .Number = "FIRST", .Line1 = "BANK", .CreatedBy = user.UserID}
        liens.AddNew(lien)
        liens.AddNew(New TitleLien With {.TitleID = title.ID, .Number = "SECOND", .CreatedBy = user.UserID})
        ' This lien's TitleID matches no title, and it is added last by the same user.
        liens.AddNew(New TitleLien With {.TitleID = -1, .Number = "NO TITLE", .CreatedBy = user.UserID})

        Assert.Equal("BANK", Connect().Liens.GetByID(lien.ID).Line1)
        ' Only the two liens of this title come back. They are sorted here, so the provider's
        ' order is not checked.
        Assert.Equal({"FIRST", "SECOND"}, Connect().Liens.GetTitleLiens(title.ID).Select(Function(l) l.Number).OrderBy(Function(n) n))
        ' The test expects SECOND even though NO TITLE was added after it by the same user, so a
        ' lien without a stored title does not count as that user's most recent.
        Assert.Equal("SECOND", Connect().Liens.GetMostRecentLien(user.UserID).Number)

        lien.Line1 = "CREDIT UNION"
        liens.Update(lien)
        ' CloneLien copies the fields but leaves ID at 0. Setting the ID back below turns the
        ' clone into a detached copy of the stored lien.
        Dim detached As TitleLien = Data.Providers.LiensProvider.CloneLien(lien)
        Assert.Equal(0, detached.ID)
        Assert.Equal("CREDIT UNION", detached.Line1)
        detached.ID = lien.ID
        detached.Line2 = "PO BOX 1"
        Connect().Liens.Update(detached)
        Assert.Equal("PO BOX 1", Connect().Liens.GetByID(lien.ID).Line2)

        Dim other = Connect().Liens
        ' The release goes through a provider other than the one that added the lien; the date and
        ' the document ID 55 are read back below.
        other.DoTermAndRelease(lien.ID, #7/4/2021#, 55)
        Dim released = Connect().Liens.GetByID(lien.ID)
        ' The values are compared as text so that one array can hold a Boolean, a date and a
        ' number.
        Assert.Equal({"True", "07/04/2021", "55"}, {CStr(released.Released), released.ReleaseDateTime.Value.ToString("MM/dd/yyyy"), CStr(released.TermDocID)})
        other.UndoTermAndRelease(lien.ID)
        ' An ID with no lien is expected to be ignored rather than to throw.
        other.UndoTermAndRelease(-1)
        released = Connect().Liens.GetByID(lien.ID)
        ' Undo resets Released to False and clears the release date and the document ID.
        Assert.Equal({False, Nothing, Nothing}, {released.Released, released.ReleaseDateTime, released.TermDocID})

        liens.Delete(lien)
        Assert.Null(Connect().Liens.GetByID(lien.ID))
    End Sub

    <Fact>
    Public Sub ProtectedVinReasonsOfEntriesNotExpired()
        Dim repository = Connect()
        Dim vin = Unique()
        Dim vins = repository.ProtectedVinProvider
        ' Two unexpired entries share one VIN; the one with the later start date is added first. A
        ' third entry expired yesterday.
        vins.Add(New ProtectedVin With {.VIN = vin, .Reason = "STOLEN", .StartDate = #2/1/2020#, .ExpirationDate = Now.AddYears(1)})
        vins.Add(New ProtectedVin With {.VIN = vin, .Reason = "COURT ORDER", .StartDate = #1/1/2020#, .ExpirationDate = Now.AddYears(1)})
        Dim expired As New ProtectedVin With {.VIN = vin, .Reason = "OLD", .StartDate = #1/1/2019#, .ExpirationDate = Now.AddDays(-1)}
        vins.Add(expired)

        ' GetReason lists only unexpired entries, ordered by start date rather than by adding
        ' order. Each entry is the short date, a colon, the reason and a newline.
        ' ToShortDateString uses the current culture on both sides.
        Assert.Equal(#1/1/2020#.ToShortDateString() & ": COURT ORDER" & Environment.NewLine &
                     #2/1/2020#.ToShortDateString() & ": STOLEN" & Environment.NewLine, vins.GetReason(vin))
        Assert.Equal("", vins.GetReason(vin & "X"))
        ' GetAll still returns the expired entry, so all three are counted.
        Assert.Equal(3, Connect().ProtectedVinProvider.GetAll().Count(Function(p) p.VIN = vin))

        ' Moving the expiry to tomorrow through the tracked object brings OLD back, and it comes
        ' first because its start date is the earliest.
        expired.ExpirationDate = Now.AddDays(1)
        vins.Update(expired)
        Assert.StartsWith(#1/1/2019#.ToShortDateString() & ": OLD", Connect().ProtectedVinProvider.GetReason(vin))
        ' A detached entity with the same ID and a past expiry hides OLD again; no StartDate is
        ' set on it.
        Connect().ProtectedVinProvider.Update(New ProtectedVin With {.ID = expired.ID, .VIN = vin, .Reason = "OLD", .ExpirationDate = Now.AddDays(-1)})
        Assert.DoesNotContain("OLD", Connect().ProtectedVinProvider.GetReason(vin))
    End Sub

    <Fact>
    Public Sub UsersByIDAndIssuers()
        Dim repository = Connect()
        Dim issuer = NewUser("Issuer")
        Dim idle = NewUser("Idle")
        SaveTitle(repository, Sub(t) t.IssuedBy = issuer.UserID)
        SaveTitle(repository, Sub(t) t.IssuedBy = issuer.UserID)

        Assert.Equal("Idle", repository.Users.GetByID(idle.UserID).Name)
        Assert.Null(repository.Users.GetByID(-1))
        Dim issuers = repository.Users.GetIssuers().Select(Function(u) u.UserID).ToList()
        ' The issuer saved two titles but is listed once, and a user who issued no titles is
        ' absent.
        Assert.Single(issuers.Where(Function(id) id = issuer.UserID))
        Assert.DoesNotContain(idle.UserID, issuers)
    End Sub
End Class
