' Reads a state cancellation file of fixed-width lines into CancelFile records and then cancels
' the matching titles in the repository. The constructor parses the lines and filters them by
' county, and for change-title files by office state too. ProcessCancellations must run after it:
' it stamps each record with the processor's cancel type, looks up one title per record, then
' checks the records in turn. Each outcome is written back onto its record, and the report shares
' that list.
Option Explicit On
Option Strict On


Imports DocuProUtilities
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Linq
Imports System.IO
Namespace ZENRATOR.Titles.Data.Import

    Public Class CancelFileProcessor


        ''' <summary>
        ''' Starts empty, so for a cancel type the constructor does not parse, processing returns a
        ''' successful report with no records.
        ''' </summary>
        Dim _cancelFileSet As New List(Of CancelFile)

        Public Property CancelType As CancelFileType

        Public Enum CancelFileType


            CANTITLE

            ChgTitle

            REVTITLE
        End Enum

#Region " Classes "

        Public Class CancelFile
            Public Property CountyNumber As String
            Public Property TitleType As String
            Public Property TitleNumber As String
            Public Property IssueDate As String
            Public Property VinNumber As String
            Public Property ModelYear As Integer
            Public Property VehicleMake As String
            Public Property VehicleBody As String
            Public Property OdometerReading As String
            Public Property CancelState As String
            Public Property NewTitleNumber As String
            Public Property Comment As String
            Public Property CancelDate As String
            Public Property CancelReason As String
            Public Property RejectReason As String
            Public Property CancelType As CancelFileType
            Public Property OwnerName As String
            Public Property AllowCancellationWithActiveLien As Boolean
            Public Property AllowCancellationWithMismatchedMake As Boolean
            ''' <summary>
            ''' X unless CancelReason is one of the two marker strings; an unprocessed record, whose
            ''' CancelReason is empty, also yields X.
            ''' </summary>
            Public ReadOnly Property Successful As String
                Get
                    If CancelReason = "**  REJECTED  **" Or CancelReason = "** PROTECTED **" Then
                        Return ""
                    Else
                        Return "X"
                    End If
                End Get
            End Property
            Public ReadOnly Property DocuProTitleNumber As String
                Get

                    ' CancelType is set on records only in ProcessCancellations; before that it
                    ' holds CANTITLE, the enum's first member. County 05 and title 1234567 give
                    ' 05-1234567.
                    If CancelType = CancelFileType.CANTITLE Then

                        Return CountyNumber & "-" & TitleNumber
                    Else
                        Return TitleNumber
                    End If
                End Get
            End Property
            Public ReadOnly Property FormatCancelDate As String
                Get
                    ' An unparseable date comes back unchanged, and that may be Nothing when the
                    ' parser stored no date.
                    If IsDate(CancelDate) Then
                        Return CDate(CancelDate).ToShortDateString
                    End If
                    Return CancelDate

                End Get
            End Property

        End Class


        Public Class CancelReport

            Public Property CancelFiles As New List(Of CancelFile)
            Public Property Success As Boolean
            Public Property ErrorMessage As String
            ''' <summary>
            ''' One-based position of the record being processed within the filtered list, not its
            ''' line number in the file.
            ''' </summary>
            Public Property CurrentLine As Integer = 1
            Public Property CancelType As CancelFileType

        End Class

