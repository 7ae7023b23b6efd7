' Passes lien reads and writes, term-and-release steps, and lookups by title or user through to
' the LiensProviderSQL it creates, and copies liens locally with CloneLien.
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Titles.Data.Providers.SQL


Namespace ZENRATOR.Titles.Data.Providers
Public Class LiensProvider

    Private _provider As LiensProviderSQL

    Public Sub New()
        _provider = New LiensProviderSQL()
    End Sub

    Public Function GetByID(ByVal lienID As Integer) As TitleLien
        Return _provider.GetByID(lienID)
    End Function

    Public Sub AddNew(ByVal lien As TitleLien)
        _provider.Add(lien)
    End Sub

    Public Sub Update(ByVal lien As TitleLien)
        _provider.Update(lien)
    End Sub

    Public Sub Delete(ByVal lien As TitleLien)
        _provider.Delete(lien)
    End Sub

    Public Function GetTitleLiens(ByVal titleID As Integer) As IEnumerable(Of TitleLien)
        Return _provider.GetTitleLiens(titleID)
    End Function

    ''' <summary>
    ''' Copies every instance field, public and non-public, from the original to a new TitleLien by
    ''' reflection, so reference-type fields end up shared by both objects; original must not be
    ''' Nothing.
    ''' </summary>
    Public Shared Function CloneLien(ByVal original As TitleLien) As TitleLien
        Dim newLien As New TitleLien
        Dim fields = original.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        For Each field In fields
            Dim val = field.GetValue(original)
            field.SetValue(newLien, val)
        Next
        ' The copy keeps all other values but gets ID 0, so it no longer carries the original's
        ' key.
        newLien.ID = 0
        Return newLien
    End Function

    Public Function GetMostRecentLien(ByVal userId As Integer) As TitleLien
        Return _provider.GetMostRecentLien(userId)
    End Function

    Public Sub DoTermAndRelease(ByVal lienId As Integer, ByVal releaseDate As Date, ByVal termDocID As Integer)
        _provider.DoTermAndRelease(lienId, releaseDate, termDocID)
    End Sub

    Public Sub UndoTermAndRelease(ByVal lienId As Integer)
        _provider.UndoTermAndRelease(lienId)
    End Sub

End Class
End Namespace
