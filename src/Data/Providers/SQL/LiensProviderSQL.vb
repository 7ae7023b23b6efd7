' Loads, creates, changes, deletes and releases title liens through one context per instance.
' Reads return deferred queries or single entities tracked by that context, and every write calls
' SaveChanges straight away. DoTermAndRelease and UndoTermAndRelease load the lien by ID within
' this context and then set or clear its release fields, so the caller never has to attach
' anything.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class LiensProviderSQL
    Private _data As New TitlesEntities(DataManager.ConnectionString)

    Public Function GetByID(ByVal lienID As Integer) As TitleLien
        Dim lien = (From l In _data.TitleLiens
                   Where l.ID = lienID).FirstOrDefault

        Return lien
    End Function

    Public Function GetTitleLiens(ByVal titleID As Integer) As IEnumerable(Of TitleLien)
        Dim liens = From l In _data.TitleLiens
                Where l.TitleID = titleID

        Return liens
    End Function

    Public Sub Add(ByVal lien As TitleLien)
        _data.TitleLiens.AddObject(lien)
        _data.SaveChanges()
    End Sub

    Public Sub Update(ByVal lien As TitleLien)
        ' A lien this context tracks is saved as it stands; a detached one is attached as changed.
        If lien.EntityState = EntityState.Detached Then
            _data.TitleLiens.Attach(lien)
            ' Flagging the lien Modified makes SaveChanges write every column, not only the ones
            ' that changed.
            _data.ObjectStateManager.ChangeObjectState(lien, EntityState.Modified)
        End If
        _data.SaveChanges()
    End Sub

    Public Sub Delete(ByVal lien As TitleLien)
        ' DeleteObject needs a lien that this context tracks, such as one returned by GetByID on
        ' the same instance.
        _data.TitleLiens.DeleteObject(lien)
        _data.SaveChanges()
    End Sub

    Public Function GetMostRecentLien(ByVal userId As Integer) As TitleLien
        'Get the highest lien created by this user
        Dim lien = (From l In _data.TitleLiens
                    Join t In _data.Titles On l.TitleID Equals t.ID
                    Where l.CreatedBy = userId
                    Order By l.ID Descending
                    Select l).FirstOrDefault

        Return lien
    End Function

    Public Sub DoTermAndRelease(ByVal lienId As Integer, ByVal releaseDate As DateTime, ByVal termDocID As Integer)
        Dim lien = (From tl In _data.TitleLiens
                    Where tl.ID = lienId).FirstOrDefault

        ' An unknown ID is ignored without raising an error.
        If lien IsNot Nothing Then
            lien.Released = True
            lien.ReleaseDateTime = releaseDate
            lien.TermDocID = termDocID
            _data.SaveChanges()
        End If
    End Sub

    Public Sub UndoTermAndRelease(ByVal lienId As Integer)
        Dim lien = (From tl In _data.TitleLiens
                Where tl.ID = lienId).FirstOrDefault

        If lien IsNot Nothing Then
            lien.Released = False
            lien.ReleaseDateTime = Nothing
            lien.TermDocID = Nothing
            _data.SaveChanges()
        End If
    End Sub
End Class
End Namespace
