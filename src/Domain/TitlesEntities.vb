' The entity classes of TitlesEntities, in the style of the code that the Entity Framework
' designer generates for an ObjectContext model (Data/TitlesModel.csdl).
Option Strict On
Option Explicit On

Imports System
Imports System.Data.Entity.Core.Metadata.Edm

<Assembly: EdmRelationshipAttribute("TitlesModel", "FK_Titles_TitleMakes", "TitleMake", RelationshipMultiplicity.ZeroOrOne, GetType(ZENRATOR.Titles.Domain.TitleMake), "Title", RelationshipMultiplicity.Many, GetType(ZENRATOR.Titles.Domain.Title), True)>
<Assembly: EdmRelationshipAttribute("TitlesModel", "FK_Titles_TitleBodyTypes", "TitleBodyType", RelationshipMultiplicity.ZeroOrOne, GetType(ZENRATOR.Titles.Domain.TitleBodyType), "Title", RelationshipMultiplicity.Many, GetType(ZENRATOR.Titles.Domain.Title), True)>
<Assembly: EdmRelationshipAttribute("TitlesModel", "FK_Titles_IssuedBy", "User", RelationshipMultiplicity.ZeroOrOne, GetType(ZENRATOR.Titles.Domain.User), "Title", RelationshipMultiplicity.Many, GetType(ZENRATOR.Titles.Domain.Title), True)>
<Assembly: EdmRelationshipAttribute("TitlesModel", "FK_Titles_ApprovedBy", "User", RelationshipMultiplicity.ZeroOrOne, GetType(ZENRATOR.Titles.Domain.User), "Title", RelationshipMultiplicity.Many, GetType(ZENRATOR.Titles.Domain.Title), True)>
<Assembly: EdmRelationshipAttribute("TitlesModel", "FK_TitleLiens_Titles", "Title", RelationshipMultiplicity.One, GetType(ZENRATOR.Titles.Domain.Title), "TitleLien", RelationshipMultiplicity.Many, GetType(ZENRATOR.Titles.Domain.TitleLien), True)>
<Assembly: EdmSchemaAttribute()>

Namespace ZENRATOR.Titles.Domain

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="Title")>
<Serializable()>
Partial Public Class Title
    Inherits EntityObject
    Implements ITitle

''' <summary>
''' Key of the Title entity. In a single-line If, all the colon-separated statements belong to the
''' If, so an assignment equal to the current ID reports nothing and writes nothing. The other Title
''' setters report on every assignment. Entity Framework rejects a change to the key of an entity it
''' is tracking, so on an attached title only the same ID can be assigned without error.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer Implements ITitle.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        ' With _ID at 0 and a value of 0, nothing runs. With a value of 12, ReportPropertyChanging
        ' runs while the field still holds 0, then the field is written, then
        ' ReportPropertyChanged follows.
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
''' <summary>
''' Stays 0 until a save or a read fills it. Title.ObjectState treats any nonzero value here as a
''' sign that the title is Existing.
''' </summary>
Private _ID As Integer

''' <summary>
''' Program saves a title whose Number is the text "&lt; - auto - &gt;". This setter stores that
''' text as given and does nothing special with it.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Number() As String Implements ITitle.Number
    Get
        Return _Number
    End Get
    Set(ByVal value As String)
        ' The order is the same in each scalar setter of these classes: changing is reported
        ' before the field is written and changed after it, so change tracking sees the old value
        ' first. Swapping the two reports would hand it the new value as if it were the old one.
        ' The report is made even when the new value equals the old one.
        ReportPropertyChanging("Number") : _Number = value : ReportPropertyChanged("Number")
    End Set
End Property
Private _Number As String

''' <summary>
''' Title.TitleType reads this code and maps only "R", "V" and "M" to a type. Any other code stored
''' here makes TitleType return Unknown.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property TypeCode() As String Implements ITitle.TypeCode
    Get
        Return _TypeCode
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("TypeCode") : _TypeCode = value : ReportPropertyChanged("TypeCode")
    End Set
End Property
Private _TypeCode As String

''' <summary>
''' Nullable, so Nothing means no issue date has been recorded. Program assigns Today, which carries
''' a midnight time part.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property IssueDate() As Date? Implements ITitle.IssueDate
    Get
        Return _IssueDate
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("IssueDate") : _IssueDate = value : ReportPropertyChanged("IssueDate")
    End Set
End Property
Private _IssueDate As Date?

''' <summary>
''' Stored as any text. The setter checks nothing against the Code or Name of a TitleColor; Color2
''' below behaves the same way.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Color1() As String Implements ITitle.Color1
    Get
        Return _Color1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Color1") : _Color1 = value : ReportPropertyChanged("Color1")
    End Set
End Property
Private _Color1 As String

<EdmScalarPropertyAttribute()>
Public Property Color2() As String Implements ITitle.Color2
    Get
        Return _Color2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Color2") : _Color2 = value : ReportPropertyChanged("Color2")
    End Set
End Property
Private _Color2 As String

''' <summary>
''' Program stores "FORD" here. The setter accepts any text. The TitleMake navigation property
''' further down is a separate member, read through the FK_Titles_TitleMakes relationship and not
''' from this string.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Make1() As String Implements ITitle.Make1
    Get
        Return _Make1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Make1") : _Make1 = value : ReportPropertyChanged("Make1")
    End Set
End Property
Private _Make1 As String

<EdmScalarPropertyAttribute()>
Public Property Make2() As String Implements ITitle.Make2
    Get
        Return _Make2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Make2") : _Make2 = value : ReportPropertyChanged("Make2")
    End Set
End Property
Private _Make2 As String

''' <summary>
''' Integer?, so a year of Nothing and a year of 0 are different values. Program stores 2004.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Year() As Integer? Implements ITitle.Year
    Get
        Return _Year
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("Year") : _Year = value : ReportPropertyChanged("Year")
    End Set
End Property
Private _Year As Integer?

<EdmScalarPropertyAttribute()>
Public Property Body() As String Implements ITitle.Body
    Get
        Return _Body
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Body") : _Body = value : ReportPropertyChanged("Body")
    End Set
End Property
Private _Body As String

<EdmScalarPropertyAttribute()>
Public Property Model() As String Implements ITitle.Model
    Get
        Return _Model
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Model") : _Model = value : ReportPropertyChanged("Model")
    End Set
End Property
Private _Model As String

''' <summary>
''' Stored as given, with no length or character check in the setter. The VIN in Program has 17
''' characters.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property VIN() As String Implements ITitle.VIN
    Get
        Return _VIN
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("VIN") : _VIN = value : ReportPropertyChanged("VIN")
    End Set
End Property
Private _VIN As String

