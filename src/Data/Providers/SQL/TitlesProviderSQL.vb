' Provides data access for titles, liens, makes, body types and the audit log through one Entity
' Framework context that every method shares. Queries return titles that are still attached to
' that context. Edits made to them, new objects and lien deletions are written only when a later
' SaveChanges runs, in Add, Update or WriteToLog. Search builds its filter one criterion at a time
' and adds text matches as expression trees.
Imports System.Data.Objects
Imports ZENRATOR.Titles.Data
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class TitlesProviderSQL

#Region "Fields"
    ''' <summary>
    ''' Created once per provider; every method reads from and saves through this same context, so
    ''' the provider tracks its entities for its whole lifetime.
    ''' </summary>
    Private _data As TitlesEntities
    Private _eventLogProvider As Object
#End Region

#Region "Construction"
    Public Sub New()
        _data = New TitlesEntities(DataManager.ConnectionString)
    End Sub
#End Region

#Region "Title Methods"
    ''' <summary>
    ''' Eager-loads the four related entities so callers can read them without further queries;
    ''' returns Nothing when no title has that ID.
    ''' </summary>
    Public Function GetByID(ByVal titleID As Integer) As Title
        Dim entity = (From t As Title In _data.Titles.Include("TitleMake").Include("TitleBodyType").Include("IssuedByEmployee").Include("ApprovedByEmployee")
               Where t.ID = titleID).FirstOrDefault()
        If entity IsNot Nothing Then
            entity.ObjectState = DomainObjectStates.Existing
        End If
        Return entity
    End Function

    ''' <summary>
    ''' The title is marked Existing after the save so later code treats it as stored. The result is
    ''' True when SaveChanges reports at least one written row.
    ''' </summary>
    Public Function Add(ByVal title As Title) As Boolean
        _data.Titles.AddObject(title)
        Dim saveResult As Boolean
        saveResult = _data.SaveChanges() <> 0
        title.ObjectState = DomainObjectStates.Existing
        Return saveResult
    End Function

    ''' <summary>
    ''' SaveChanges writes every pending change tracked by the shared context, including lien
    ''' deletions, not only changes to this title.
    ''' </summary>
    Public Function Update(ByVal title As Title) As Boolean
        Return _data.SaveChanges() <> 0
    End Function

    Public Sub CancelChanges(ByRef title As Title)
        ' StoreWins overwrites the title's in-memory values with the database values; the liens
        ' collection is then reloaded so it matches the database too.
        _data.Refresh(RefreshMode.StoreWins, title)
        title.TitleLiens.Load()
    End Sub


#End Region

