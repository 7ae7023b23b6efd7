' Holds the filter values for a title search, with text filters starting as empty strings, Year,
' IssuedBy, DateFrom and DateTo starting as Nothing, and the owner, seller and VIN filters each
' carrying its own match mode that starts as StartsWith.
Imports ZENRATOR.Titles

Namespace ZENRATOR.Titles.Data.Criteria
Public Class TitleCriteria
    Public Property Number As String = ""
    Public Property OwnerName As String = ""
    Public Property OwnerSearchType As StringSearchTypes = StringSearchTypes.StartsWith
    Public Property SellerName As String = ""
    Public Property SellerSearchType As StringSearchTypes = StringSearchTypes.StartsWith
    Public Property VIN As String = ""
    Public Property Make As String = ""
    Public Property Year As Integer? = Nothing
    Public Property DateFrom As Date? = Nothing
    Public Property SearchTitle As String = ""
    Public Property VinSearchType As StringSearchTypes = StringSearchTypes.StartsWith
    Public Property IssuedBy As Integer? = Nothing
    Public Property TypeCode As String = ""
    Public Property BodyType As String = ""
    Public Property DateTo As Date? = Nothing
End Class
End Namespace