''' <summary>
''' Boolean? gives three states: True, False and Nothing. This stored column is not connected to
''' ObjectState, which Title works out from ID and its own unstored field.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property IsNew() As Boolean? Implements ITitle.IsNew
    Get
        Return _IsNew
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("IsNew") : _IsNew = value : ReportPropertyChanged("IsNew")
    End Set
End Property
Private _IsNew As Boolean?

''' <summary>
''' Decimal? keeps amounts exact, so 15.10 stays 15.10 rather than a binary approximation. Nothing
''' means no price was recorded, which differs from 0.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property FactoryPrice() As Decimal? Implements ITitle.FactoryPrice
    Get
        Return _FactoryPrice
    End Get
    Set(ByVal value As Decimal?)
        ReportPropertyChanging("FactoryPrice") : _FactoryPrice = value : ReportPropertyChanged("FactoryPrice")
    End Set
End Property
Private _FactoryPrice As Decimal?

''' <summary>
''' An optional date, independent of IssueDate. The setter does not compare the two.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property PurchaseDate() As Date? Implements ITitle.PurchaseDate
    Get
        Return _PurchaseDate
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("PurchaseDate") : _PurchaseDate = value : ReportPropertyChanged("PurchaseDate")
    End Set
End Property
Private _PurchaseDate As Date?

''' <summary>
''' State and Country are plain strings for the title record. They are distinct from OwnerState and
''' SellerState, which are set separately.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property State() As String Implements ITitle.State
    Get
        Return _State
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("State") : _State = value : ReportPropertyChanged("State")
    End Set
End Property
Private _State As String

<EdmScalarPropertyAttribute()>
Public Property Country() As String Implements ITitle.Country
    Get
        Return _Country
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Country") : _Country = value : ReportPropertyChanged("Country")
    End Set
End Property
Private _Country As String

''' <summary>
''' Held as text, so a prior number is kept exactly as typed, including any leading zeros.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property PriorTitleNumber() As String Implements ITitle.PriorTitleNumber
    Get
        Return _PriorTitleNumber
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("PriorTitleNumber") : _PriorTitleNumber = value : ReportPropertyChanged("PriorTitleNumber")
    End Set
End Property
Private _PriorTitleNumber As String

''' <summary>
''' Integer? separates "no reading" (Nothing) from a reading of 0 miles.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property OdometerRead() As Integer? Implements ITitle.OdometerRead
    Get
        Return _OdometerRead
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("OdometerRead") : _OdometerRead = value : ReportPropertyChanged("OdometerRead")
    End Set
End Property
Private _OdometerRead As Integer?

''' <summary>
''' Holds the stored flag text. Title's OdometerFlagName is a separate member that is not stored and
''' is not filled from this property by the code here.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property OdometerFlag() As String Implements ITitle.OdometerFlag
    Get
        Return _OdometerFlag
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OdometerFlag") : _OdometerFlag = value : ReportPropertyChanged("OdometerFlag")
    End Set
End Property
Private _OdometerFlag As String

<EdmScalarPropertyAttribute()>
Public Property DamageDisclose() As Boolean? Implements ITitle.DamageDisclose
    Get
        Return _DamageDisclose
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("DamageDisclose") : _DamageDisclose = value : ReportPropertyChanged("DamageDisclose")
    End Set
End Property
Private _DamageDisclose As Boolean?

''' <summary>
''' Text, not a number, so any formatting of the value survives a save and a read unchanged.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property SalesTaxNumber() As String Implements ITitle.SalesTaxNumber
    Get
        Return _SalesTaxNumber
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SalesTaxNumber") : _SalesTaxNumber = value : ReportPropertyChanged("SalesTaxNumber")
    End Set
End Property
Private _SalesTaxNumber As String

''' <summary>
''' Nothing means no fee was recorded, which differs from a fee of 0. The Decimal type keeps cents
''' exact through save and read.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Fee() As Decimal? Implements ITitle.Fee
    Get
        Return _Fee
    End Get
    Set(ByVal value As Decimal?)
        ReportPropertyChanging("Fee") : _Fee = value : ReportPropertyChanged("Fee")
    End Set
End Property
Private _Fee As Decimal?

''' <summary>
''' Branded is a string, while BrandAlpha and BrandCode below hold other brand values. Each of the
''' three is set on its own, and no setter updates the others.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Branded() As String Implements ITitle.Branded
    Get
        Return _Branded
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Branded") : _Branded = value : ReportPropertyChanged("Branded")
    End Set
End Property
Private _Branded As String

''' <summary>
''' VinInspect and JTWROS below are both three-state Boolean? flags. Code that tests them needs to
''' handle Nothing as well as True and False.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property VinInspect() As Boolean? Implements ITitle.VinInspect
    Get
        Return _VinInspect
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("VinInspect") : _VinInspect = value : ReportPropertyChanged("VinInspect")
    End Set
End Property
Private _VinInspect As Boolean?

<EdmScalarPropertyAttribute()>
Public Property JTWROS() As Boolean? Implements ITitle.JTWROS
    Get
        Return _JTWROS
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("JTWROS") : _JTWROS = value : ReportPropertyChanged("JTWROS")
    End Set
End Property
Private _JTWROS As Boolean?

''' <summary>
''' Notes1 to Notes3 and Comments1 to Comments3 are six independent text columns. Nothing here
''' joins, splits or limits them.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Notes1() As String Implements ITitle.Notes1
    Get
        Return _Notes1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Notes1") : _Notes1 = value : ReportPropertyChanged("Notes1")
    End Set
End Property
Private _Notes1 As String

<EdmScalarPropertyAttribute()>
Public Property Notes2() As String Implements ITitle.Notes2
    Get
        Return _Notes2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Notes2") : _Notes2 = value : ReportPropertyChanged("Notes2")
    End Set
End Property
Private _Notes2 As String

<EdmScalarPropertyAttribute()>
Public Property Notes3() As String Implements ITitle.Notes3
    Get
        Return _Notes3
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Notes3") : _Notes3 = value : ReportPropertyChanged("Notes3")
    End Set
End Property
Private _Notes3 As String

''' <summary>
''' Released and ReleasedDateTime are written separately, so one can be set while the other stays
''' Nothing. No setter keeps them in step.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Released() As Boolean? Implements ITitle.Released
    Get
        Return _Released
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Released") : _Released = value : ReportPropertyChanged("Released")
    End Set
End Property
Private _Released As Boolean?

<EdmScalarPropertyAttribute()>
Public Property ReleasedDateTime() As Date? Implements ITitle.ReleasedDateTime
    Get
        Return _ReleasedDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("ReleasedDateTime") : _ReleasedDateTime = value : ReportPropertyChanged("ReleasedDateTime")
    End Set
End Property
Private _ReleasedDateTime As Date?

<EdmScalarPropertyAttribute()>
Public Property Weight() As Integer? Implements ITitle.Weight
    Get
        Return _Weight
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("Weight") : _Weight = value : ReportPropertyChanged("Weight")
    End Set
End Property
Private _Weight As Integer?

''' <summary>
''' When TitleAction is Cancelled, Title.GetEventDescription appends CancelledDescription, not this
''' flag. The flag, its date and the description are each set on their own.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Cancelled() As Boolean? Implements ITitle.Cancelled
    Get
        Return _Cancelled
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Cancelled") : _Cancelled = value : ReportPropertyChanged("Cancelled")
    End Set