#Region "Collection Methods"
    Public Function GetTitles(ByVal beginDate As DateTime, ByVal endDate As DateTime) As IEnumerable(Of Title)
        ' IssueDate can be null; If(..., False) turns the resulting null comparison into False, so
        ' undated titles are excluded.
        Return From t As Title In _data.Titles.Include("TitleMake").Include("TitleBodyType").Include("IssuedByEmployee").Include("ApprovedByEmployee")
               Where If(t.IssueDate >= beginDate And t.IssueDate <= endDate, False)
    End Function

    Public Function GetTitles(ByVal beginNumber As String, ByVal endNumber As String) As IEnumerable(Of Title)
        ' Numbers are compared as text, so with begin "1" and end "2" the number "150" matches but
        ' "3" does not.
        Return From t As Title In _data.Titles.Include("TitleMake").Include("TitleBodyType").Include("IssuedByEmployee").Include("ApprovedByEmployee")
               Where t.Number >= beginNumber And t.Number <= endNumber
    End Function

    Public Function GetCanceledTitles(ByVal beginDate As DateTime, ByVal endDate As DateTime, _
                                      ByVal transferred As Boolean, _
                                      ByVal duplicated As Boolean, ByVal inLieuOf As Boolean, _
                                      ByVal auditCanTitle As Boolean, ByVal auditChgTitle As Boolean) As IEnumerable(Of Title)
        ' Holds exact cancellation descriptions; when it stays empty, no description filter is
        ' applied.
        Dim includeList As New List(Of String)()

        If (transferred) Then
            includeList.Add("TITLE TRANSFERRED")
        End If

        If (duplicated) Then
            includeList.Add("TITLE DUPLICATED")
        End If

        If (inLieuOf) Then
            includeList.Add("IN LIEU OF TITLE CREATED")
        End If

        ' Each audit flag set on its own requires its marker in the description, both flags set
        ' accept either marker, and neither flag accepts any description. For example, transferred
        ' alone keeps only rows whose description is exactly "TITLE TRANSFERRED".
        Return From t As Title In _data.Titles
               Where If(t.CancelledDateTime >= beginDate AndAlso t.CancelledDateTime <= endDate AndAlso _
                   If(auditCanTitle And auditChgTitle, _
                      t.CancelledDescription.Contains("(CANTITLE)") OrElse t.CancelledDescription.Contains("(ChgTitle)"), _
                      If(auditCanTitle, t.CancelledDescription.Contains("(CANTITLE)"), True) And _
                      If(auditChgTitle, t.CancelledDescription.Contains("(ChgTitle)"), True)) AndAlso _
                   (includeList.Count = 0 OrElse includeList.Contains(t.CancelledDescription)), False)

    End Function

    Public Function GetMostRecentTitle() As Title
        ' The highest ID is taken as the most recent; First throws when the table is empty.
        Return (From t As Title In _data.Titles
               Select t Order By t.ID Descending).First
    End Function

    ''' <summary>
    ''' Only titles issued by this user are considered; First throws when the user has none.
    ''' </summary>
    Public Function GetMostRecentTitle(ByVal userId As Integer) As Title
        Return (From t As Title In _data.Titles
                Where If(t.IssuedBy = userId, False)
                Select t Order By t.ID Descending).First
    End Function

    ''' <summary>
    ''' Titles that meet every criterion that is set; an empty string or Nothing filters nothing.
    ''' </summary>
    Public Function SearchTitles(ByVal criteria As Criteria.TitleCriteria) As IEnumerable(Of Title)
        ' Each criterion that is set adds another Where, so all of them must hold together.
        Dim c = criteria
        Dim query As IQueryable(Of Title) = _data.Titles.Include("TitleMake").Include("TitleBodyType").Include("IssuedByEmployee").Include("ApprovedByEmployee")
        If Not String.IsNullOrEmpty(c.Number) Then query = query.Where(Function(t) t.Number = c.Number)
        If Not String.IsNullOrEmpty(c.Make) Then query = query.Where(Function(t) t.Make1 = c.Make)
        If c.Year.HasValue Then query = query.Where(Function(t) If(t.Year = c.Year, False))
        If Not String.IsNullOrEmpty(c.TypeCode) Then query = query.Where(Function(t) t.TypeCode = c.TypeCode)
        If Not String.IsNullOrEmpty(c.BodyType) Then query = query.Where(Function(t) t.Body = c.BodyType)
        If c.IssuedBy.HasValue Then query = query.Where(Function(t) If(t.IssuedBy = c.IssuedBy, False))
        If c.DateFrom.HasValue Then query = query.Where(Function(t) If(t.IssueDate >= c.DateFrom, False))
        If c.DateTo.HasValue Then query = query.Where(Function(t) If(t.IssueDate <= c.DateTo, False))
        ' Every transfer, duplicate and in-lieu-of copy keeps its original's number here.
        If Not String.IsNullOrEmpty(c.SearchTitle) Then query = query.Where(Function(t) t.PriorTitleNumber = c.SearchTitle)
        ' Owner, seller and VIN matches are added last, each with its own search type.
        query = Matching(query, "OwnerName", c.OwnerName, c.OwnerSearchType)
        query = Matching(query, "SellerName", c.SellerName, c.SellerSearchType)
        query = Matching(query, "VIN", c.VIN, c.VinSearchType)
        Return query
    End Function

    ''' <summary>
    ''' Filters the field by the value as the search type says. The value goes to the database as
    ''' a parameter: the MySQL provider writes a parameter into LIKE as text, so no LIKE is used.
    ''' </summary>
    Private Shared Function Matching(ByVal query As IQueryable(Of Title), ByVal field As String, ByVal value As String, ByVal searchType As StringSearchTypes) As IQueryable(Of Title)
        ' An empty value returns the query unchanged.
        If String.IsNullOrEmpty(value) Then Return query
        ' The property is looked up by name, so field must name a Title property;
        ' Expression.Property throws otherwise.
        Dim t = Expressions.Expression.Parameter(GetType(Title), "t")
        Dim member As Expressions.Expression = Expressions.Expression.Property(t, field)
        ' Reading the value from a StrongBox field, rather than from a constant, makes the
        ' provider send it as a query parameter.
        Dim argument = Expressions.Expression.Field(Expressions.Expression.Constant(New Runtime.CompilerServices.StrongBox(Of String)(value)), "Value")
        ' Typed as Long? to match the DbFunctions Left and Right signatures.
        Dim length = Expressions.Expression.Constant(CType(value.Length, Long?), GetType(Long?))
        Dim test As Expressions.Expression
        Select Case searchType
            Case StringSearchTypes.StartsWith, StringSearchTypes.EndsWith
                ' For "SMI", StartsWith compares Left(field, 3) with "SMI" and EndsWith compares
                ' Right(field, 3).
                Dim part = GetType(System.Data.Entity.DbFunctions).GetMethod(If(searchType = StringSearchTypes.StartsWith, "Left", "Right"), {GetType(String), GetType(Long?)})
                test = Expressions.Expression.Equal(Expressions.Expression.Call(part, member, length), argument)
            Case StringSearchTypes.Contains
                test = Expressions.Expression.GreaterThanOrEqual(Expressions.Expression.Call(member, "IndexOf", Nothing, argument), Expressions.Expression.Constant(0))
            Case Else
                test = Expressions.Expression.Equal(member, argument)
        End Select
        Return query.Where(Expressions.Expression.Lambda(Of Func(Of Title, Boolean))(test, t))
    End Function

