' Describes one row of a teacher data import and carries it through three stages: checking,
' matching and saving. The Import attributes on each property declare the per-column rules:
' mandatory, unique, email, post code, phone number, fixed values and a shared group number.
' ValidateAsync rejects a row whose pay reference already belongs to a teacher. CrossRefAsync
' looks for an existing contact with matching details and keeps its ID in TeacherID. CommitAsync
' reads that ID to decide whether it must first create a new contact before it saves the teacher
' record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TeacherWB
	Inherits ImportModelBase

	Private _PayReference As String
	''' <summary>
	''' Marked both mandatory and unique in the import rules. ValidateAsync also checks it against
	''' teachers already stored on the server.
	''' </summary>
	<Import(Mandatory:=True, Unique:=True)>
	Public Property PayReference As String
		Get
			Return _PayReference
		End Get
		Set(value As String)
			_PayReference = value
		End Set
	End Property

	Private _Title As String
	<Import(Mandatory:=False)>
	Public Property Title As String
		Get
			Return _Title
		End Get
		Set(value As String)
			_Title = value
		End Set
	End Property

	Private _FirstName As String
	<Import(Mandatory:=True)>
	Public Property FirstName As String
		Get
			Return _FirstName
		End Get
		Set(value As String)
			_FirstName = value
		End Set
	End Property

	Private _LastName As String
	<Import(Mandatory:=True)>
	Public Property LastName As String
		Get
			Return _LastName
		End Get
		Set(value As String)
			_LastName = value
		End Set
	End Property

	Private _WorkEmail As String
	<Import(Mandatory:=True, Email:=True)>
	Public Property WorkEmail As String
		Get
			Return _WorkEmail
		End Get
		Set(value As String)
			_WorkEmail = value
		End Set
	End Property

	Private _AddressLine1 As String
	''' <summary>
	''' AddressLine1, PostCode, LandLine and Mobile all carry MandatoryGroupNo 1, so they are
	''' grouped under one shared rule rather than each being mandatory on its own.
	''' </summary>
	<Import(Mandatory:=False, MandatoryGroupNo:=1)>
	Public Property AddressLine1 As String
		Get
			Return _AddressLine1
		End Get
		Set(value As String)
			_AddressLine1 = value
		End Set
	End Property

	Private _AddressLine2 As String
	<Import(Mandatory:=False)>
	Public Property AddressLine2 As String
		Get
			Return _AddressLine2
		End Get
		Set(value As String)
			_AddressLine2 = value
		End Set
	End Property

	Private _Town As String
	<Import(Mandatory:=False)>
	Public Property Town As String
		Get
			Return _Town
		End Get
		Set(value As String)
			_Town = value
		End Set
	End Property

	Private _County As String
	<Import(Mandatory:=False)>
	Public Property County As String
		Get
			Return _County
		End Get
		Set(value As String)
			_County = value
		End Set
	End Property

	Private _PostCode As String
	<Import(Mandatory:=False, PostCode:=True, MandatoryGroupNo:=1)>
	Public Property PostCode As String
		Get
			Return _PostCode
		End Get
		Set(value As String)
			_PostCode = value
		End Set
	End Property

	Private _LandLine As String
	<Import(Mandatory:=False, TelNo:=True, MandatoryGroupNo:=1)>
	Public Property LandLine As String
		Get
			Return _LandLine
		End Get
		Set(value As String)
			_LandLine = value
		End Set
	End Property

	Private _Mobile As String
	<Import(Mandatory:=False, TelNo:=True, MandatoryGroupNo:=1)>
	Public Property Mobile As String
		Get
			Return _Mobile
		End Get
		Set(value As String)
			_Mobile = value
		End Set
	End Property

	Private _DateStarted As Date?
	<Import(Mandatory:=False)>
	Public Property DateStarted As Date?
		Get
			Return _DateStarted
		End Get
		Set(value As Date?)
			_DateStarted = value
		End Set
	End Property

	Private _DateFinished As Date?
	<Import(Mandatory:=False)>
	Public Property DateFinished As Date?
		Get
			Return _DateFinished
		End Get
		Set(value As Date?)
			_DateFinished = value
		End Set
	End Property

	Private _Contracted As String
	''' <summary>
	''' The allowed values are written as a pipe-separated list, so only "Y" or "N" are listed.
	''' </summary>
	<Import(Mandatory:=True, MustBe:=True, MustBeValues:="Y|N")>
	Public Property Contracted As String
		Get
			Return _Contracted
		End Get
		Set(value As String)
			_Contracted = value
		End Set
	End Property

	Private _DBSCheckDate As Date?
	<Import(Mandatory:=False)>
	Public Property DBSCheckDate As Date?
		Get
			Return _DBSCheckDate
		End Get
		Set(value As Date?)
			_DBSCheckDate = value
		End Set
	End Property

	Private _DBSRef As String
	<Import(Mandatory:=False)>
	Public Property DBSRef As String
		Get
			Return _DBSRef
		End Get
		Set(value As String)
			_DBSRef = value
		End Set
	End Property

	Private _TeacherID As Guid
	''' <summary>
	''' Marked as an internal column rather than one read from the import. It stays Guid.Empty until
	''' CrossRefAsync copies in a matched contact's ID or CommitAsync creates a new one.
	''' </summary>
	<Import(InternalColumn:=True)>
	Public Property TeacherID As Guid
		Get
			Return _TeacherID
		End Get
		Set(value As Guid)
			_TeacherID = value
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Reports through ErrorAction with code 1 when the lookup itself fails and code 0 when the pay
	''' reference is already taken. It returns False in both cases and True only when no teacher
	''' holds this pay reference.
	''' </summary>
	Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
		Dim proxy As New TeacherProxy
		Dim teacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await proxy.TeacherLookupByPayReferenceAsync(PayReference)
		If Not teacherReply.Success Then
			ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & teacherReply.ErrorContext.Message)
			Return False
		End If
		' Any match at all counts as a clash. Only the first match's name goes into the message.
		If teacherReply.ModelList.Count > 0 Then
			ErrorAction(0, XperiosLanguage.GetLanguageString("PayRefAlreadyAllocated_Label", "PayReference already allocated to existing Teacher") & " " & teacherReply.ModelList(0).FirstName & " " & teacherReply.ModelList(0).LastName)
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Looks for an existing individual by title, names, the Teacher category, first address line
	''' and both phone numbers. It returns False when either server call fails or when the match is
	''' already a teacher.
	''' </summary>
	Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
		Dim contactProxy As New ContactProxy

		Dim contactReply As ServerModelListReplyContext(Of Contact_SelectMatchingIndividualModel) = Await contactProxy.SelectMatchingIndividualAsync(Title, FirstName, LastName, XperiosEnums.ContactCategoryEnum.Teacher, AddressLine1, "", LandLine, Mobile)
		If Not contactReply.Success Then
			ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & contactReply.ErrorContext.Message)
			Return False
		End If
		' Only the first matching contact is considered, even when the search returns several.
		If contactReply.ModelList.Count > 0 Then
			Dim contactModelReply As ServerModelReplyContext(Of ContactModel)
			contactModelReply = Await contactProxy.GetContactModelAsync(contactReply.ModelList(0).ContactID)
			If Not contactModelReply.Success Then
				ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & contactModelReply.ErrorContext.Message)
				Return False
			End If
			Dim ContactModel = contactModelReply.Model
			' ContactCategory is tested as a set of flags. The And keeps only the Teacher bit, so
			' a contact that is a Teacher plus other categories is still rejected.
			If (ContactModel.ContactCategory And XperiosEnums.ContactCategoryEnum.Teacher) = XperiosEnums.ContactCategoryEnum.Teacher Then
				ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("TeacherAlreadyExists_Label", "A teacher having these details already exists with a different Pay Reference"))
				Return False
			End If

			' Storing the matched contact's ID here tells CommitAsync to skip creating a contact
			' and attach the teacher record to this one.
			TeacherID = contactReply.ModelList(0).ContactID
		End If
		Return True
	End Function

	Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
		' An empty ID means no contact was matched. A new GUID then serves as both the ContactID
		' and the TeacherID, so the two records share one key.
		If TeacherID = Guid.Empty Then
			TeacherID = Guid.NewGuid
			Dim ContactModel As New ContactModel With {.ContactID = TeacherID, .Individual = True, .Title = Title, .FirstName = FirstName, .LastName = LastName, .WorkEmail = WorkEmail, .AddressLine1 = AddressLine1, .AddressLine2 = AddressLine2, .Town = Town, .County = County, .PostCode = PostCode, .LandLine1 = LandLine, .Mobile1 = Mobile}
			Dim contactProxy As New ContactProxy
			Dim contactReply As ServerReplyContext = Await contactProxy.UpdateContactModelAsync(ContactModel)
			' On failure the method returns before the teacher record is written.
			If Not contactReply.Success Then
				ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & contactReply.ErrorContext.Message)
				Return False
			End If
		End If

		' Contracted is not passed on here. ContactModel is left as Nothing because the contact
		' details were either saved just above or already exist under the same ID.
		Dim TeacherModel As New TeacherModel With {.TeacherID = TeacherID, .DateStarted = DateStarted, .DateFinished = DateFinished, .PayReference = PayReference, .DBSCheck = DBSCheckDate, .DBSCheckRef = DBSRef, .ContactModel = Nothing}

		Dim teacherProxy As New TeacherProxy
		' Runs on both paths, whether the contact was matched by CrossRefAsync or created just
		' above.
		Dim teacherReply As ServerReplyContext = Await teacherProxy.UpdateTeacherModelAsync(TeacherModel)
		If Not teacherReply.Success Then
			ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & teacherReply.ErrorContext.Message)
			Return False
		End If

		Return True
	End Function

End Class
