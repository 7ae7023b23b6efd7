Namespace ZENRATOR.Titles
''' <summary>
''' Who is at work. The calling program sets CurrentUser after its own sign-in; the event log
''' records its UserID.
''' </summary>
Public Module EventManager
    Public Property CurrentUser As Domain.User
End Module
End Namespace