#End Region

#Region "Use Case Spec. Opening a Title / Creating a Title"

    Public Sub Detach(ByVal title As Title)
        ' Once detached, the title is no longer tracked, so later SaveChanges calls ignore its
        ' edits.
        _data.Titles.Detach(title)
    End Sub

    Public Sub DeleteLien(ByVal lien As TitleLien)
        ' Only marks the lien for deletion; the row is removed at the next SaveChanges.
        _data.TitleLiens.DeleteObject(lien)
    End Sub

#End Region

#Region "Audit Log Methods"
    Public Function WriteToLog(ByVal eventLog As TitlesEventLog) As Boolean
        _data.TitlesEventLogs.AddObject(eventLog)
        ' This save also writes any other changes still pending in the shared context.
        Return _data.SaveChanges() <> 0
    End Function
#End Region

#Region " Use Case : Complete Report "

    Public Function GetMostRecentLiens(ByVal userId As Integer) As IEnumerable(Of TitleLien)
        ' Returns the liens of the title with the highest ID issued by this user.
        Return From tl As TitleLien In _data.TitleLiens
                Where tl.TitleID = (From t As Title In _data.Titles
                                    Where If(t.IssuedBy = userId, False)
                                    Select t.ID).Max()
    End Function

#End Region

    Public Function ValidatedMake(ByVal candidateMake As String) As String
        ' The code is accepted only when an active make has exactly that code; otherwise an empty
        ' string is returned.
        If _data.TitleMakes.Where(Function(m) m.Code = candidateMake And m.Active = True).Any Then
            Return candidateMake
        End If

        Return ""

    End Function

    Public Function ValidatedBody(ByVal candidateBody As String) As String
        ' Applies the same rule as ValidatedMake, checking active body types instead.
        If _data.TitleBodyTypes.Where(Function(b) b.Code = candidateBody And b.Active = True).Any Then
            Return candidateBody
        End If

        Return ""

    End Function


End Class
End Namespace