End Property
Private _Cancelled As Boolean?

<EdmScalarPropertyAttribute()>
Public Property CancelledDateTime() As Date? Implements ITitle.CancelledDateTime
    Get
        Return _CancelledDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("CancelledDateTime") : _CancelledDateTime = value : ReportPropertyChanged("CancelledDateTime")
    End Set
End Property
Private _CancelledDateTime As Date?

''' <summary>
''' Appended after ": " by Title.GetEventDescription for a Cancelled action. If it is Nothing, the
''' concatenation treats it as an empty string, and the description ends with the colon and space.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property CancelledDescription() As String Implements ITitle.CancelledDescription
    Get
        Return _CancelledDescription
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("CancelledDescription") : _CancelledDescription = value : ReportPropertyChanged("CancelledDescription")
    End Set
End Property
Private _CancelledDescription As String

''' <summary>
''' A stored date column. The setter does not fill it from the clock; it holds whatever the caller
''' assigns.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property EnteredDateTime() As Date? Implements ITitle.EnteredDateTime
    Get
        Return _EnteredDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("EnteredDateTime") : _EnteredDateTime = value : ReportPropertyChanged("EnteredDateTime")
    End Set
End Property
Private _EnteredDateTime As Date?

''' <summary>
''' Paid, PaidDateTime and PaidBy are three separate columns with no link between their setters.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Paid() As Boolean? Implements ITitle.Paid
    Get
        Return _Paid
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Paid") : _Paid = value : ReportPropertyChanged("Paid")
    End Set
End Property
Private _Paid As Boolean?

<EdmScalarPropertyAttribute()>
Public Property PaidDateTime() As Date? Implements ITitle.PaidDateTime
    Get
        Return _PaidDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("PaidDateTime") : _PaidDateTime = value : ReportPropertyChanged("PaidDateTime")
    End Set
End Property
Private _PaidDateTime As Date?

''' <summary>
''' A nullable number, like IssuedBy and ApprovedBy. Unlike those two, no navigation property to a
''' User is declared for it in this class.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property PaidBy() As Integer? Implements ITitle.PaidBy
    Get
        Return _PaidBy
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("PaidBy") : _PaidBy = value : ReportPropertyChanged("PaidBy")
    End Set
End Property
Private _PaidBy As Integer?

<EdmScalarPropertyAttribute()>
Public Property RefundFlag() As String Implements ITitle.RefundFlag
    Get
        Return _RefundFlag
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("RefundFlag") : _RefundFlag = value : ReportPropertyChanged("RefundFlag")
    End Set
End Property
Private _RefundFlag As String

''' <summary>
''' Nothing means no receipt. Receipt IDs are plain numbers here and are not checked against any
''' entity.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ReceiptID() As Integer? Implements ITitle.ReceiptID
    Get
        Return _ReceiptID
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("ReceiptID") : _ReceiptID = value : ReportPropertyChanged("ReceiptID")
    End Set
End Property
Private _ReceiptID As Integer?

''' <summary>
''' DuplicateNumber and InLieuOfNumber below are text, like Number and PriorTitleNumber, so they can
''' be compared with Number as strings without conversion.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property DuplicateNumber() As String Implements ITitle.DuplicateNumber
    Get
        Return _DuplicateNumber
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("DuplicateNumber") : _DuplicateNumber = value : ReportPropertyChanged("DuplicateNumber")
    End Set
End Property
Private _DuplicateNumber As String

<EdmScalarPropertyAttribute()>
Public Property InLieuOfNumber() As String Implements ITitle.InLieuOfNumber
    Get
        Return _InLieuOfNumber
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("InLieuOfNumber") : _InLieuOfNumber = value : ReportPropertyChanged("InLieuOfNumber")
    End Set
End Property
Private _InLieuOfNumber As String

''' <summary>
''' Trust1 to Trust4 are four independent text columns with identical setters.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Trust1() As String Implements ITitle.Trust1
    Get
        Return _Trust1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Trust1") : _Trust1 = value : ReportPropertyChanged("Trust1")
    End Set
End Property
Private _Trust1 As String

<EdmScalarPropertyAttribute()>
Public Property Trust2() As String Implements ITitle.Trust2
    Get
        Return _Trust2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Trust2") : _Trust2 = value : ReportPropertyChanged("Trust2")
    End Set
End Property
Private _Trust2 As String

<EdmScalarPropertyAttribute()>
Public Property Trust3() As String Implements ITitle.Trust3
    Get
        Return _Trust3
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Trust3") : _Trust3 = value : ReportPropertyChanged("Trust3")
    End Set
End Property
Private _Trust3 As String

<EdmScalarPropertyAttribute()>
Public Property Trust4() As String Implements ITitle.Trust4
    Get
        Return _Trust4
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Trust4") : _Trust4 = value : ReportPropertyChanged("Trust4")
    End Set
End Property
Private _Trust4 As String

''' <summary>
''' BrandAlpha is a string and BrandCode just below is an Integer?, while TitleBrand keeps both
''' Alpha and Code as strings. Comparing BrandCode with TitleBrand.Code therefore needs a
''' conversion.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property BrandAlpha() As String Implements ITitle.BrandAlpha
    Get
        Return _BrandAlpha
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("BrandAlpha") : _BrandAlpha = value : ReportPropertyChanged("BrandAlpha")
    End Set
End Property
Private _BrandAlpha As String

<EdmScalarPropertyAttribute()>
Public Property BrandCode() As Integer? Implements ITitle.BrandCode
    Get
        Return _BrandCode
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("BrandCode") : _BrandCode = value : ReportPropertyChanged("BrandCode")
    End Set
End Property
Private _BrandCode As Integer?

<EdmScalarPropertyAttribute()>
Public Property Comments1() As String Implements ITitle.Comments1
    Get
        Return _Comments1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Comments1") : _Comments1 = value : ReportPropertyChanged("Comments1")
    End Set
End Property
Private _Comments1 As String

<EdmScalarPropertyAttribute()>
Public Property Comments2() As String Implements ITitle.Comments2
    Get
        Return _Comments2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Comments2") : _Comments2 = value : ReportPropertyChanged("Comments2")
    End Set
End Property
Private _Comments2 As String

<EdmScalarPropertyAttribute()>
Public Property Comments3() As String Implements ITitle.Comments3
    Get
        Return _Comments3
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Comments3") : _Comments3 = value : ReportPropertyChanged("Comments3")
    End Set
End Property
Private _Comments3 As String

''' <summary>
''' Another free-text column, separate from Comments1 to Comments3.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property GUIComments() As String Implements ITitle.GUIComments
    Get
        Return _GUIComments
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("GUIComments") : _GUIComments = value : ReportPropertyChanged("GUIComments")
    End Set
End Property
Private _GUIComments As String

''' <summary>
''' An optional number. TitleLien has a DocID of its own; the two are stored separately.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property DocID() As Integer? Implements ITitle.DocID
    Get
        Return _DocID
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("DocID") : _DocID = value : ReportPropertyChanged("DocID")
    End Set
End Property
Private _DocID As Integer?

''' <summary>
''' The ReturnTo group of columns runs through ReturnToPhone. Each is an independent string with the
''' same report-then-write setter as the rest.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ReturnToName() As String Implements ITitle.ReturnToName
    Get
        Return _ReturnToName
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToName") : _ReturnToName = value : ReportPropertyChanged("ReturnToName")
    End Set
