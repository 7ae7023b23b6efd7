Imports System.IO
Imports Utilities.Repository.Options
Imports ZENRATOR.Titles.Data.Export
Imports ZENRATOR.Titles.Data.Import

''' <summary>
''' The title report, the state export and the state cancel file.
''' </summary>
Public Class ReportExportTests

    <Fact>
    Public Sub TitleReportKeepsUnreleasedLiensAndNamesTheOdometerFlag()
        Dim repository = Connect()
        Dim flag = Unique()
        repository.OdometerFlags.AddNew(New TitleOdometerFlag With {.Code = flag, .Name = "EXEMPT"})
        Dim title = SaveTitle(repository, Sub(t) t.OdometerFlag = flag)
        ' The lien numbers "True", "False" and "NONE" tell the three liens apart by their Released
        ' value.
        For Each released In New Boolean?() {True, False, Nothing}
            repository.Liens.AddNew(New TitleLien With {.TitleID = title.ID, .Number = If(released.HasValue, released.ToString(), "NONE"), .Released = released})
        Next

        Dim report = repository.TitlesReports.GetTitle(title.ID)
        ' The released lien is dropped, while both the False lien and the Nothing lien are kept.
        Assert.Equal({"False", "NONE"}, report.Liens.Select(Function(l) l.Number).OrderBy(Function(n) n))
        ' The report turns the title's odometer flag code into that flag's name.
        Assert.Equal("EXEMPT", report.OdometerFlagName)
        ' A code that matches no flag gives Nothing, and so does a title with no flag (next
        ' assert).
        Assert.Null(repository.TitlesReports.GetTitle(SaveTitle(repository, Sub(t) t.OdometerFlag = Unique()).ID).OdometerFlagName)
        Assert.Null(repository.TitlesReports.GetTitle(SaveTitle(repository).ID).OdometerFlagName)
        ' The designer data source is a single empty Title whose ID is 0.
        Assert.Equal(0, repository.TitlesReports.GetDesignerDataSource().Cast(Of Title).Single().ID)

        ' A second TitleReportsProvider, from the ZENRATOR.Titles namespace, reads the same title
        ' but gives an empty designer source.
        Dim otherVersion As New ZENRATOR.Titles.TitleReportsProvider
        Assert.Equal(title.Number, otherVersion.GetTitle(title.ID).Number)
        Assert.Empty(otherVersion.GetDesignerDataSource())
    End Sub

    <Fact>
    Public Sub StateExportWritesFixedWidthColumns()
        Dim repository = Connect()
        ' A brand with alpha "S" is added only if none exists, then read back, so the expected
        ' alpha and code come from the stored row.
        If repository.Brands.getByAlpha("S") Is Nothing Then repository.Brands.AddNew(New TitleBrand With {.Code = "9", .Alpha = "S", .Name = "SALVAGE"})
        Dim sBrand = Connect().Brands.getByAlpha("S")
        Dim u = Unique()
        Dim full = SaveTitle(repository, Sub(t)
                                             t.Number = u & "1234567"
                                             t.Make1 = "CHEVROLET"
                                             t.Year = 1999
                                             t.VIN = "1GCEK19T2XE123456"
                                             t.IssueDate = #3/4/2021#
                                             t.OdometerRead = 1234
                                             t.FactoryPrice = 25000
                                             t.IsNew = True
                                             ' The first title has brand alpha "x " and code 3,
                                             ' yet the asserts below expect the stored S brand's
                                             ' alpha and code in its record. The second title's
                                             ' "T" and 7 are written as given.
                                             t.BrandAlpha = "x "
                                             t.BrandCode = 3
                                             t.OwnerCity = "CASPER"
                                             t.OwnerState = "WY"
                                             t.OwnerZip = "82601"
                                         End Sub)
        Dim empty = SaveTitle(repository, Sub(t)
                                              t.Number = u & "2"
                                              ' The second title leaves VIN, owner name and issue
                                              ' date unset, to check that empty fields are written
                                              ' as blanks at full width.
                                              t.VIN = Nothing
                                              t.OwnerName = Nothing
                                              t.IssueDate = Nothing
                                              t.BrandAlpha = "T"
                                              t.BrandCode = 7
                                          End Sub)
        ' Both titles are found by number range and put in ID order, so the first record belongs
        ' to the fully filled title.
        Dim titles = repository.Titles.GetTitleList(u & "1", u & "2").OrderBy(Function(t) t.ID).ToList()

        ' Each record ends with vbNewLine, so splitting two records on it gives three pieces, and
        ' the last piece is empty.
        Dim lines = New Exporter().GetStateExport(titles, 123).Split({vbNewLine}, StringSplitOptions.None)
        Assert.Equal(3, lines.Length)
        Assert.Equal("", lines(2))
        Dim first = lines(0)
        Assert.Equal(450, first.Length)
        ' The second argument 123 is written as "23" (5 gives "05" below). Then come two spaces,
        ' the number u & "1234567" as "01234567", the make cut to "CHEVR", the year and the
        ' 17-character VIN: 2+2+8+5+4+17 = 38 characters.
        Assert.Equal("23  01234567CHEVR19991GCEK19T2XE123456", first.Substring(0, 38))
        ' At offset 57 the issue date is written as yyyyMMdd "20210304", then the odometer 1234
        ' padded with zeros to "0001234", then a blank.
        Assert.Equal("202103040001234 ", first.Substring(57, 16))
        ' The factory price 25000 becomes "0025000", followed at offset 98 by "N" for a new title;
        ' the second title, not new, has "U" there.
        Assert.Equal("0025000N", first.Substring(91, 8))
        Assert.Equal(sBrand.Alpha, first.Substring(218, 1))
        Assert.Equal("M", first.Substring(227, 1))
        ' City, state and ZIP start at offset 378, padded to 50 characters. The two-digit brand
        ' code at 428 is padded with zeros, so code 7 becomes "07".
        Assert.Equal("CASPER WY  82601".PadRight(50), first.Substring(378, 50))
        Assert.Equal(sBrand.Code.PadLeft(2, "0"c), first.Substring(428, 2))

        Dim second = lines(1)
        Assert.Equal(450, second.Length)
        ' With VIN unset, offsets 21 to 37 are 17 blanks. With no issue date, the date and
        ' odometer fields from 57 to 71 are blank too.
        Assert.Equal("".PadRight(17), second.Substring(21, 17))
        Assert.Equal("".PadRight(15), second.Substring(57, 15))
        Assert.Equal("U", second.Substring(98, 1))
        Assert.Equal("T", second.Substring(218, 1))
        ' With no owner name, the 50 columns from offset 228 stay blank.
        Assert.Equal("".PadRight(50), second.Substring(228, 50))
        Assert.Equal("07", second.Substring(428, 2))
        Assert.StartsWith("05  0", New Exporter().GetStateExport(titles, 5))
    End Sub

    ''' <summary>
    ''' One shared Random gives consecutive CountyTitle calls values from one sequence instead of
    ''' separate seeds.
    ''' </summary>
    Private Shared ReadOnly Numbers As New Random()

    ''' <summary>
    ''' A stored title numbered as a cancel file of county 12 names it, and that number's 7 digits.
    ''' </summary>
    Private Shared Function CountyTitle(ByVal repository As Data.Repository, ByVal make As String, ByRef digits As String) As Title
        ' Next excludes its upper bound, so the number always has seven digits, from 1000000 to
        ' 9999998. A random number makes a clash with "12-" numbers left by earlier runs unlikely.
        Dim number = Numbers.Next(1000000, 9999999).ToString()
        ' The digits are passed back ByRef so the test can put the same number into a cancel
        ' record.
        digits = number
        Return SaveTitle(repository, Sub(t)
                                         t.Number = "12-" & number
                                         t.Make1 = make
                                     End Sub)
    End Function

    Private Shared Function CanTitleLine(ByVal county As String, ByVal number As String, ByVal vin As String, ByVal make As String, ByVal cancelDate As String) As String
        ' Builds one fixed-width CANTITLE record: the county, "R", the number padded to seven, a
        ' fixed date, the VIN padded to 17, the year, the make padded to five, fixed text, 67
        ' blanks and the cancel date padded to ten.
        Return county & "R" & number.PadRight(7) & "  01/02/2015" & vin.PadRight(17) & "     2015" & make.PadRight(5) &
            "SEDAN0012345   WY" & "".PadRight(67) & cancelDate.PadRight(10)
    End Function

    Private Shared Function Process(ByVal lines As IEnumerable(Of String), ByVal allow As Boolean, Optional ByVal type As CancelFileProcessor.CancelFileType = CancelFileProcessor.CancelFileType.CANTITLE) As CancelFileProcessor.CancelReport
        ' The processor reads from a file path, so the lines are first written to a new temporary
        ' file.
        Dim file = Path.GetTempFileName()
        System.IO.File.WriteAllLines(file, lines)
        ' "12" matches the county field of the records and the "12-" prefix of the stored numbers.
        ' The same allow value goes to both Boolean arguments, so the tests switch both together.
        Return New CancelFileProcessor(file, "12", allow, allow, type).ProcessCancellations()
    End Function

    <Fact>
    Public Sub CancelFileCancelsRejectsAndProtects()
        Dim repository = Connect()
        Dim n(4) As String
        ' CountyTitle fills each slot of n through ByRef, one seven-digit number per title.
        Dim cancelled = CountyTitle(repository, "FORD", n(0))
        CountyTitle(repository, "FORD", n(1))
        Dim liened = CountyTitle(repository, "FORD", n(2))
        repository.Liens.AddNew(New TitleLien With {.TitleID = liened.ID, .Number = "OPEN"})
        CountyTitle(repository, "DODGE", n(3))
        Dim vin = Unique()
        Dim guarded = CountyTitle(repository, "FORD", n(4))
        ' The protected VIN appears only in the record, while the stored title keeps its own
        ' unique VIN, so protection is checked against the VIN in the file.
        repository.ProtectedVinProvider.Add(New ProtectedVin With {.VIN = vin, .Reason = "HOLD", .ExpirationDate = Now.AddDays(1)})

        ' In order, the records are: a matching county-12 title, another county, a number with no
        ' title, the liened title, the DODGE title against a FORD record, and the protected VIN,
        ' then a blank line.
        Dim report = Process({CanTitleLine("12", n(0), "V0", "FORD", "08/09/2022"),
                              CanTitleLine("34", n(1), "V1", "FORD", "08/09/2022"),
                              CanTitleLine("12", "0000001", "V2", "FORD", "08/09/2022"),
                              CanTitleLine("12", n(2), "V3", "FORD", "08/09/2022"),
                              CanTitleLine("12", n(3), "V4", "FORD", "08/09/2022"),
                              CanTitleLine("12", n(4), vin, "FORD", "08/09/2022"), ""}, False)

        Assert.True(report.Success)
        ' Six records give five report rows. Only the matching title is cancelled and marked "X".
        Assert.Equal({"CANCELLED BY STATE FILE (CANTITLE)", "**  REJECTED  **", "**  REJECTED  **", "**  REJECTED  **", "** PROTECTED **"},
                     report.CancelFiles.Select(Function(r) r.CancelReason))
        Assert.Equal({"X", "", "", "", ""}, report.CancelFiles.Select(Function(r) r.Successful))
        ' The protected row's RejectReason holds the protection's reason followed by a newline.
        Assert.Equal("HOLD" & Environment.NewLine, report.CancelFiles(4).RejectReason)
        Dim row = Stored().Titles.Single(Function(t) t.ID = cancelled.ID)
        Assert.True(row.Cancelled)
        ' The cancel date is taken from the record's MM/dd/yyyy field, so "08/09/2022" becomes
        ' August 9.
        Assert.Equal(#8/9/2022#, row.CancelledDateTime.Value)
        ' No other title with one of these numbers was cancelled.
        Assert.Equal(0, Stored().Titles.Count(Function(t) t.ID <> cancelled.ID AndAlso t.Number.StartsWith("12-") AndAlso t.Cancelled = True AndAlso n.Contains(t.Number.Substring(3))))
        ' With only the CANTITLE flag set, the cancelled list for that day includes the title.
        Assert.Contains(cancelled.ID, repository.Titles.GetCanceledTitleList(#8/9/2022#, #8/10/2022#, False, False, False, True).Select(Function(t) t.ID))
    End Sub

    <Fact>
    Public Sub CancelFileAllowsLienAndMakeWhenToldAndReportsAFailingRecord()
        Dim repository = Connect()
        Dim n(1) As String
        Dim liened = CountyTitle(repository, "FORD", n(0))
        repository.Liens.AddNew(New TitleLien With {.TitleID = liened.ID, .Number = "OPEN"})
        Dim otherMake = CountyTitle(repository, "DODGE", n(1))

        ' With allow True, both the liened title and the DODGE title are cancelled. One record's
        ' date cannot be parsed and the other's is blank, and the cancel date falls back to today.
        Dim report = Process({CanTitleLine("12", n(0), "V0", "FORD", "not a date"), CanTitleLine("12", n(1), "V1", "FORD", "")}, True)

        Assert.Equal({"X", "X"}, report.CancelFiles.Select(Function(r) r.Successful))
        Assert.True(Stored().Titles.Single(Function(t) t.ID = otherMake.ID).Cancelled)
        Assert.Equal(Today, Stored().Titles.Single(Function(t) t.ID = liened.ID).CancelledDateTime.Value.Date)

        ' n(0) now holds the number of a fresh title, for the run that is meant to fail.
        CountyTitle(repository, "FORD", n(0))
        Dim user = EventManager.CurrentUser
        ' With no current user, the second record fails, and the report stops with Success False
        ' and CurrentLine 2.
        EventManager.CurrentUser = Nothing
        Try
            report = Process({CanTitleLine("12", "0000001", "V0", "FORD", ""), CanTitleLine("12", n(0), "V1", "FORD", "")}, True)
        Finally
            ' The user is restored in Finally so that later tests keep the signed-in user. Connect
            ' creates a new one only when none is set, and the GetByID test expects the name "Test
            ' Clerk".
            EventManager.CurrentUser = user
        End Try
        Assert.False(report.Success)
        Assert.Equal(2, report.CurrentLine)
        Assert.NotEmpty(report.ErrorMessage)
    End Sub

    <Fact>
    Public Sub ChgTitleFileKeepsLinesOfTheOfficeStateAndCounty()
        Dim repository = Connect()
        ' The office state is set to "49", so only records that start with 49 belong to this
        ' office.
        ChangeOptionsValue("49", "office_state")
        Dim digits As String = Nothing
        Dim title = CountyTitle(repository, "FORD", digits)
        ' A ChgTitle record holds the state, then "county-digits" padded to 17, then fixed fields
        ' that include a unique value padded to 22.
        Dim line = Function(state As String, county As String) state & (county & "-" & digits).PadRight(17) & "12R" & "1234567".PadRight(9) &
            "01/02/2015" & Unique().PadRight(22) & "2015" & "FORD".PadRight(5) & "SEDAN0012345"

        ' Only the "49" record with county "12" matches. The other county, the other state and the
        ' short "4" line give no report row.
        Dim report = Process({line("49", "12"), line("49", "34"), line("50", "12"), "4"}, False, CancelFileProcessor.CancelFileType.ChgTitle)

        Assert.Equal("CANCELLED BY STATE FILE (ChgTitle)", Assert.Single(report.CancelFiles).CancelReason)
        ' The cancelled title is found with only the ChgTitle flag, the fifth Boolean, set.
        Assert.Contains(title.ID, repository.Titles.GetCanceledTitleList(Today, Today.AddDays(1), False, False, False, False, True).Select(Function(t) t.ID))
    End Sub
End Class
