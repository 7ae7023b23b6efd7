' Provides string helpers that fit values into fixed-width export columns, by cutting from the
' left or right end or by turning Nothing into an empty string.
Namespace ZENRATOR.Titles.Data.Export
Public Module ExportExtensions

    <System.Runtime.CompilerServices.Extension()> _
    Public Function LimitToLeft(ByVal source As String, ByVal length As Integer) As String
        ' Appending String.Empty turns Nothing into an empty string, so Length never throws, and a
        ' string at or under the limit comes back unchanged.
        Dim fixedSource = source & String.Empty
        If fixedSource.Length > length Then fixedSource = fixedSource.Substring(0, length)

        Return fixedSource
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function LimitToRight(ByVal source As String, ByVal length As Integer) As String
        Dim fixedSource = source & String.Empty
        ' Keeps the last characters, so "123" with length 2 gives "23".
        If fixedSource.Length > length Then fixedSource = fixedSource.Substring(fixedSource.Length - length)

        Return fixedSource
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function BlankIfNull(ByVal source As Object) As String
        If source Is Nothing Then
            Return String.Empty
        End If
        Return CStr(source)
    End Function

End Module
End Namespace
