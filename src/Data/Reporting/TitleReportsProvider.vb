' Loads one title through a repository for reporting, drops its released liens and fills in the
' display name of its odometer flag when a code is set. It also supplies a list holding one newly
' constructed Title for report designers.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Reporting
Public Class TitleReportsProvider

#Region " Private Fields "

    Private _repo As New Repository()

#End Region

#Region " Public Properties "

    Public Function GetTitle(ByVal titleID As Integer) As Title

        Dim title As Title = _repo.Titles.GetByID(titleID)

        If title IsNot Nothing Then
            ' Liens whose Released is Nothing are kept, because GetValueOrDefault yields False for
            ' them; only liens marked True are removed.
            Dim liens As List(Of TitleLien) = title.Liens.Where(Function(l) l.Released.GetValueOrDefault() <> True).ToList()
            title.Liens.Clear()
            title.Liens.AddRange(liens)

            If Not String.IsNullOrWhiteSpace(title.OdometerFlag) Then
                Dim flag As TitleOdometerFlag = _repo.OdometerFlags.GetByCode(title.OdometerFlag)
                If flag IsNot Nothing Then title.OdometerFlagName = flag.Name
            End If
        End If

        Return title
    End Function

    Public Function GetDesignerDataSource() As IEnumerable
        Dim tlist As New List(Of Title)
        tlist.Add(New Title())
        Return tlist
    End Function


#End Region


End Class
End Namespace
