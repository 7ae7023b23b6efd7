' Writes titles out as a fixed-width text export for one county. GetStateExport fetches the brand
' with alpha "S" once through the repository. For each title it then chooses a brand, cuts and
' pads every field with the ExportExtensions helpers, and appends the pieces in layout order to
' one StringBuilder. When every value fits its width, each record is 450 characters plus the line
' break.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Export
Public Class Exporter

    ''' <summary>
    ''' Builds one fixed-width record per title, each ending in vbNewLine.
    ''' Widths and order make up the record layout, so changing one width shifts every later column.
    ''' </summary>
    Public Function GetStateExport(ByVal titles As IEnumerable(Of Title), ByVal countyNumber As Integer) As String
        Dim export As New System.Text.StringBuilder
        ' GetRepository throws if DataManager.InitializeConnection has not run yet.
        Dim repository = GetRepository()
        Dim sBrand = repository.Brands.getByAlpha("S")
        For Each title In titles
            ' Holds exactly one brand entry, mapping code to alpha; it is read later for the brand
            ' letter and for the two-digit brand code.
            Dim brands As New Dictionary(Of String, String)

            ' A title whose brand alpha is "X", ignoring surrounding spaces and case, is written
            ' with brand "S" instead, but only when that brand exists; otherwise the title's own
            ' code and alpha are used.
            If sBrand IsNot Nothing AndAlso title.BrandAlpha IsNot Nothing AndAlso title.BrandAlpha.Trim().ToUpper = "X" Then
                brands.Add(sBrand.Code, sBrand.Alpha)
            Else
                brands.Add(title.BrandCode.ToString(), title.BrandAlpha)
            End If


            ' Keeps the last two digits and zero-fills, so 5 becomes "05" and 123 becomes "23".
            export.Append(countyNumber.ToString().LimitToRight(2).PadLeft(2, "0"))
            export.Append("  0")
            export.Append(title.Number.LimitToRight(7).PadLeft(7, "0"))
            export.Append(title.Make1.LimitToLeft(5).PadRight(5, " "))
            export.Append(String.Format("{0:0000}", title.Year).PadRight(4, " "))
            export.Append(title.VIN.LimitToLeft(17).PadRight(17, " "))
            export.Append(title.PriorTitleNumber.LimitToLeft(17).PadRight(17, " "))
            export.Append(title.State.LimitToLeft(2).PadRight(2, " "))
            ' The issue date is split into year, month and day columns; if it is Nothing, each
            ' format yields an empty string and the padding fills all 8 columns with spaces.
            export.Append(String.Format("{0:yyyy}", title.IssueDate).PadRight(4, " "))
            export.Append(String.Format("{0:MM}", title.IssueDate).PadRight(2, " "))
            export.Append(String.Format("{0:dd}", title.IssueDate).PadRight(2, " "))
            export.Append(String.Format("{0:0000000}", title.OdometerRead).PadRight(7, " "))
            export.Append(" ")
            export.Append(title.Body.LimitToLeft(5).PadRight(5, " "))
            export.Append(title.HullType.BlankIfNull().LimitToLeft(1).PadRight(1, " "))
            export.Append(title.PropType.BlankIfNull().LimitToLeft(1).PadRight(1, " "))
            export.Append(title.EngineType.LimitToLeft(1).PadRight(1, " "))
            export.Append("  ")
            export.Append(String.Format("{0:yyyy}", title.PurchaseDate).PadRight(4, " "))
            export.Append(String.Format("{0:MM}", title.PurchaseDate).PadRight(2, " "))
            export.Append(String.Format("{0:dd}", title.PurchaseDate).PadRight(2, " "))
            export.Append(String.Format("{0:0000000}", title.FactoryPrice).PadRight(7, " "))
            ' A Nothing IsNew counts as False, so such titles are marked "U".
            export.Append(IIf(If(title.IsNew, False), "N", "U"))
            export.Append("  ")
            export.Append(String.Empty.PadLeft(17, " "))
            export.Append(String.Empty.PadLeft(8, " "))
            export.Append(title.SellerName.LimitToLeft(20).PadRight(20, " "))
            export.Append(title.SellerAddress1.LimitToLeft(20).PadRight(20, " "))
            export.Append(title.Notes1.LimitToLeft(50).PadRight(50, " "))
            export.Append(title.OdometerFlag.LimitToLeft(2).PadRight(2, " "))
            export.Append(brands.First().Value.LimitToLeft(1).PadRight(1, " "))
            export.Append(String.Format("{0:yyyyMMdd}", title.CancelledDateTime).PadRight(8, " "))
            export.Append("M")
            export.Append(title.OwnerName.LimitToLeft(50).PadRight(50, " "))
            export.Append(title.OwnerName2.LimitToLeft(50).PadRight(50, " "))
            export.Append(title.OwnerAddress1.LimitToLeft(50).PadRight(50, " "))
            export.Append(String.Format("{0} {1}  {2}", title.OwnerCity, title.OwnerState, title.OwnerZip).LimitToLeft(50).PadRight(50, " "))
            ' A string argument ignores the 00 format, so the padding does the zero-fill and key
            ' "3" becomes "03".
            export.Append(String.Format("{0:00}", brands.First().Key).PadLeft(2, "0"))
            export.Append(String.Empty.PadLeft(2, " "))
            export.Append(String.Empty.PadLeft(1, " "))
            export.Append(String.Empty.PadLeft(17, " "))
            export.Append(vbNewLine)
        Next
        Return export.ToString()
    End Function

End Class
End Namespace
