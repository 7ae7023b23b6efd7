Imports ZENRATOR.Titles.Domain
Imports Utilities.Repository.Options
Imports System.Data.Objects
Imports Utilities.Extensions.FormattingExtensions
Imports ZENRATOR.Titles.Data.Criteria
Imports System.Data.SqlClient
Imports System.Data
Imports ZENRATOR.Titles.Data.Providers.SQL

Namespace ZENRATOR.Titles.Data.Providers

    ''' <summary>
    ''' A provider class for ZENRATOR.Titles.Domain.Title objects.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TitlesProvider

        ''' <summary>
        ''' Every call on this class is passed through to this SQL provider, which each
        ''' TitlesProvider creates for itself in the constructor.
        ''' </summary>
        Private _provider As SQL.TitlesProviderSQL
        ''' <summary>
        ''' Default constructor for TitlesProvider
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            _provider = New SQL.TitlesProviderSQL
        End Sub

        ''' <summary>
        ''' Retrieves a title object by its ID.
        ''' </summary>
        ''' <param name="titleID">The ID of the title to be retrieved.</param>
        ''' <returns>The populated Title object.</returns>
        ''' <remarks></remarks>
        Function GetByID(ByVal titleID As Integer) As Title
            Return _provider.GetByID(titleID)
        End Function


        ''' <summary>
        ''' Saves a title object.
        ''' </summary>
        ''' <param name="title">The title to be saved.</param>
        ''' <returns>Boolean value of True if save was successful; otherwise, False.</returns>
        ''' <remarks></remarks>
        Function Save(ByRef title As Title) As Boolean
            ' Stays False when ObjectState is none of New, Old or Existing; then nothing is
            ' written and no log entry is made.
            Dim savedResult As Boolean = False

            ' Stamped before either branch, so inserted and updated titles both carry the save
            ' time.
            title.LastModDateTime = Now

            ' Old is saved as an insert, the same as New.
            If (title.ObjectState = DomainObjectStates.New _
            Or title.ObjectState = DomainObjectStates.Old) Then
                ' The placeholder set by the Create methods is swapped here for the next number.
                ' The counter is advanced before Add runs, so that number is used up whether or
                ' not the insert succeeds.
                If title.Number = "< - auto - >" Then
                    title.Number = Me.GetNextTitleNumber
                End If
                ' An action set earlier, such as Transferred or Cancelled, is kept; only NoAction
                ' defaults to Created, so the log entry names what actually happened.
                If title.TitleAction = LogActionTypes.NoAction Then
                    title.TitleAction = LogActionTypes.Created
                End If
                savedResult = _provider.Add(title)
                ' Runs even when Add returns False. WriteToLog resets TitleAction to NoAction, so
                ' the next save of this object defaults again.
                Me.WriteToLog(title)

            ElseIf title.ObjectState = DomainObjectStates.Existing Then
                ' Only NoAction defaults to Modified; Cancelled, Surrendered and the other set
                ' actions are logged as they stand.
                If title.TitleAction = LogActionTypes.NoAction Then
                    title.TitleAction = LogActionTypes.Modified
                End If
                savedResult = _provider.Update(title)
                Me.WriteToLog(title)
            End If

            Return savedResult

        End Function

        ''' <summary>
        ''' Cancels changes made on a title
        ''' </summary>
        ''' <param name="title">The title to cancel changes for (ByRef)</param>
        ''' <remarks></remarks>
        Sub CancelChanges(ByRef title As Title)
            _provider.CancelChanges(title)
        End Sub

        ''' <summary>
        ''' Gets a list of titles between the passed in dates.
        ''' </summary>
        ''' <param name="beginDate"></param>
        ''' <param name="endDate"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetTitleList(ByVal beginDate As Date, ByVal endDate As Date) As IEnumerable(Of Title)
            Return _provider.GetTitles(beginDate, endDate)
        End Function

        Function GetTitleList(ByVal beginNumber As String, ByVal endNumber As String) As IEnumerable(Of Title)
            Return _provider.GetTitles(beginNumber, endNumber)
        End Function

        ''' <summary>
        ''' Gets a list of canceled titles between the passed in dates.
        ''' </summary>
        ''' <param name="beginDate"></param>
        ''' <param name="endDate"></param>
        ''' <param name="transferred"></param>
        ''' <param name="duplicated"></param>
        ''' <param name="inLieuOf"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetCanceledTitleList(ByVal beginDate As Date, ByVal endDate As Date, ByVal transferred As Boolean, ByVal duplicated As Boolean, ByVal inLieuOf As Boolean, Optional ByVal auditCanTitle As Boolean = False, Optional ByVal auditChgTitle As Boolean = False) As IEnumerable(Of Title)
            Return _provider.GetCanceledTitles(beginDate, endDate, transferred, duplicated, inLieuOf, auditCanTitle, auditChgTitle)
        End Function

        ''' <summary>
        ''' Gets the most recent title in the database
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetMostRecentTitle() As Title
            Return _provider.GetMostRecentTitle()
        End Function

        ''' <summary>
        ''' Gets the last title this user did.
        ''' </summary>
        ''' <param name="userId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetMostRecentTitle(ByVal userId As Integer) As Title
            Return _provider.GetMostRecentTitle(userId)
        End Function

        ''' <summary>
        ''' Return a set of titles based on given search criteria.
        ''' </summary>
        ''' <param name="criteria">The criteria to find titles by</param>
        ''' <returns>IEnumerable(Of Title)</returns>
        ''' <remarks></remarks>
        Function SearchTitles(ByVal criteria As TitleCriteria) As IEnumerable(Of Title)
            Return _provider.SearchTitles(criteria)
        End Function

        ''' <summary>
        ''' Gets the most recent liens with this user ID
        ''' </summary>
        ''' <param name="userId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetMostRecentLiens(ByVal userId As Integer) As IEnumerable(Of TitleLien)
            Return _provider.GetMostRecentLiens(userId)
        End Function

        ''' <summary>
        ''' Gets the latest title number
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetNextTitleNumber() As String

            ' Builds the number from the AutoNumberFormat option's [countynumber] and [inc] tags.
            ' Every call advances the stored counter by one, even if the number is never saved;
            ' with NextAutoNumber at 345, this call uses 345 and stores 346.
            Dim countyNumber As Integer = 0
            Dim nextAutoNumber As Integer = 0
            Dim titleNumber As String = String.Empty

            countyNumber = GetValueFromOptions(Of Integer)("county_number")
            titleNumber = GetValueFromOptions(Options.Keys.AutoNumberFormat)
            ' An empty format falls back to the counter alone.
            If String.IsNullOrWhiteSpace(titleNumber) Then titleNumber = "[inc]"
            nextAutoNumber = GetValueFromOptions(Of Integer)(Options.Keys.NextAutoNumber)
            If String.IsNullOrWhiteSpace(titleNumber) Then nextAutoNumber = 1

            titleNumber.ReplaceTags("[countynumber]", countyNumber)
            titleNumber.ReplaceTags("[inc]", nextAutoNumber)

            'Increment nextautonumber and resave options.
            ChangeOptionsValue(nextAutoNumber + 1, Options.Keys.NextAutoNumber)

            Return titleNumber
        End Function

        ''' <summary>
        ''' Creates a new, exact copy of the title passed in.
        ''' </summary>
        ''' <param name="original"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function CloneTitle(ByVal original As Title) As Title
            ' A shallow copy: instance fields are copied by reference, so reference-typed field
            ' values are shared with the original. Private fields declared on base classes are not
            ' returned by GetFields and keep their New Title values.
            Dim cloneResult As New Title

            Dim titleFields() As System.Reflection.FieldInfo = original.GetType().GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
            For Each field As System.Reflection.FieldInfo In titleFields
                Dim value As Object = field.GetValue(original)
                field.SetValue(cloneResult, value)
            Next

            ' ID 0 and state New make Save insert the copy as a separate row instead of updating
            ' the original.
            cloneResult.ID = 0
            cloneResult.ObjectState = DomainObjectStates.New

            Return cloneResult
        End Function


        ''' <summary>
        ''' Detaches this title from its ObjectContext
        ''' </summary>
        ''' <param name="title"></param>
        ''' <remarks></remarks>
        Sub Detach(ByVal title As Title)
            _provider.Detach(title)
        End Sub

        ''' <summary>
        ''' Ensures the corresponding record is deleted from the DB
        ''' </summary>
        ''' <param name="lien"></param>
        ''' <remarks></remarks>
        Sub DeleteLien(ByVal lien As TitleLien)
            _provider.DeleteLien(lien)
        End Sub

        ''' <summary>
        ''' Creates a new title mimicing an InLieuOf title of the passed in title.
        ''' </summary>
        ''' <param name="orig"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateInLieuOf(ByVal orig As Title) As Title
            ' The result is not saved here; Save inserts it and gives it a new number.
            Dim clone As Title = Me.CloneTitle(orig)
            With clone
                .InLieuOfNumber = orig.Number
                .DuplicateNumber = ""
                .GUIComments = String.Format("IN LIEU OF TITLE #{0}", orig.Number)
                .IssueDate = Now 'Must be valid before saving (calculate docfee)
                .State = "WY"
                .ReturnToName = ""
                .ReturnToAddress1 = ""
                .ReturnToAddress2 = ""
                .ReturnToAddress3 = ""
                .ReturnToCity = ""
                .ReturnToState = ""
                .ReturnToZip = ""
                .ReturnDate = Nothing
                .ReturnedByMail = False
                .ReturnedInPerson = False
                .ReturnToPhone = ""
                ' PriorTitleNumber and InLieuOfNumber both point back to the original, and
                ' DuplicateNumber is cleared.
                .PriorTitleNumber = orig.Number
                ' Placeholder that Save replaces with the next auto number.
                .Number = "< - auto - >"
                ' Set here so Save keeps InLieuOf instead of defaulting to Created; the log title
                ' still reads Created.
                .TitleAction = LogActionTypes.InLieuOf
                .NoCharge = False
                ' Zeroed so the copy does not refer to the original's document and receipt.
                .DocID = 0
                .ReceiptID = 0
                .InspectionType = ""
                .VinInspect = False

                ' Make and body values go through the provider's validation before the copy is
                ' used.
                .Make1 = Me._provider.ValidatedMake(.Make1)
                .Make2 = Me._provider.ValidatedMake(.Make2)
                .Body = Me._provider.ValidatedBody(.Body)
            End With

            ' Liens are read from the database by orig.ID, so only rows stored under that ID are
            ' found; unsaved lien changes on orig are not seen.
            Dim cx As New TitlesEntities(DataManager.ConnectionString)
            ' Only unreleased liens carry over; released ones stay with the original.
            Dim origLiens As List(Of TitleLien) = (From tl As TitleLien In cx.TitleLiens
                                                  Where tl.TitleID = orig.ID _
                                                  And tl.Released = False).ToList
            cx.Dispose()

            'The reason this is here instead of on the save of the in lieu of is because if its delayed its never saved
            'on the in lieu of partial page removal is done
            For Each iLien As TitleLien In origLiens
                Dim clonedLien As TitleLien = LiensProvider.CloneLien(iLien)
                ' A null page count is stored as 0 on the copy.
                If clonedLien.Pages Is Nothing Then clonedLien.Pages = 0
                ' Copied liens are flagged as copies, and their documents are not recreated.
                clonedLien.CopiedLien = True
                clonedLien.RecreateDocument = False
                clone.TitleLiens.Add(clonedLien)
            Next

            Return clone
        End Function


        ''' <summary>
        ''' Creates a new title mimicing a Transfer title of the passed in title.
        ''' </summary>
        ''' <param name="orig"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateTransfer(ByVal orig As Title) As Title
            ' Unlike in-lieu-of and duplicate, no liens are copied to a transfer.
            Dim clone As Title = Me.CloneTitle(orig)
            With clone
                .SalesTaxNumber = ""
                .IssueDate = Now 'Must be valid before saving (calculate docfee)
                .PurchaseDate = Nothing
                .DuplicateNumber = ""
                .InLieuOfNumber = ""
                .GUIComments = String.Format("TITLE TRANSFERRED FROM {0}", orig.Number)
                .Comments1 = ""
                .Comments2 = ""
                .Comments3 = ""
                .PhoneNumber = ""
                ' Unless the option is exactly "no", the previous owner becomes the seller; any
                ' other value, including empty, copies the owner.
                If GetValueFromOptions(Options.Keys.TransferOwnerAsSeller) <> "no" Then
                    .SellerName = .OwnerName
                    .SellerName2 = .OwnerName2
                    .SellerAddress1 = .OwnerAddress1
                    .SellerAddress2 = .OwnerAddress2
                    .SellerCity = .OwnerCity
                    .SellerState = .OwnerState
                    .SellerZip = .OwnerZip
                Else
                    .SellerName = ""
                    .SellerName2 = ""
                    .SellerAddress1 = ""
                    .SellerAddress2 = ""
                    .SellerCity = ""
                    .SellerState = ""
                    .SellerZip = ""
                End If
                ' Owner fields are cleared only after the seller block, which reads them.
                .OwnerName = ""
                .OwnerName2 = ""
                .OwnerAddress1 = ""
                .OwnerAddress2 = ""
                .OwnerCity = ""
                .OwnerState = ""
                .OwnerZip = ""
                .PriorTitleNumber = orig.Number
                .Number = "< - auto - >"
                .State = "WY"
                .JTWROS = False
                ' The odometer reading is cleared only for Regular titles; the flag below is
                ' cleared for every type.
                If orig.TitleType = TitleTypes.Regular Then
                    .OdometerRead = Nothing
                End If
                .OdometerFlag = String.Empty
                .VinInspect = False
                .InspectionType = ""
                .IsNew = False
                .TitleAction = LogActionTypes.Transferred
                .ReturnDate = Nothing
                .ReturnedByMail = False
                .ReturnedInPerson = False
                .ReturnToPhone = ""
                .ReturnToAddress1 = ""
                .ReturnToAddress2 = ""
                .ReturnToCity = ""
                .ReturnToName = ""
                .ReturnToState = ""
                .ReturnToZip = ""
                .NoCharge = False
                .DocID = 0
                .ReceiptID = 0
                .Trust1 = ""
                .Trust2 = ""
                .Trust3 = ""
                .Trust4 = ""
                .Make1 = Me._provider.ValidatedMake(.Make1)
                .Make2 = Me._provider.ValidatedMake(.Make2)
                .Body = Me._provider.ValidatedBody(.Body)
            End With

            Return clone
        End Function

        ''' <summary>
        ''' Creates a new title mimicing a Duplicate of the passed in title.
        ''' </summary>
        ''' <param name="orig"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateDuplicate(ByVal orig As Title) As Title
            Dim clone As Title = Me.CloneTitle(orig)
            With clone
                ' DuplicateNumber points at the original and InLieuOfNumber is cleared, the
                ' reverse of CreateInLieuOf.
                .DuplicateNumber = orig.Number
                .VinInspect = False
                .InspectionType = ""
                .InLieuOfNumber = ""
                .ReturnToName = ""
                .ReturnToAddress1 = ""
                .ReturnToAddress2 = ""
                .ReturnToAddress3 = ""
                .ReturnToCity = ""
                .ReturnToState = ""
                .ReturnToZip = ""
                .ReturnDate = Nothing
                .ReturnedByMail = False
                .ReturnedInPerson = False
                .ReturnToPhone = ""
                .GUIComments = String.Format("TITLE DUPLICATED FROM {0}", orig.Number)
                .PriorTitleNumber = orig.Number
                .IssueDate = Now 'Must be valid before saving (calculate docfee)
                .Number = "< - auto - >"
                .State = "WY"
                .TitleAction = LogActionTypes.Duplicated
                .NoCharge = False
                .DocID = 0
                .ReceiptID = 0

                .Make1 = Me._provider.ValidatedMake(.Make1)
                .Make2 = Me._provider.ValidatedMake(.Make2)
                .Body = Me._provider.ValidatedBody(.Body)
            End With

            ' As in CreateInLieuOf, only unreleased liens stored under orig.ID are copied.
            Dim cx As New TitlesEntities(DataManager.ConnectionString)
            Dim origLiens As List(Of TitleLien) = (From tl As TitleLien In cx.TitleLiens
                                                  Where tl.TitleID = orig.ID _
                                                  And tl.Released = False).ToList
            cx.Dispose()

            'The reason this is here instead of on the save of the in lieu of is because if its delayed its never saved
            'on the in lieu of partial page removal is done
            For Each iLien As TitleLien In origLiens
                Dim clonedLien As TitleLien = LiensProvider.CloneLien(iLien)
                If clonedLien.Pages Is Nothing Then clonedLien.Pages = 0
                clonedLien.CopiedLien = True
                clonedLien.RecreateDocument = False
                clone.TitleLiens.Add(clonedLien)
            Next

            Return clone
        End Function

        ''' <summary>
        ''' Cancels the title.
        ''' </summary>
        ''' <param name="title">The title to cancel (ByRef)</param>
        ''' <param name="cancelDate">The date the title was cancelled</param>
        ''' <param name="reason">The reason its being cancelled.</param>
        ''' <remarks></remarks>
        Public Sub CancelTitle(ByRef title As Title, ByVal cancelDate As Date, ByVal reason As String)
            ' Only sets fields; nothing is written until Save, which keeps Cancelled as the logged
            ' action.
            With title
                .Cancelled = True
                .CancelledDateTime = cancelDate
                .CancelledDescription = reason
                .TitleAction = LogActionTypes.Cancelled
            End With
        End Sub

        ''' <summary>
        ''' Surrenders the title.
        ''' </summary>
        ''' <param name="title">The title to cancel (ByRef)</param>
        ''' <param name="surrenderDate">The date the title was cancelled</param>
        ''' <param name="reason">The reason its being cancelled.</param>
        ''' <remarks></remarks>
        Public Sub SurrenderTitle(ByRef title As Title, ByVal surrenderDate As Date, ByVal reason As String)
            ' Only sets fields; Save logs Surrendered. Cancellation fields are not touched.
            With title
                .Surrendered = True
                .SurrenderDateTime = surrenderDate
                .SurrenderReason = reason
                .TitleAction = LogActionTypes.Surrendered
            End With
        End Sub
        ''' <summary>
        ''' Undone the Cancelation
        ''' </summary>
        ''' <param name="title">The title to cancel (ByRef)</param>
        ''' <remarks></remarks>
        Public Sub ReactivateTitle(ByRef title As Title)
            ' Clears only the cancellation fields; a surrender stays as it is.
            With title
                .Cancelled = False
                .CancelledDateTime = Nothing
                .CancelledDescription = ""
                .TitleAction = LogActionTypes.ReActivated
            End With
        End Sub

        ''' <summary>
        ''' Undone the Surrender
        ''' </summary>
        ''' <param name="title">The title to opted out (ByRef)</param>
        ''' <remarks></remarks>
        Public Sub UndoSurrender(ByRef title As Title)
            ' Clears only the surrender fields; a cancellation stays as it is.
            With title
                .Surrendered = False
                .SurrenderDateTime = Nothing
                .SurrenderReason = ""
                .TitleAction = LogActionTypes.UndoSurrender
            End With
        End Sub

        ''' <summary>
        ''' Gets the current machine name.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMachineName() As String
            Dim machineName As String
            Try
                ' In a Remote Desktop session CLIENTNAME holds the client computer's name;
                ' "Console" means a local session, so the machine's own name is used.
                machineName = System.Environment.GetEnvironmentVariable("CLIENTNAME")
                If machineName = "Console" Then
                    machineName = ""
                End If
            Catch ex As Exception
                machineName = ""
            End Try
            ' In VB, Nothing compares equal to "", so an unset CLIENTNAME also falls back to
            ' MachineName.
            If machineName = "" Then machineName = Environment.MachineName
            Return machineName
        End Function

        ''' <summary>
        ''' Creates a new TitlesEventLog on the title and saves it to the db.
        ''' </summary>
        ''' <param name="title"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function WriteToLog(ByRef title As Title) As Boolean
            ' Builds one log row from the title's current action and saves it through the SQL
            ' provider.
            Dim e As New TitlesEventLog()
            e.ActionType = title.TitleAction.ToString()
            e.Details = title.GetEventDescription()
            e.EntryDateTime = DateTime.Now
            e.EventDateTime = DateTime.Now
            e.Title = GetActionTitle(title.TitleAction)
            ' Takes title.ID as it stands when called; Save calls this right after Add or Update.
            e.TitleID = title.ID
            ' Needs a current user, since its UserID is read here.
            e.UserID = EventManager.CurrentUser.UserID
            e.Workstation = GetMachineName()
            ' Reset before the write, so the action is cleared even when the log write fails.
            title.TitleAction = LogActionTypes.NoAction
            Return Me._provider.WriteToLog(e)
        End Function

        ''' <summary>
        ''' Transferred, InLieuOf and Duplicated all log as Created; the exact kind remains in
        ''' ActionType. NoAction logs as Unknown, and other values use the enum name.
        ''' </summary>
        Private Shared Function GetActionTitle(ByVal titleAction As LogActionTypes) As String
            Select Case titleAction
                Case LogActionTypes.ReActivated
                    Return "Re-Activated"
                Case LogActionTypes.Unknown
                    Return "Unknown"
                Case LogActionTypes.Created, LogActionTypes.Transferred, LogActionTypes.InLieuOf, LogActionTypes.Duplicated
                    Return "Created"
                Case LogActionTypes.Modified
                    Return "Modified"
                Case LogActionTypes.Cancelled
                    Return "Cancelled"
                Case LogActionTypes.Surrendered
                    Return "Surrendered"
                Case LogActionTypes.UndoSurrender
                    Return "Undo Surrender"
                Case LogActionTypes.NoAction
                    Return "Unknown"
                Case Else
                    Return titleAction.ToString
            End Select

        End Function
    End Class
End Namespace
