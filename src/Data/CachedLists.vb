' Keeps the active colors, makes and models in memory for the whole application: each getter loads
' its list from a new Repository on its first call, and every later caller gets that same list
' object until the matching Refresh method replaces it.
Imports System.Collections.Generic

Namespace ZENRATOR.Titles.Data
Public Module CachedLists

    Private _colors As List(Of Domain.TitleColor)
    Private _makes As List(Of Domain.TitleMake)
    Private _models As List(Of Domain.TitleModel)

    Public Function Colors() As List(Of Domain.TitleColor)

        If _colors Is Nothing Then _
            RefreshColors()

        Return _colors

    End Function


    Public Function Makes() As List(Of Domain.TitleMake)

        If _makes Is Nothing Then _
            RefreshMakes()

        Return _makes

    End Function

    Public Function Models() As List(Of Domain.TitleModel)

        If _models Is Nothing Then _
            RefreshModels()

        Return _models

    End Function

    ''' <summary>
    ''' Builds a new Repository and replaces the cached list outright, so lists already handed out
    ''' keep their old contents.
    ''' </summary>
    Public Sub RefreshColors()

        Dim repos As New Repository

        _colors = repos.Colors.GetAllActive.ToList

    End Sub

    Public Sub RefreshMakes()

        Dim repos As New Repository

        _makes = repos.Makes.GetAllActive.ToList

    End Sub


    Public Sub RefreshModels()

        Dim repos As New Repository

        _models = repos.Models.GetAllActive.ToList

    End Sub


End Module
End Namespace
