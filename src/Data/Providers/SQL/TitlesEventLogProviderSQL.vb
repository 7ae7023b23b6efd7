' Holds an entity context opened from DataManager.ConnectionString; the class defines no
' operations.
Imports ZENRATOR.Titles.Domain
Imports ZENRATOR.Data.BaseClasses

namespace ZENRATOR.Titles.Data.Providers.SQL
    Public Class TitlesEventLogProviderSQL

        Private _data As New TitlesEntities(DataManager.ConnectionString)

    End Class
End Namespace
