Option Strict On
Option Explicit On

Imports System
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses

Namespace ZENRATOR.Titles.Domain
Public Class TitlesEntities
    Inherits ObjectContext
#Region "Contexts"

    ''' <summary>
    ''' Initializes a new TitlesEntities object.
    ''' </summary>
    Public Sub New()
        MyBase.New("name=TitlesEntities", "TitlesEntities")
    End Sub

    ''' <summary>
    ''' Initializes a new TitlesEntities object.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "TitlesEntities")
    End Sub

    ''' <summary>
    ''' Initializes a new TitlesEntities object.
    ''' </summary>
    Public Sub New(ByVal connection As EntityClient.EntityConnection)
        MyBase.New(connection, "TitlesEntities")
    End Sub

#End Region
#Region "ObjectSet Properties"

'''<summary>
''' There are no comments for TitleBodyTypes in the schema.
'''</summary>
Public ReadOnly Property TitleBodyTypes() As ObjectSet(Of TitleBodyType)
    Get
        If (Me._TitleBodyTypes Is Nothing) Then
            Me._TitleBodyTypes = MyBase.CreateObjectSet(Of TitleBodyType)("TitleBodyTypes")
        End If
        Return Me._TitleBodyTypes
    End Get
End Property
Private _TitleBodyTypes As ObjectSet(Of TitleBodyType)

'''<summary>
''' There are no comments for TitleBrands in the schema.
'''</summary>
Public ReadOnly Property TitleBrands() As ObjectSet(Of TitleBrand)
    Get
        If (Me._TitleBrands Is Nothing) Then
            Me._TitleBrands = MyBase.CreateObjectSet(Of TitleBrand)("TitleBrands")
        End If
        Return Me._TitleBrands
    End Get
End Property
Private _TitleBrands As ObjectSet(Of TitleBrand)

'''<summary>
''' There are no comments for TitleColors in the schema.
'''</summary>
Public ReadOnly Property TitleColors() As ObjectSet(Of TitleColor)
    Get
        If (Me._TitleColors Is Nothing) Then
            Me._TitleColors = MyBase.CreateObjectSet(Of TitleColor)("TitleColors")
        End If
        Return Me._TitleColors
    End Get
End Property
Private _TitleColors As ObjectSet(Of TitleColor)

'''<summary>
''' There are no comments for TitleLiens in the schema.
'''</summary>
Public ReadOnly Property TitleLiens() As ObjectSet(Of TitleLien)
    Get
        If (Me._TitleLiens Is Nothing) Then
            Me._TitleLiens = MyBase.CreateObjectSet(Of TitleLien)("TitleLiens")
        End If
        Return Me._TitleLiens
    End Get
End Property
Private _TitleLiens As ObjectSet(Of TitleLien)

'''<summary>
''' There are no comments for TitleMakes in the schema.
'''</summary>
Public ReadOnly Property TitleMakes() As ObjectSet(Of TitleMake)
    Get
        If (Me._TitleMakes Is Nothing) Then
            Me._TitleMakes = MyBase.CreateObjectSet(Of TitleMake)("TitleMakes")
        End If
        Return Me._TitleMakes
    End Get
End Property
Private _TitleMakes As ObjectSet(Of TitleMake)

'''<summary>
''' There are no comments for TitleModels in the schema.
'''</summary>
Public ReadOnly Property TitleModels() As ObjectSet(Of TitleModel)
    Get
        If (Me._TitleModels Is Nothing) Then
            Me._TitleModels = MyBase.CreateObjectSet(Of TitleModel)("TitleModels")
        End If
        Return Me._TitleModels
    End Get
End Property
Private _TitleModels As ObjectSet(Of TitleModel)

'''<summary>
''' There are no comments for TitleOdometerFlags in the schema.
'''</summary>
Public ReadOnly Property TitleOdometerFlags() As ObjectSet(Of TitleOdometerFlag)
    Get
        If (Me._TitleOdometerFlags Is Nothing) Then
            Me._TitleOdometerFlags = MyBase.CreateObjectSet(Of TitleOdometerFlag)("TitleOdometerFlags")
        End If
        Return Me._TitleOdometerFlags
    End Get
End Property
Private _TitleOdometerFlags As ObjectSet(Of TitleOdometerFlag)

'''<summary>
''' There are no comments for Titles in the schema.
'''</summary>
Public ReadOnly Property Titles() As ObjectSet(Of Title)
    Get
        If (Me._Titles Is Nothing) Then
            Me._Titles = MyBase.CreateObjectSet(Of Title)("Titles")
        End If
        Return Me._Titles
    End Get