End Property
Private _ReturnToName As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToAddress1() As String Implements ITitle.ReturnToAddress1
    Get
        Return _ReturnToAddress1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToAddress1") : _ReturnToAddress1 = value : ReportPropertyChanged("ReturnToAddress1")
    End Set
End Property
Private _ReturnToAddress1 As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToAddress2() As String Implements ITitle.ReturnToAddress2
    Get
        Return _ReturnToAddress2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToAddress2") : _ReturnToAddress2 = value : ReportPropertyChanged("ReturnToAddress2")
    End Set
End Property
Private _ReturnToAddress2 As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToAddress3() As String Implements ITitle.ReturnToAddress3
    Get
        Return _ReturnToAddress3
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToAddress3") : _ReturnToAddress3 = value : ReportPropertyChanged("ReturnToAddress3")
    End Set
End Property
Private _ReturnToAddress3 As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToCity() As String Implements ITitle.ReturnToCity
    Get
        Return _ReturnToCity
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToCity") : _ReturnToCity = value : ReportPropertyChanged("ReturnToCity")
    End Set
End Property
Private _ReturnToCity As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToState() As String Implements ITitle.ReturnToState
    Get
        Return _ReturnToState
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToState") : _ReturnToState = value : ReportPropertyChanged("ReturnToState")
    End Set
End Property
Private _ReturnToState As String

''' <summary>
''' ReturnToZip and ReturnToZipPlus below are separate strings, so each part keeps any leading zeros
''' as typed.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ReturnToZip() As String Implements ITitle.ReturnToZip
    Get
        Return _ReturnToZip
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToZip") : _ReturnToZip = value : ReportPropertyChanged("ReturnToZip")
    End Set
End Property
Private _ReturnToZip As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToZipPlus() As String Implements ITitle.ReturnToZipPlus
    Get
        Return _ReturnToZipPlus
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToZipPlus") : _ReturnToZipPlus = value : ReportPropertyChanged("ReturnToZipPlus")
    End Set
End Property
Private _ReturnToZipPlus As String

<EdmScalarPropertyAttribute()>
Public Property ReturnToPhone() As String Implements ITitle.ReturnToPhone
    Get
        Return _ReturnToPhone
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ReturnToPhone") : _ReturnToPhone = value : ReportPropertyChanged("ReturnToPhone")
    End Set
End Property
Private _ReturnToPhone As String

''' <summary>
''' ReturnedByMail and ReturnedInPerson are independent Boolean? flags. Neither setter clears the
''' other, so both can be True at once.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ReturnedByMail() As Boolean? Implements ITitle.ReturnedByMail
    Get
        Return _ReturnedByMail
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("ReturnedByMail") : _ReturnedByMail = value : ReportPropertyChanged("ReturnedByMail")
    End Set
End Property
Private _ReturnedByMail As Boolean?

<EdmScalarPropertyAttribute()>
Public Property ReturnedInPerson() As Boolean? Implements ITitle.ReturnedInPerson
    Get
        Return _ReturnedInPerson
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("ReturnedInPerson") : _ReturnedInPerson = value : ReportPropertyChanged("ReturnedInPerson")
    End Set
End Property
Private _ReturnedInPerson As Boolean?

''' <summary>
''' VesselType, HullType, PropType and EngineType are stored for every title, whatever TypeCode is.
''' The setters do not consult TitleType.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property VesselType() As String Implements ITitle.VesselType
    Get
        Return _VesselType
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("VesselType") : _VesselType = value : ReportPropertyChanged("VesselType")
    End Set
End Property
Private _VesselType As String

<EdmScalarPropertyAttribute()>
Public Property HullType() As String Implements ITitle.HullType
    Get
        Return _HullType
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("HullType") : _HullType = value : ReportPropertyChanged("HullType")
    End Set
End Property
Private _HullType As String

<EdmScalarPropertyAttribute()>
Public Property PropType() As String Implements ITitle.PropType
    Get
        Return _PropType
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("PropType") : _PropType = value : ReportPropertyChanged("PropType")
    End Set
End Property
Private _PropType As String

<EdmScalarPropertyAttribute()>
Public Property EngineType() As String Implements ITitle.EngineType
    Get
        Return _EngineType
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("EngineType") : _EngineType = value : ReportPropertyChanged("EngineType")
    End Set
End Property
Private _EngineType As String

''' <summary>
''' PhoneNumber belongs to the title record, and ReturnToPhone above is a separate column.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property PhoneNumber() As String Implements ITitle.PhoneNumber
    Get
        Return _PhoneNumber
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("PhoneNumber") : _PhoneNumber = value : ReportPropertyChanged("PhoneNumber")
    End Set
End Property
Private _PhoneNumber As String

''' <summary>
''' Program stores "JANE DOE" here and prints this value after reading the title back by ID.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property OwnerName() As String Implements ITitle.OwnerName
    Get
        Return _OwnerName
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerName") : _OwnerName = value : ReportPropertyChanged("OwnerName")
    End Set
End Property
Private _OwnerName As String

<EdmScalarPropertyAttribute()>
Public Property OwnerName2() As String Implements ITitle.OwnerName2
    Get
        Return _OwnerName2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerName2") : _OwnerName2 = value : ReportPropertyChanged("OwnerName2")
    End Set
End Property
Private _OwnerName2 As String

''' <summary>
''' The property is named OwnerAddress1 but implements ITitle.OwnerAddr1. Code written against
''' ITitle uses the shorter name, and OwnerAddress2 maps to OwnerAddr2 in the same way.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property OwnerAddress1() As String Implements ITitle.OwnerAddr1
    Get
        Return _OwnerAddress1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerAddress1") : _OwnerAddress1 = value : ReportPropertyChanged("OwnerAddress1")
    End Set
