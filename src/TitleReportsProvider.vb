' Loads a single title by its ID through a newly created repository, and gives report design an
' empty, Title-typed list as its data source.
Imports ZENRATOR.Titles.Data.Repository
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles
    Public Class TitleReportsProvider

        Public Function GetTitle(titleID As Integer) As Title
            ' A new repository is built on every call, so nothing is kept between lookups.
            Return (New Data.Repository).Titles.GetByID(titleID)
        End Function

        Public Function GetDesignerDataSource() As IEnumerable
            Return New List(Of Title)
        End Function

    End Class
End Namespace