#End Region

        Sub New(ByVal filePath As String, countyNumber As String, allowCancelWithActiveLien As Boolean, allowCancellationWithMismatchedMake As Boolean, Optional cancelFile As CancelFileType = CancelFileType.CANTITLE)




            Me.CancelType = cancelFile

            Select Case CancelType


                Case CancelFileProcessor.CancelFileType.CANTITLE

                    ' Every kept line needs at least 147 characters and a number at zero-based
                    ' positions 44 to 47, otherwise Substring or CInt throws out of the
                    ' constructor.
                    Dim records = File.ReadAllLines(filePath)


                    _cancelFileSet = (From line In records Where Left(line, 2) = countyNumber Select New CancelFile With {.CountyNumber = line.Substring(0, 2), .TitleType = line.Substring(2, 1), .TitleNumber = line.Substring(3, 7).Trim, .IssueDate = If(IsDate(line.Substring(12, 10)), line.Substring(12, 10), Nothing), .VinNumber = line.Substring(22, 17).Trim, .ModelYear = CInt(line.Substring(44, 4)), .VehicleMake = line.Substring(48, 5).Trim, .VehicleBody = line.Substring(53, 5).Trim, .OdometerReading = line.Substring(58, 7).Trim, .CancelState = line.Substring(68, 2), .NewTitleNumber = line.Substring(70, 17).Trim, .CancelDate = If(IsDate(line.Substring(137, 10)), line.Substring(137, 10), Nothing), .CancelReason = "", .RejectReason = "", .AllowCancellationWithActiveLien = allowCancelWithActiveLien, .AllowCancellationWithMismatchedMake = allowCancellationWithMismatchedMake}).ToList


                Case CancelFileProcessor.CancelFileType.ChgTitle

                    Dim stateNumber As String = Utilities.Repository.Options.GetValueFromOptions(Of String)("office_state")
                    Dim records = File.ReadAllLines(filePath)


                    ' Mid is one-based, so Mid(line, 3, 2) is the pair at Substring(2, 2), the
                    ' county right after the state. TitleNumber takes the 17 characters after the
                    ' state, which start with that county. Lines need at least 84 characters.
                    ' CancelDate is the time of reading.
                    _cancelFileSet = (From line In records Where Left(line, 2) = stateNumber And Mid(line, 3, 2) = countyNumber Select New CancelFile With {.CountyNumber = line.Substring(19, 2), .CancelState = line.Substring(0, 2), .NewTitleNumber = line.Substring(22, 7).Trim, .TitleNumber = line.Substring(2, 17).Trim, .TitleType = line.Substring(21, 1), .IssueDate = If(IsDate(line.Substring(31, 10)), line.Substring(31, 10), Nothing), .VinNumber = line.Substring(41, 17).Trim, .ModelYear = CInt(line.Substring(63, 4).Trim), .VehicleMake = line.Substring(67, 5).Trim, .VehicleBody = line.Substring(72, 5).Trim, .OdometerReading = line.Substring(77, 7).Trim, .CancelDate = CStr(Now()), .CancelReason = "", .RejectReason = "", .AllowCancellationWithActiveLien = allowCancelWithActiveLien, .AllowCancellationWithMismatchedMake = allowCancellationWithMismatchedMake}).ToList

                Case CancelFileProcessor.CancelFileType.REVTITLE

            End Select


        End Sub

        ''' <summary>
        ''' Cancels the stored title of each record, on the record's cancel date, unless the record
        ''' is rejected or its VIN is protected. The report holds every record; where one throws,
        ''' Success is False and CurrentLine names it.
        ''' </summary>
        Public Function ProcessCancellations() As CancelReport
            Dim report As New CancelReport With {.CancelType = CancelType, .CancelFiles = _cancelFileSet, .Success = True}
            Dim repository = DataManager.GetRepository()
            For Each record In _cancelFileSet
                ' Must precede the lookup below, since DocuProTitleNumber depends on CancelType to
                ' decide whether to prefix the county.
                record.CancelType = CancelType
            Next
            ' Runs before the Try, so a failing search throws to the caller instead of being
            ' recorded; FirstOrDefault gives Nothing when no title matches.
            Dim joined = (From record In _cancelFileSet
                          Select New JoinedToFile With {.cancelled = record,
                              .matchingTitle = repository.Titles.SearchTitles(New Criteria.TitleCriteria With {.Number = record.DocuProTitleNumber}).FirstOrDefault()}).ToList()
            Try
                For line = 1 To joined.Count
                    report.CurrentLine = line
                    Dim record = joined(line - 1).cancelled
                    Dim title = joined(line - 1).matchingTitle
                    ' Fetched for every record, but checked last, so a protected VIN on a title
                    ' that is also rejected is reported as REJECTED.
                    Dim protectedReason As String = repository.ProtectedVinProvider.GetReason(record.VinNumber)
                    If title Is Nothing Then
                        record.CancelReason = "**  REJECTED  **"
                        record.RejectReason = "No title has the number " & record.DocuProTitleNumber
                    ElseIf Not record.AllowCancellationWithActiveLien AndAlso title.Liens.Any(Function(l) Not l.Released.GetValueOrDefault()) Then
                        record.CancelReason = "**  REJECTED  **"
                        record.RejectReason = "The title has an active lien"
                    ElseIf Not record.AllowCancellationWithMismatchedMake AndAlso record.VehicleMake <> title.Make1 Then
                        record.CancelReason = "**  REJECTED  **"
                        record.RejectReason = "The make " & record.VehicleMake & " differs from the title's " & title.Make1
                    ElseIf protectedReason <> "" Then
                        record.CancelReason = "** PROTECTED **"
                        record.RejectReason = protectedReason
                    Else
                        ' For change-title files CancelDate was set to the time of reading, so the
                        ' title is cancelled as of then.
                        Dim cancelDate As Date = If(IsDate(record.CancelDate), CDate(record.CancelDate), Now)
                        Dim description As String = "CANCELLED BY STATE FILE (" & CancelType.ToString() & ")"
                        ' Each title is saved as soon as it is cancelled, so titles handled before
                        ' a failing record stay cancelled.
                        repository.Titles.CancelTitle(title, cancelDate, description)
                        repository.Titles.Save(title)
                        ' The description matches neither marker, so Successful reports X.
                        record.CancelReason = description
                    End If
                Next
            Catch ex As Exception
                ' The loop stops here; CurrentLine still names the failing record, and later
                ' records keep an empty CancelReason.
                report.Success = False
                report.ErrorMessage = ex.Message
            End Try
            Return report
        End Function

        ''' <summary>
        ''' Pairs a parsed record with the title its number found, or Nothing.
        ''' </summary>
        Public Class JoinedToFile

            Public Property matchingTitle As Domain.Title
            Public Property cancelled As CancelFile

        End Class

    End Class

End Namespace
