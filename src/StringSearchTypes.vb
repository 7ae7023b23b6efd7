Namespace ZENRATOR.Titles
''' <summary>
''' How a text criterion of a search matches.
''' </summary>
Public Enum StringSearchTypes
    StartsWith
    Contains
    EndsWith
    Exact
End Enum
End Namespace