End Property
Private _OwnerAddress1 As String

<EdmScalarPropertyAttribute()>
Public Property OwnerAddress2() As String Implements ITitle.OwnerAddr2
    Get
        Return _OwnerAddress2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerAddress2") : _OwnerAddress2 = value : ReportPropertyChanged("OwnerAddress2")
    End Set
End Property
Private _OwnerAddress2 As String

<EdmScalarPropertyAttribute()>
Public Property OwnerCity() As String Implements ITitle.OwnerCity
    Get
        Return _OwnerCity
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerCity") : _OwnerCity = value : ReportPropertyChanged("OwnerCity")
    End Set
End Property
Private _OwnerCity As String

<EdmScalarPropertyAttribute()>
Public Property OwnerState() As String Implements ITitle.OwnerState
    Get
        Return _OwnerState
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerState") : _OwnerState = value : ReportPropertyChanged("OwnerState")
    End Set
End Property
Private _OwnerState As String

<EdmScalarPropertyAttribute()>
Public Property OwnerZip() As String Implements ITitle.OwnerZip
    Get
        Return _OwnerZip
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("OwnerZip") : _OwnerZip = value : ReportPropertyChanged("OwnerZip")
    End Set
End Property
Private _OwnerZip As String

''' <summary>
''' The seller fields mirror the owner fields: name, two address lines, city, state and zip, plus
''' SellerName2 further down.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property SellerName() As String Implements ITitle.SellerName
    Get
        Return _SellerName
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerName") : _SellerName = value : ReportPropertyChanged("SellerName")
    End Set
End Property
Private _SellerName As String

''' <summary>
''' Like the owner address, this property implements ITitle.SellerAddr1 under a different name, and
''' SellerAddress2 maps to SellerAddr2.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property SellerAddress1() As String Implements ITitle.SellerAddr1
    Get
        Return _SellerAddress1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerAddress1") : _SellerAddress1 = value : ReportPropertyChanged("SellerAddress1")
    End Set
End Property
Private _SellerAddress1 As String

<EdmScalarPropertyAttribute()>
Public Property SellerAddress2() As String Implements ITitle.SellerAddr2
    Get
        Return _SellerAddress2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerAddress2") : _SellerAddress2 = value : ReportPropertyChanged("SellerAddress2")
    End Set
End Property
Private _SellerAddress2 As String

<EdmScalarPropertyAttribute()>
Public Property SellerCity() As String Implements ITitle.SellerCity
    Get
        Return _SellerCity
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerCity") : _SellerCity = value : ReportPropertyChanged("SellerCity")
    End Set
End Property
Private _SellerCity As String

<EdmScalarPropertyAttribute()>
Public Property SellerState() As String Implements ITitle.SellerState
    Get
        Return _SellerState
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerState") : _SellerState = value : ReportPropertyChanged("SellerState")
    End Set
End Property
Private _SellerState As String

<EdmScalarPropertyAttribute()>
Public Property SellerZip() As String Implements ITitle.SellerZip
    Get
        Return _SellerZip
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerZip") : _SellerZip = value : ReportPropertyChanged("SellerZip")
    End Set
End Property
Private _SellerZip As String

''' <summary>
''' From here down to ApprovedBy, the properties implement no ITitle member. Code that holds a title
''' only as an ITitle cannot reach them.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property SellerName2() As String
    Get
        Return _SellerName2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SellerName2") : _SellerName2 = value : ReportPropertyChanged("SellerName2")
    End Set
End Property
Private _SellerName2 As String

''' <summary>
''' Holds only what a caller assigns. Other setters in this class do not touch it when they change a
''' value.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property LastModDateTime() As Date?
    Get
        Return _LastModDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("LastModDateTime") : _LastModDateTime = value : ReportPropertyChanged("LastModDateTime")
    End Set
End Property
Private _LastModDateTime As Date?

<EdmScalarPropertyAttribute()>
Public Property ReturnDate() As Date?
    Get
        Return _ReturnDate
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("ReturnDate") : _ReturnDate = value : ReportPropertyChanged("ReturnDate")
    End Set
End Property
Private _ReturnDate As Date?

''' <summary>
''' A three-state flag, separate from Fee, so a title can hold a fee and NoCharge True at the same
''' time.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property NoCharge() As Boolean?
    Get
        Return _NoCharge
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("NoCharge") : _NoCharge = value : ReportPropertyChanged("NoCharge")
    End Set
End Property
Private _NoCharge As Boolean?

''' <summary>
''' Text, with no tie to VinInspect. Both are set on their own.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property InspectionType() As String
    Get
        Return _InspectionType
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("InspectionType") : _InspectionType = value : ReportPropertyChanged("InspectionType")
    End Set
End Property
Private _InspectionType As String

''' <summary>
''' When TitleAction is Surrendered, GetEventDescription appends SurrenderReason. This flag and
''' SurrenderDateTime are set separately.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Surrendered() As Boolean?
    Get
        Return _Surrendered
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Surrendered") : _Surrendered = value : ReportPropertyChanged("Surrendered")
    End Set
End Property
Private _Surrendered As Boolean?

<EdmScalarPropertyAttribute()>
Public Property SurrenderDateTime() As Date?
    Get
        Return _SurrenderDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("SurrenderDateTime") : _SurrenderDateTime = value : ReportPropertyChanged("SurrenderDateTime")
    End Set
End Property
Private _SurrenderDateTime As Date?

<EdmScalarPropertyAttribute()>
Public Property SurrenderReason() As String
    Get
        Return _SurrenderReason
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("SurrenderReason") : _SurrenderReason = value : ReportPropertyChanged("SurrenderReason")
    End Set
End Property
Private _SurrenderReason As String

''' <summary>
''' Program stores the clerk's UserID here, then reads IssuedByEmployee after a fresh GetByID. This
''' Integer? and the navigation property are separate members of the class.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property IssuedBy() As Integer?
    Get
        Return _IssuedBy
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("IssuedBy") : _IssuedBy = value : ReportPropertyChanged("IssuedBy")
    End Set
End Property
Private _IssuedBy As Integer?

''' <summary>
''' Like IssuedBy, a nullable user number, matched by the ApprovedByEmployee navigation below.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ApprovedBy() As Integer?
    Get
        Return _ApprovedBy
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("ApprovedBy") : _ApprovedBy = value : ReportPropertyChanged("ApprovedBy")
    End Set
End Property
Private _ApprovedBy As Integer?

''' <summary>
''' Both accessors go through the EntityReference that the relationship manager keeps for
''' FK_Titles_TitleMakes, with role TitleMake. These strings must match the assembly-level
''' EdmRelationshipAttribute exactly, or the lookup fails at run time.
''' </summary>
<EdmRelationshipNavigationPropertyAttribute("TitlesModel", "FK_Titles_TitleMakes", "TitleMake")>
Public Property TitleMake() As TitleMake
    Get
        Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TitleMake)("TitlesModel.FK_Titles_TitleMakes", "TitleMake").Value
    End Get
    Set(ByVal value As TitleMake)
        ' Writes the reference's Value rather than a field of this class. The make end is
        ' ZeroOrOne, so assigning Nothing is allowed and leaves the title without a make.
        CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TitleMake)("TitlesModel.FK_Titles_TitleMakes", "TitleMake").Value = value
    End Set
