' Reads and writes title brands through an Entity Framework context that each instance creates
' once and keeps for its lifetime. Queries come back as deferred LINQ queries that run later
' against that context, the lookups return Nothing when no row matches, and Add and Update save at
' once.
Imports ZENRATOR.Titles.Domain

Namespace ZENRATOR.Titles.Data.Providers.SQL
Public Class BrandsProviderSQL
    Private _data As New TitlesEntities(DataManager.ConnectionString)

    Public Function GetAllActive() As IEnumerable(Of TitleBrand)
        ' The rows come back unordered, while GetAll sorts them by name.
        Dim brands = From b In _data.TitleBrands
                    Where b.Active
        Return brands
    End Function

    Public Function GetAll() As IEnumerable(Of TitleBrand)
        Dim brands = From b In _data.TitleBrands
                    Order By b.Name
        Return brands
    End Function

    Public Function GetByCode(ByVal code As String) As TitleBrand
        Dim brand = (From b In _data.TitleBrands
                    Where b.Code = code).FirstOrDefault

        Return brand
    End Function

    Public Function getByAlpha(ByVal alpha As String) As TitleBrand
        Dim brand = (From b In _data.TitleBrands
                     Where b.Alpha = alpha).FirstOrDefault

        Return brand
    End Function

    Public Sub Add(ByVal brand As TitleBrand)
        _data.TitleBrands.AddObject(brand)
        _data.SaveChanges()
    End Sub

    Public Sub Update(ByVal brand As TitleBrand)
        If brand.EntityState = System.Data.Entity.EntityState.Detached Then
            _data.TitleBrands.Attach(brand)
            ' Marking the attached brand Modified makes SaveChanges write every column, because
            ' the context holds no original values to compare.
            _data.ObjectStateManager.ChangeObjectState(brand, EntityState.Modified)
        End If
        _data.SaveChanges()
    End Sub
End Class
End Namespace
