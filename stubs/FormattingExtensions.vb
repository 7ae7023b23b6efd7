' Stands in for the outside Utilities library, which can't be had: the tag replacement that
' TitlesProvider.GetNextTitleNumber calls.
Imports System.Runtime.CompilerServices

Namespace Utilities.Extensions
    Public Module FormattingExtensions

        ''' <summary>
        ''' Replaces every occurrence of tag in source itself with the value's text.
        ''' </summary>
        <Extension()>
        Public Sub ReplaceTags(ByRef source As String, ByVal tag As String, ByVal value As Object)
            source = source.Replace(tag, Convert.ToString(value))
        End Sub
    End Module
End Namespace