End Property

''' <summary>
''' Same pattern as TitleMake, through FK_Titles_TitleBodyTypes. TitleBodyType is keyed by its Code
''' string.
''' </summary>
<EdmRelationshipNavigationPropertyAttribute("TitlesModel", "FK_Titles_TitleBodyTypes", "TitleBodyType")>
Public Property TitleBodyType() As TitleBodyType
    Get
        Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TitleBodyType)("TitlesModel.FK_Titles_TitleBodyTypes", "TitleBodyType").Value
    End Get
    Set(ByVal value As TitleBodyType)
        CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TitleBodyType)("TitlesModel.FK_Titles_TitleBodyTypes", "TitleBodyType").Value = value
    End Set
End Property

''' <summary>
''' FK_Titles_IssuedBy and FK_Titles_ApprovedBy both name their user end "User", so only the
''' relationship name tells these two properties apart. A getter copied from one to the other
''' without changing that name would read the wrong user.
''' </summary>
<EdmRelationshipNavigationPropertyAttribute("TitlesModel", "FK_Titles_IssuedBy", "User")>
Public Property IssuedByEmployee() As User
    Get
        ' Returns the reference's current Value. This getter issues no Load itself. Program reads
        ' Name from it straight after GetByID.
        Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("TitlesModel.FK_Titles_IssuedBy", "User").Value
    End Get
    Set(ByVal value As User)
        CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("TitlesModel.FK_Titles_IssuedBy", "User").Value = value
    End Set
End Property

''' <summary>
''' Mirrors IssuedByEmployee, through FK_Titles_ApprovedBy.
''' </summary>
<EdmRelationshipNavigationPropertyAttribute("TitlesModel", "FK_Titles_ApprovedBy", "User")>
Public Property ApprovedByEmployee() As User
    Get
        Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("TitlesModel.FK_Titles_ApprovedBy", "User").Value
    End Get
    Set(ByVal value As User)
        CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("TitlesModel.FK_Titles_ApprovedBy", "User").Value = value
    End Set
End Property

''' <summary>
''' Read-only because the EntityCollection is the relationship itself: liens are added or removed
''' through the collection it returns, and the relationship manager tracks each change. Title.Liens
''' copies this collection into a List on first read.
''' </summary>
<EdmRelationshipNavigationPropertyAttribute("TitlesModel", "FK_TitleLiens_Titles", "TitleLien")>
Public ReadOnly Property TitleLiens() As EntityCollection(Of TitleLien)
    Get
        ' FK_TitleLiens_Titles has One at the title end and Many at the lien end, so each lien in
        ' this collection belongs to exactly this title.
        Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of TitleLien)("TitlesModel.FK_TitleLiens_Titles", "TitleLien")
    End Get
End Property
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleLien")>
<Serializable()>
Partial Public Class TitleLien
    Inherits EntityObject
    Implements ILien
    Implements ITitleLien

''' <summary>
''' One member implements ID for both ILien and ITitleLien, so both interfaces see the same value.
''' The setter is guarded in the same way as Title.ID.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer Implements ILien.ID, ITitleLien.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

''' <summary>
''' Not nullable, so a new lien holds 0 until it is set. Unlike the key, this setter reports every
''' assignment, including one of the same value.
''' </summary>
<EdmScalarPropertyAttribute(IsNullable:=False)>
Public Property TitleID() As Integer Implements ILien.TitleID, ITitleLien.TitleID
    Get
        Return _TitleID
    End Get
    Set(ByVal value As Integer)
        ReportPropertyChanging("TitleID") : _TitleID = value : ReportPropertyChanged("TitleID")
    End Set
End Property
Private _TitleID As Integer

<EdmScalarPropertyAttribute()>
Public Property Number() As String Implements ILien.Number, ITitleLien.Number
    Get
        Return _Number
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Number") : _Number = value : ReportPropertyChanged("Number")
    End Set
End Property
Private _Number As String

<EdmScalarPropertyAttribute()>
Public Property Line1() As String Implements ILien.Line1, ITitleLien.Line1
    Get
        Return _Line1
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Line1") : _Line1 = value : ReportPropertyChanged("Line1")
    End Set
End Property
Private _Line1 As String

<EdmScalarPropertyAttribute()>
Public Property Line2() As String Implements ILien.Line2, ITitleLien.Line2
    Get
        Return _Line2
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Line2") : _Line2 = value : ReportPropertyChanged("Line2")
    End Set
End Property
Private _Line2 As String

<EdmScalarPropertyAttribute()>
Public Property Line3() As String Implements ILien.Line3, ITitleLien.Line3
    Get
        Return _Line3
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Line3") : _Line3 = value : ReportPropertyChanged("Line3")
    End Set
End Property
Private _Line3 As String

<EdmScalarPropertyAttribute()>
Public Property Line4() As String Implements ILien.Line4, ITitleLien.Line4
    Get
        Return _Line4
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Line4") : _Line4 = value : ReportPropertyChanged("Line4")
    End Set
End Property
Private _Line4 As String

<EdmScalarPropertyAttribute()>
Public Property Released() As Boolean? Implements ILien.Released, ITitleLien.Released
    Get
        Return _Released
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Released") : _Released = value : ReportPropertyChanged("Released")
    End Set
End Property
Private _Released As Boolean?

''' <summary>
''' Implements ILien.ReleaseDateTime and ITitleLien.ReleasedOn, so the same value appears under two
''' names depending on the interface used.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ReleaseDateTime() As Date? Implements ILien.ReleaseDateTime, ITitleLien.ReleasedOn
    Get
        Return _ReleaseDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("ReleaseDateTime") : _ReleaseDateTime = value : ReportPropertyChanged("ReleaseDateTime")
    End Set
End Property
Private _ReleaseDateTime As Date?

<EdmScalarPropertyAttribute()>
Public Property Notes() As String Implements ILien.Notes, ITitleLien.Notes
    Get
        Return _Notes
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Notes") : _Notes = value : ReportPropertyChanged("Notes")
    End Set
End Property
Private _Notes As String

<EdmScalarPropertyAttribute()>
Public Property DocID() As Integer? Implements ILien.DocID, ITitleLien.DocID
    Get
        Return _DocID
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("DocID") : _DocID = value : ReportPropertyChanged("DocID")
    End Set
End Property
Private _DocID As Integer?

''' <summary>
''' Pages and the properties after it implement neither lien interface, so they can be reached only
''' through TitleLien itself.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Pages() As Integer?
    Get
        Return _Pages
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("Pages") : _Pages = value : ReportPropertyChanged("Pages")
    End Set
