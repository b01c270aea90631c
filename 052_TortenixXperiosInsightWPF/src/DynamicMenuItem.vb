' Describes one dynamic menu entry: its kind and a caption mask, plus, depending on which of the
' four constructors is used, communication info, a document name and ID, or a function key with
' arguments. FunctionKey is an empty string unless the function-key constructor supplies one.
' CommunicationInfo is Nothing in the two constructors that take none.
#Region "Imports"

Imports Tortenix.Xperios.ViewModels

#End Region

Public Class DynamicMenuItem

#Region "Properities"

	''' <summary>
	''' Members carry explicit numbers, so reordering them does not change their integer values.
	''' Values 0 to 18 mostly pair single and multiple variants.
	''' </summary>
	Public Enum DynamicMenuTypeEnum
		SingleWrite = 0
		MultipleWrite = 1
		SingleLabel = 2
		MultipleLabel = 3
		SingleExtract = 4
		MultipleExtract = 5
		SingleSMS = 6
		MultipleSMS = 7
		SingleEmail = 8
		MultipleEmail = 9
		Print = 10
		SingleMailMerge = 11
		MultipleMailMerge = 12
		CreateSingleWriteDocument = 13
		CreateMultipleWriteDocument = 14
		CreateSingleLabelDocument = 15
		CreateMultipleLabelDocument = 16
		CreateSingleMailMergeDocument = 17
		CreateMultipleMailMergeDocument = 18

		ManageWriteMenus = 19
		ManageLabelMenus = 20
		ManageWordMenus = 21

		SinglePhoneLandLine = 22
		SinglePhoneMobile = 23
	End Enum

	Public Property DynamicMenuType As DynamicMenuTypeEnum
	Public Property CommunicationInfo As CommunicationInfoViewModel
	Public Property CaptionMask As String
	Public Property FunctionKey As String
	Public Property Arguments As Object
	Public Property DocumentName As String

	Public Property DocumentID As Guid

	Public ReadOnly Property DocumentStream As IO.Stream
		Get
			If DocumentID <> Nothing Then
				Return m_DocumentStream
			End If

			Return m_DocumentStream
		End Get
	End Property

	Private m_DocumentStream As IO.Stream

#End Region

#Region "Constructors"

	Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, CommunicationInfo As CommunicationInfoViewModel, CaptionMask As String)

		Me.DynamicMenuType = DynamicMenuType
		Me.CommunicationInfo = CommunicationInfo
		Me.FunctionKey = ""
		Me.CaptionMask = CaptionMask
	End Sub

	Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, DocumentName As String, CommunicationInfo As CommunicationInfoViewModel, CaptionMask As String, DocumentID As Guid)

		Me.DynamicMenuType = DynamicMenuType
		Me.DocumentName = DocumentName
		Me.CommunicationInfo = CommunicationInfo
		Me.FunctionKey = ""
		Me.CaptionMask = CaptionMask
		' Only this constructor sets DocumentID; the others leave it as Guid.Empty.
		Me.DocumentID = DocumentID
	End Sub

	Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, CaptionMask As String)

		Me.DynamicMenuType = DynamicMenuType
		Me.CommunicationInfo = Nothing
		Me.FunctionKey = ""
		Me.CaptionMask = CaptionMask
	End Sub


	''' <summary>
	''' The argument array is stored in an Object property, so readers must cast it back to an
	''' array.
	''' </summary>
	Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, FunctionKey As String, CaptionMask As String, Arguments() As Object)

		Me.DynamicMenuType = DynamicMenuType
		Me.CommunicationInfo = Nothing
		Me.FunctionKey = FunctionKey
		Me.CaptionMask = CaptionMask
		Me.Arguments = Arguments
	End Sub

#End Region

End Class