End Property
Private _Titles As ObjectSet(Of Title)

'''<summary>
''' There are no comments for Documents in the schema.
'''</summary>
Public ReadOnly Property Documents() As ObjectSet(Of Document)
    Get
        If (Me._Documents Is Nothing) Then
            Me._Documents = MyBase.CreateObjectSet(Of Document)("Documents")
        End If
        Return Me._Documents
    End Get
End Property
Private _Documents As ObjectSet(Of Document)

'''<summary>
''' There are no comments for Users in the schema.
'''</summary>
Public ReadOnly Property Users() As ObjectSet(Of User)
    Get
        If (Me._Users Is Nothing) Then
            Me._Users = MyBase.CreateObjectSet(Of User)("Users")
        End If
        Return Me._Users
    End Get
End Property
Private _Users As ObjectSet(Of User)

'''<summary>
''' There are no comments for TitlesEventLogs in the schema.
'''</summary>
Public ReadOnly Property TitlesEventLogs() As ObjectSet(Of TitlesEventLog)
    Get
        If (Me._TitlesEventLogs Is Nothing) Then
            Me._TitlesEventLogs = MyBase.CreateObjectSet(Of TitlesEventLog)("TitlesEventLogs")
        End If
        Return Me._TitlesEventLogs
    End Get
End Property
Private _TitlesEventLogs As ObjectSet(Of TitlesEventLog)

'''<summary>
''' There are no comments for FeeInputs in the schema.
'''</summary>
Public ReadOnly Property FeeInputs() As ObjectSet(Of FeeInput)
    Get
        If (Me._FeeInputs Is Nothing) Then
            Me._FeeInputs = MyBase.CreateObjectSet(Of FeeInput)("FeeInputs")
        End If
        Return Me._FeeInputs
    End Get
End Property
Private _FeeInputs As ObjectSet(Of FeeInput)

'''<summary>
''' There are no comments for ProtectedVins in the schema.
'''</summary>
Public ReadOnly Property ProtectedVins() As ObjectSet(Of ProtectedVin)
    Get
        If (Me._ProtectedVins Is Nothing) Then
            Me._ProtectedVins = MyBase.CreateObjectSet(Of ProtectedVin)("ProtectedVins")
        End If
        Return Me._ProtectedVins
    End Get
End Property
Private _ProtectedVins As ObjectSet(Of ProtectedVin)


#End Region
#Region "AddTo Methods"

    Public Sub AddToTitleBodyTypes(ByVal titleBodyType As TitleBodyType)
        MyBase.AddObject("TitleBodyTypes", titleBodyType)
    End Sub

    Public Sub AddToTitleBrands(ByVal titleBrand As TitleBrand)
        MyBase.AddObject("TitleBrands", titleBrand)
    End Sub

    Public Sub AddToTitleColors(ByVal titleColor As TitleColor)
        MyBase.AddObject("TitleColors", titleColor)
    End Sub

    Public Sub AddToTitleLiens(ByVal titleLien As TitleLien)
        MyBase.AddObject("TitleLiens", titleLien)
    End Sub

    Public Sub AddToTitleMakes(ByVal titleMake As TitleMake)
        MyBase.AddObject("TitleMakes", titleMake)
    End Sub

    Public Sub AddToTitleModels(ByVal titleModel As TitleModel)
        MyBase.AddObject("TitleModels", titleModel)
    End Sub

    Public Sub AddToTitleOdometerFlags(ByVal titleOdometerFlag As TitleOdometerFlag)
        MyBase.AddObject("TitleOdometerFlags", titleOdometerFlag)
    End Sub

    Public Sub AddToTitles(ByVal title As Title)
        MyBase.AddObject("Titles", title)
    End Sub

    Public Sub AddToDocuments(ByVal document As Document)
        MyBase.AddObject("Documents", document)
    End Sub

    Public Sub AddToUsers(ByVal user As User)
        MyBase.AddObject("Users", user)
    End Sub

    Public Sub AddToTitlesEventLogs(ByVal titlesEventLog As TitlesEventLog)
        MyBase.AddObject("TitlesEventLogs", titlesEventLog)
    End Sub

    Public Sub AddToFeeInputs(ByVal feeInput As FeeInput)
        MyBase.AddObject("FeeInputs", feeInput)
    End Sub

    Public Sub AddToProtectedVins(ByVal protectedVin As ProtectedVin)
        MyBase.AddObject("ProtectedVins", protectedVin)
    End Sub

#End Region
End Class
End Namespace