End Property
Private _Pages As Integer?

''' <summary>
''' CopiedLien and RecreateDocument below are three-state Boolean? flags, set independently of each
''' other.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property CopiedLien() As Boolean?
    Get
        Return _CopiedLien
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("CopiedLien") : _CopiedLien = value : ReportPropertyChanged("CopiedLien")
    End Set
End Property
Private _CopiedLien As Boolean?

<EdmScalarPropertyAttribute()>
Public Property RecreateDocument() As Boolean?
    Get
        Return _RecreateDocument
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("RecreateDocument") : _RecreateDocument = value : ReportPropertyChanged("RecreateDocument")
    End Set
End Property
Private _RecreateDocument As Boolean?

<EdmScalarPropertyAttribute()>
Public Property TermDocID() As Integer?
    Get
        Return _TermDocID
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("TermDocID") : _TermDocID = value : ReportPropertyChanged("TermDocID")
    End Set
End Property
Private _TermDocID As Integer?

''' <summary>
''' A nullable user number with no navigation property declared for it in this class.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property CreatedBy() As Integer?
    Get
        Return _CreatedBy
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("CreatedBy") : _CreatedBy = value : ReportPropertyChanged("CreatedBy")
    End Set
End Property
Private _CreatedBy As Integer?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleBrand")>
<Serializable()>
Partial Public Class TitleBrand
    Inherits EntityObject
    Implements IBrand

''' <summary>
''' Same guarded key setter as Title.ID. TitleBrand carries Alpha, Code, Name and Active, and all of
''' them except the key may be Nothing.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer Implements IBrand.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

<EdmScalarPropertyAttribute()>
Public Property Alpha() As String Implements IBrand.Alpha
    Get
        Return _Alpha
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Alpha") : _Alpha = value : ReportPropertyChanged("Alpha")
    End Set
End Property
Private _Alpha As String

''' <summary>
''' Code is a string in TitleBrand, unlike Title.BrandCode, which is an Integer?.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Code() As String Implements IBrand.Code
    Get
        Return _Code
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Code") : _Code = value : ReportPropertyChanged("Code")
    End Set
End Property
Private _Code As String

<EdmScalarPropertyAttribute()>
Public Property Name() As String Implements IBrand.Name
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String

<EdmScalarPropertyAttribute()>
Public Property Active() As Boolean? Implements IBrand.Active
    Get
        Return _Active
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Active") : _Active = value : ReportPropertyChanged("Active")
    End Set
End Property
Private _Active As Boolean?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleColor")>
<Serializable()>
Partial Public Class TitleColor
    Inherits EntityObject
    Implements IColor

''' <summary>
''' TitleColor has the same shape as TitleBrand without Alpha: a guarded integer key, then Code,
''' Name and a three-state Active flag.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer Implements IColor.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

<EdmScalarPropertyAttribute()>
Public Property Code() As String Implements IColor.Code
    Get
        Return _Code
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Code") : _Code = value : ReportPropertyChanged("Code")
    End Set
End Property
Private _Code As String

<EdmScalarPropertyAttribute()>
Public Property Name() As String Implements IColor.Name
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String

<EdmScalarPropertyAttribute()>
Public Property Active() As Boolean? Implements IColor.Active
    Get
        Return _Active
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Active") : _Active = value : ReportPropertyChanged("Active")
    End Set
End Property
Private _Active As Boolean?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleMake")>
<Serializable()>
Partial Public Class TitleMake
    Inherits EntityObject
    Implements IMake

''' <summary>
''' In TitleMake, ID is an ordinary non-nullable column and not the key. Its setter has no guard, so
''' it reports every assignment, including one of the same value.
''' </summary>
<EdmScalarPropertyAttribute(IsNullable:=False)>
Public Property ID() As Integer Implements IMake.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        ' Because ID is not the key here, changing it on an attached make is an ordinary property
        ' change rather than a key change.
        ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

''' <summary>
''' Code is the entity key of TitleMake, so two makes with the same Code are the same entity to the
''' context.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property Code() As String Implements IMake.Code
    Get
        Return _Code
    End Get
    Set(ByVal value As String)
        ' Visual Basic's <> on strings treats Nothing as equal to "". With the field at "", an
        ' assignment of Nothing is skipped and the key stays "".
        If _Code <> value Then ReportPropertyChanging("Code") : _Code = value : ReportPropertyChanged("Code")
    End Set
End Property
''' <summary>
''' Starting at "" rather than Nothing means a new make has a non-Nothing key value before any
''' assignment.
''' </summary>
Private _Code As String = ""

<EdmScalarPropertyAttribute()>
Public Property Name() As String Implements IMake.Name
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String

<EdmScalarPropertyAttribute()>
Public Property Active() As Boolean? Implements IMake.Active
    Get
        Return _Active
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Active") : _Active = value : ReportPropertyChanged("Active")
    End Set
End Property
Private _Active As Boolean?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleModel")>
<Serializable()>
Partial Public Class TitleModel
    Inherits EntityObject
    Implements IModel

''' <summary>
''' TitleModel uses an integer key with the guarded setter, unlike TitleMake, whose key is Code.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer Implements IModel.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

<EdmScalarPropertyAttribute()>
Public Property Code() As String Implements IModel.Code
    Get
        Return _Code
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Code") : _Code = value : ReportPropertyChanged("Code")
    End Set
End Property
Private _Code As String

<EdmScalarPropertyAttribute()>
Public Property Name() As String Implements IModel.Name
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String

<EdmScalarPropertyAttribute()>
Public Property Active() As Boolean? Implements IModel.Active
    Get
        Return _Active
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Active") : _Active = value : ReportPropertyChanged("Active")
    End Set
End Property
Private _Active As Boolean?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleOdometerFlag")>
<Serializable()>
Partial Public Class TitleOdometerFlag
    Inherits EntityObject
    Implements IOdometerFlag

''' <summary>
''' Same shape as TitleColor: a guarded integer key, then Code, Name and Active.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer Implements IOdometerFlag.ID
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

<EdmScalarPropertyAttribute()>
Public Property Code() As String Implements IOdometerFlag.Code
    Get
        Return _Code
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Code") : _Code = value : ReportPropertyChanged("Code")
    End Set
End Property
Private _Code As String

<EdmScalarPropertyAttribute()>
Public Property Name() As String Implements IOdometerFlag.Name
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String

<EdmScalarPropertyAttribute()>
Public Property Active() As Boolean? Implements IOdometerFlag.Active
    Get
        Return _Active
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Active") : _Active = value : ReportPropertyChanged("Active")
    End Set
