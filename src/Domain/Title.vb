Namespace ZENRATOR.Titles.Domain
''' <summary>
''' The members of a Title that are not stored.
''' </summary>
Partial Public Class Title

    ''' <summary>
    ''' New until the title has been read or added, that is until it has an ID.
    ''' </summary>
    Public Property ObjectState As DomainObjectStates
        Get
            ' Reports Existing for a title still marked New once it has a nonzero ID. A title
            ' built with ID 0 reads New, and if the store then gives it ID 57 it reads Existing
            ' without the field being set. Old or Existing, once set, are returned whatever the
            ' ID.
            If _objectState = DomainObjectStates.New AndAlso ID <> 0 Then Return DomainObjectStates.Existing
            Return _objectState
        End Get
        Set(ByVal value As DomainObjectStates)
            _objectState = value
        End Set
    End Property
    Private _objectState As DomainObjectStates = DomainObjectStates.New

    Public Property TitleAction As LogActionTypes = LogActionTypes.NoAction

    Public Property OdometerFlagName As String

    Public ReadOnly Property TitleType As TitleTypes
        Get
            ' The match is exact on the whole stored code: "V" gives Vessel, while "R " with a
            ' trailing space, an empty code or Nothing all fall through to Unknown.
            Select Case TypeCode
                Case "R" : Return TitleTypes.Regular
                Case "V" : Return TitleTypes.Vessel
                Case "M" : Return TitleTypes.MobileHome
                Case Else : Return TitleTypes.Unknown
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The title's liens, loaded from TitleLiens on first read.
    ''' </summary>
    Public ReadOnly Property Liens As List(Of TitleLien)
        Get
            If _liens Is Nothing Then
                ' Detached and Added titles are not loaded from the store; for them the list holds
                ' only the liens already in the collection in memory.
                If Not TitleLiens.IsLoaded AndAlso EntityState <> EntityState.Detached AndAlso EntityState <> EntityState.Added Then TitleLiens.Load()
                ' The copy is made once and kept, so liens added to or removed from TitleLiens
                ' after the first read do not show in Liens.
                _liens = TitleLiens.ToList()
            End If
            Return _liens
        End Get
    End Property
    Private _liens As List(Of TitleLien)

    Public Function GetEventDescription() As String
        ' With TitleAction Cancelled and Number "A100" this gives "Cancelled title A100: "
        ' followed by CancelledDescription. Only Cancelled and Surrendered add a reason after a
        ' colon.
        Dim description As String = String.Format("{0} title {1}", TitleAction, Number)
        If TitleAction = LogActionTypes.Cancelled Then description &= ": " & CancelledDescription
        If TitleAction = LogActionTypes.Surrendered Then description &= ": " & SurrenderReason
        Return description
    End Function

End Class

Public Enum DomainObjectStates
    [New]
    Old
    Existing
End Enum

Public Enum LogActionTypes
    NoAction
    Created
    Modified
    Cancelled
    Surrendered
    ReActivated
    UndoSurrender
    Transferred
    Duplicated
    InLieuOf
    Unknown
End Enum

Public Enum TitleTypes
    Regular
    Vessel
    MobileHome
    Unknown
End Enum
End Namespace
