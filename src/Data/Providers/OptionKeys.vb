' Holds fixed option-key strings as read-only properties of OptionKeys, and the Options module
' keeps one shared instance so callers write Options.Keys.Name. Each getter returns the same
' literal on every call, so key values never change at run time.
Namespace ZENRATOR.Titles.Data.Providers
Public Class OptionKeys

	Public ReadOnly Property AutoNumberFormat As String
		Get
			Return "TitlesAutoNumberFormat"
		End Get
	End Property

	Public ReadOnly Property NextAutoNumber As String
		Get
			Return "TitlesNextAutoNumber"
		End Get
	End Property

	Public ReadOnly Property RecordedTitleDocType As String
		Get
			Return "TitlesRecordedTitleDocType"
		End Get
	End Property

	Public ReadOnly Property RecordedLienDocType As String
		Get
			Return "TitlesRecordedLienDocType"
		End Get
	End Property

	''' <summary>
	''' The returned key says TitleGrantorName while the property is RecordedGrantorName, so
	''' renaming the property leaves the key unchanged.
	''' </summary>
	Public ReadOnly Property RecordedGrantorName As String
		Get
			Return "TitlesRecordedTitleGrantorName"
		End Get
	End Property

	Public ReadOnly Property RecordedCashDrawer As String
		Get
			Return "TitlesRecordedCashDrawer"
		End Get
	End Property
	Public ReadOnly Property RecordedTitleDepartment As String
		Get
			Return "TitlesRecordedTitleDepartment"
		End Get
	End Property
	Public ReadOnly Property RecordedLienDepartment As String
		Get
			Return "TitlesRecordedLienDepartment"
		End Get
	End Property
	Public ReadOnly Property TitlePrinter As String
		Get
			Return "TitlesTitlePrinter"
		End Get
	End Property

	Public ReadOnly Property TitlePrintCopies
		Get
			Return "TitlesTitlePrintCopies"
		End Get
	End Property

	Public ReadOnly Property TransferOwnerAsSeller As String
		Get
			Return "TitlesTransferOwnerAsSeller"
		End Get
	End Property
End Class

''' <summary>
''' The keys, as TitlesProvider reads them: Options.Keys.
''' </summary>
Public Module Options
	''' <summary>
	''' ReadOnly stops the Keys reference from being reassigned.
	''' </summary>
	Public ReadOnly Keys As New OptionKeys
End Module
End Namespace