End Property
Private _Active As Boolean?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitleBodyType")>
<Serializable()>
Partial Public Class TitleBodyType
    Inherits EntityObject

''' <summary>
''' As in TitleMake, ID here is a non-key, non-nullable column with an unguarded setter.
''' </summary>
<EdmScalarPropertyAttribute(IsNullable:=False)>
Public Property ID() As Integer
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property Code() As String
    Get
        Return _Code
    End Get
    Set(ByVal value As String)
        ' The same guard as TitleMake.Code: setting Nothing while the field is "" is skipped, and
        ' setting the current code again reports nothing.
        If _Code <> value Then ReportPropertyChanging("Code") : _Code = value : ReportPropertyChanged("Code")
    End Set
End Property
''' <summary>
''' The key starts at "", not Nothing.
''' </summary>
Private _Code As String = ""

<EdmScalarPropertyAttribute()>
Public Property Name() As String
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String

<EdmScalarPropertyAttribute()>
Public Property Active() As Boolean?
    Get
        Return _Active
    End Get
    Set(ByVal value As Boolean?)
        ReportPropertyChanging("Active") : _Active = value : ReportPropertyChanged("Active")
    End Set
End Property
Private _Active As Boolean?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="ProtectedVin")>
<Serializable()>
Partial Public Class ProtectedVin
    Inherits EntityObject

''' <summary>
''' Guarded integer key. The VIN, reason and two dates that follow are all optional.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

<EdmScalarPropertyAttribute()>
Public Property VIN() As String
    Get
        Return _VIN
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("VIN") : _VIN = value : ReportPropertyChanged("VIN")
    End Set
End Property
Private _VIN As String

<EdmScalarPropertyAttribute()>
Public Property Reason() As String
    Get
        Return _Reason
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Reason") : _Reason = value : ReportPropertyChanged("Reason")
    End Set
End Property
Private _Reason As String

''' <summary>
''' StartDate and ExpirationDate are each optional. Neither setter checks that one comes before the
''' other.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property StartDate() As Date?
    Get
        Return _StartDate
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("StartDate") : _StartDate = value : ReportPropertyChanged("StartDate")
    End Set
End Property
Private _StartDate As Date?

<EdmScalarPropertyAttribute()>
Public Property ExpirationDate() As Date?
    Get
        Return _ExpirationDate
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("ExpirationDate") : _ExpirationDate = value : ReportPropertyChanged("ExpirationDate")
    End Set
End Property
Private _ExpirationDate As Date?
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="User")>
<Serializable()>
Partial Public Class User
    Inherits EntityObject

''' <summary>
''' The key of User is named UserID rather than ID. Program adds a User, calls SaveChanges and then
''' copies UserID into Title.IssuedBy, so the title gets whatever value the save leaves here.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property UserID() As Integer
    Get
        Return _UserID
    End Get
    Set(ByVal value As Integer)
        ' Same guard as the other key setters: an equal value reports nothing.
        If _UserID <> value Then ReportPropertyChanging("UserID") : _UserID = value : ReportPropertyChanged("UserID")
    End Set
End Property
Private _UserID As Integer

''' <summary>
''' Program prints this name through Title.IssuedByEmployee after reading the title back.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Name() As String
    Get
        Return _Name
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Name") : _Name = value : ReportPropertyChanged("Name")
    End Set
End Property
Private _Name As String
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="TitlesEventLog")>
<Serializable()>
Partial Public Class TitlesEventLog
    Inherits EntityObject

''' <summary>
''' Guarded integer key. The other columns of an event row are plain values with no navigation
''' properties in this class.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer

''' <summary>
''' A string, while Title.TitleAction is a LogActionTypes enum. GetEventDescription formats that
''' enum by its name, such as "Surrendered".
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property ActionType() As String
    Get
        Return _ActionType
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("ActionType") : _ActionType = value : ReportPropertyChanged("ActionType")
    End Set
End Property
Private _ActionType As String

<EdmScalarPropertyAttribute()>
Public Property Details() As String
    Get
        Return _Details
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Details") : _Details = value : ReportPropertyChanged("Details")
    End Set
End Property
Private _Details As String

''' <summary>
''' EntryDateTime and EventDateTime are two separate optional dates, and neither setter fills the
''' other.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property EntryDateTime() As Date?
    Get
        Return _EntryDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("EntryDateTime") : _EntryDateTime = value : ReportPropertyChanged("EntryDateTime")
    End Set
End Property
Private _EntryDateTime As Date?

<EdmScalarPropertyAttribute()>
Public Property EventDateTime() As Date?
    Get
        Return _EventDateTime
    End Get
    Set(ByVal value As Date?)
        ReportPropertyChanging("EventDateTime") : _EventDateTime = value : ReportPropertyChanged("EventDateTime")
    End Set
End Property
Private _EventDateTime As Date?

''' <summary>
''' A string named Title, not a Title entity, so it holds text and no reference to a title object.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Title() As String
    Get
        Return _Title
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Title") : _Title = value : ReportPropertyChanged("Title")
    End Set
End Property
Private _Title As String

''' <summary>
''' A nullable number with no relationship attribute in this class, so the row holds either Nothing
''' or a number and no navigation links it to a Title.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property TitleID() As Integer?
    Get
        Return _TitleID
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("TitleID") : _TitleID = value : ReportPropertyChanged("TitleID")
    End Set
End Property
Private _TitleID As Integer?

''' <summary>
''' Like TitleID, a plain nullable number, here for the user.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property UserID() As Integer?
    Get
        Return _UserID
    End Get
    Set(ByVal value As Integer?)
        ReportPropertyChanging("UserID") : _UserID = value : ReportPropertyChanged("UserID")
    End Set
End Property
Private _UserID As Integer?

''' <summary>
''' Free text for the event row, stored as given.
''' </summary>
<EdmScalarPropertyAttribute()>
Public Property Workstation() As String
    Get
        Return _Workstation
    End Get
    Set(ByVal value As String)
        ReportPropertyChanging("Workstation") : _Workstation = value : ReportPropertyChanged("Workstation")
    End Set
End Property
Private _Workstation As String
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="Document")>
<Serializable()>
Partial Public Class Document
    Inherits EntityObject

''' <summary>
''' Only the key is declared in this class. Its setter is guarded like the others.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer
End Class

<EdmEntityTypeAttribute(NamespaceName:="TitlesModel", Name:="FeeInput")>
<Serializable()>
Partial Public Class FeeInput
    Inherits EntityObject

''' <summary>
''' As with Document, only the guarded integer key is declared here.
''' </summary>
<EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
Public Property ID() As Integer
    Get
        Return _ID
    End Get
    Set(ByVal value As Integer)
        If _ID <> value Then ReportPropertyChanging("ID") : _ID = value : ReportPropertyChanged("ID")
    End Set
End Property
Private _ID As Integer
End Class

End Namespace
