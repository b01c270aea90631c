' Exposes tuition applicant fields to bindings. Each value is read from ItemModel when one is
' loaded, else from the lookup row behind LKViewModel, else a default. Setters write only to
' ItemModel and raise change notifications when ChangePropertyValue reports a change. They then
' mark the model, this view model and, when attached, the parent collection as modified, and
' finish by calling PropertyModified with the old value. Labels and tooltips prefer user-defined
' text and fall back to language strings, while each _Visible property lets
' UserCodeCheckVisibility decide before applying its own rule. The AcademicYear_ properties are
' read-only views of AcademicYear_AcademicYearLK, and fetching and saving go through
' ItemHandlerObj under the TuitionApplicants item type.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel


    ''' <summary>
    ''' For this field and the other non-AcademicYear_ fields in this file, the user-label key and
    ''' the language key are both the plain field name; the AcademicYear_ labels further down use
    ''' different keys for the two lookups.
    ''' </summary>
    Public Overrides ReadOnly Property Term6InvoiceLineID_Label() As String
        Get

            ' A True result from UserGetLabelDsc means varLabel now holds the user label, and that
            ' label is what the getter returns below.
            Dim varLabel As String = ""

            ' A user-defined label wins; otherwise the language string for this key is used, with
            ' the English text as its default.
            If Not UserGetLabelDsc("Term6InvoiceLineID", varLabel) Then
                Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If

            Return varLabel

        End Get
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip() As String
        Get

            ' UserDefinedToolTip is looked up by the bare field name, while the language fallback
            ' uses the field name plus "_ToolTip", so the two sources use different keys for the
            ' same field.
            Dim varToolTip As String = UserDefinedToolTip("Term6InvoiceLineID")

            ' An empty user tooltip counts as none, so a field's tooltip cannot be set to blank
            ' through UserDefinedToolTip.
            If varToolTip = "" Then
                varToolTip = XperiosLanguage.GetLanguageString("Term6InvoiceLineID_ToolTip", "Enter Term 6 Invoice Line ID")
            End If

            Return varToolTip

        End Get
    End Property

    ''' <summary>
    ''' Nullable transfer source. Reads go to ItemModel, then to the lookup row's "TransferedFrom"
    ''' value, then to Nothing. The setter writes only to ItemModel, so an instance backed only by a
    ''' lookup row ignores assignments.
    ''' </summary>
    Public Overrides Property TransferedFrom() As Guid?
        Get

            ' In design mode the getter returns before ItemModel or the lookup is touched, so a
            ' designer can render the property with no loaded data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                ' A model whose TransferedFrom holds no value yields Nothing rather than a Guid.
                If ItemModel.TransferedFrom.HasValue Then
                    Return ItemModel.TransferedFrom
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("TransferedFrom")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid?)

            If ItemModel IsNot Nothing Then

                ' OldValue is read before ChangePropertyValue runs so PropertyModified can be told
                ' what the field held before the assignment; the Boolean that ChangePropertyValue
                ' returns gates only the notifications.
                Dim OldValue As Guid? = ItemModel.TransferedFrom

                ' When ChangePropertyValue returns False no PropertyChanged events fire, but the
                ' marking steps after this If still run.
                If ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom") Then
                    RaisePropertyChanged("TransferedFrom")
                    ' TransferedFrom_Visible is raised with the value so bindings re-read
                    ' visibility once the transfer source changes.
                    RaisePropertyChanged("TransferedFrom_Visible")
                    ' The _TransferedFromLK notification lets a bound display of the linked record
                    ' refresh along with the ID.
                    RaisePropertyChanged("TransferedFrom_TransferedFromLK")
                End If

                ' MarkAsModified, the Modified flags and PropertyModified sit outside the If, so
                ' an assignment marks the record dirty even when ChangePropertyValue reports no
                ' change.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                ' Modified on this view model is set for attached and unattached instances alike.
                Modified = True

                ' PropertyModified runs last, when ItemModel and every flag already reflect the
                ' assignment.
                PropertyModified("TransferedFrom", OldValue, True)

            End If

        End Set
    End Property

    Public Overrides ReadOnly Property TransferedFrom_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("TransferedFrom", varLabel) Then
                ' The language default keeps the field's spelling "Transfered" in the text shown
                ' to users.
                Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If

            Return varLabel

        End Get
    End Property

    Public Overrides ReadOnly Property TransferedFrom_ToolTip() As String
        Get

            Dim varToolTip As String = UserDefinedToolTip("TransferedFrom")

            If varToolTip = "" Then
                varToolTip = XperiosLanguage.GetLanguageString("TransferedFrom_ToolTip", "Enter Transfered From")
            End If

            Return varToolTip

        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to table tblTuitionApplicant and column TuitionApplicant.
    ''' Unlike TransferedFrom it is a plain Guid declared here, not an override, so callers never
    ''' receive Nothing from it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant() As Guid
        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.TuitionApplicant
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                ' The lookup row stores this value under the key "ID", not "TuitionApplicant".
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("ID")
            Else
                ' Guid is a value type, so Nothing here yields Guid.Empty.
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.TuitionApplicant

                ' Only the value is notified, because TuitionApplicant_Visible never reads the
                ' value and so cannot change with it.
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("TuitionApplicant", OldValue, True)

            End If

        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("TuitionApplicant", varLabel) Then
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If

            Return varLabel

        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get

            ' User code decides first; only Notspecified falls through to this property's own
            ' rule.
            Select Case UserCodeCheckVisibility("TuitionApplicant")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no user rule this field is always shown, even when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                ' Any other result from UserCodeCheckVisibility hides the field.
                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get

            Dim varToolTip As String = UserDefinedToolTip("TuitionApplicant")

            If varToolTip = "" Then
                varToolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If

            Return varToolTip

        End Get
    End Property

    ''' <summary>
    ''' Same read order and setter sequence as TransferedFrom, keyed "VATCode" in both the model and
    ''' the lookup row.
    ''' </summary>
    Public Overrides Property VATCode() As Guid?
        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid?)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid? = ItemModel.VATCode

                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    ' VATCode_Visible and VATCode_VATCodeLK are raised with the value so bindings
                    ' re-read visibility and the linked display for the new code.
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("VATCode", OldValue, True)

            End If

        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("VATCode", varLabel) Then
                ' Here the language default text is "VATCode" with no space, the same as the key.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return varLabel

        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip() As String
        Get

            Dim varToolTip As String = UserDefinedToolTip("VATCode")

            If varToolTip = "" Then
                varToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If

            Return varToolTip

        End Get
    End Property

    ''' <summary>
    ''' Non-nullable like TuitionApplicant, but the lookup row is read under the key
    ''' "VenueContactID" itself rather than "ID".
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public Property VenueContactID() As Guid
        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.VenueContactID
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("VenueContactID")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.VenueContactID

                If ChangePropertyValue(ItemModel.VenueContactID, value, "VenueContactID") Then
                    RaisePropertyChanged("VenueContactID")
                    ' This setter refreshes the linked-contact display but raises no _Visible
                    ' notification.
                    RaisePropertyChanged("VenueContactID_VenueContactIDLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True

                PropertyModified("VenueContactID", OldValue, True)

            End If

        End Set
    End Property

    Public ReadOnly Property VenueContactID_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("VenueContactID", varLabel) Then
                Return XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If

            Return varLabel

        End Get
    End Property

    ''' <summary>
    ''' Unlike the AcademicYear_ fields that test for emptiness, Notspecified shows this field in
    ''' every view mode whatever the contact value is.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("VenueContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property VenueContactID_ToolTip() As String
        Get

            Dim varToolTip As String = UserDefinedToolTip("VenueContactID")

            If varToolTip = "" Then
                varToolTip = XperiosLanguage.GetLanguageString("VenueContactID_ToolTip", "Enter Venue Contact ID")
            End If

            Return varToolTip

        End Get
    End Property

    ''' <summary>
    ''' Each field getter calls this afresh, so it reflects whatever LKViewModel holds at that
    ''' moment, including the lookup that InitLookupViewModel assigns.
    ''' </summary>
    Public ReadOnly Property LKTuitionApplicantViewModel() As LKTuitionApplicantViewModel
        Get
            ' CType passes Nothing through, which the field getters rely on, but throws
            ' InvalidCastException if LKViewModel holds another type.
            Return CType(LKViewModel, LKTuitionApplicantViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Attach adds this instance to ParentCollection.VmList; an unattached instance never touches
    ''' the collection's Modified flag.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As PupilActivityViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)

        ' MyBase.New runs before any assignment below, so the base constructor sees none of the
        ' parents, models or flags this constructor sets.
        MyBase.New()

        ' Both flags are already True when InitialiseViewModel runs at the end, so initialisation
        ' sees them set.
        m_CalculateAnyAssociatedHire = True
        m_TuitionIsExpanded = True

        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no collection is passed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached is the flag the setters test before setting ParentCollection.Modified. It takes
        ' the same Attach value that decides the VmList add below, so the two stay in step.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attach = True requires a ParentCollection.
        If Attach Then
            ' The add happens before InitialiseViewModel, so this instance is already in VmList
            ' while initialisation runs.
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set before InitialiseViewModel, so the item type description is already present during
        ' initialisation.
        ItemTypeDsc = "TuitionApplicants"

        ' Runs last, after the item model, lookup view model, parents and flags are assigned.
        InitialiseViewModel()

    End Sub


    ''' <summary>
    ''' Loads this record into Me through ItemHandlerObj with the TuitionApplicants item type and
    ''' returns the server reply unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Any mask passed in is replaced, so every fetch uses ItemIncludeDefault.
        IncludeDependantsMask = ItemIncludeDefault

        Dim response As ServerReplyContext = Await ItemHandlerObj.GetItemAsync(ItemTypes.ItemType_TuitionApplicants, Me, IncludeDependantsMask)

        Return response

    End Function

    ''' <summary>
    ''' Works like the parameterless overload but asks ItemHandlerObj for the record with the given
    ''' ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        IncludeDependantsMask = ItemIncludeDefault

        Dim response As ServerReplyContext = Await ItemHandlerObj.GetItemAsync(ItemTypes.ItemType_TuitionApplicants, Me, ID, IncludeDependantsMask)

        Return response

    End Function

#Region " Linked Tables "

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        If LKViewModel Is Nothing Then

            Dim LKBaseViewModel As ILKBaseViewModel = PupilActivityLK.GetLookupItem(ItemTypes.ItemType_TuitionApplicants, New Guid, LKItemId.TuitionApplicant_Flag)

        End If

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Lookup lists load only for an instance not built over a lookup row.
        If LKViewModel Is Nothing Then

            ' Awaited so the lookup lists are loaded before LoadLinkedTablesAsync completes.
            Await LoadLookupsAsync()

        End If

    End Function

#End Region

#Region " Data Persistence "

    ''' <summary>
    ''' Passes the whole view model, not only ItemModel, to ItemHandlerObj under the
    ''' TuitionApplicants item type, and hands back its reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await ItemHandlerObj.SaveItemAsync(ItemTypes.ItemType_TuitionApplicants, Me)
    End Function

#End Region

#Region " Load Lookup"


    Protected Overrides Sub InitLookupViewModel()

        ' Starts with an empty lookup model so LKTuitionApplicantViewModel and UpdateLKDataAsync
        ' have an object to work with.
        Dim LKTuitionApplicantViewModel As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = New LKTuitionApplicantModel}

        ' Once LKViewModel holds this lookup, field getters on an instance with no ItemModel read
        ' from its lookup row instead of reaching their Else branch.
        LKViewModel = LKTuitionApplicantViewModel

    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Dim LKObj As LKTuitionApplicantModel = Nothing
        ' LookupHandlerObj loads the applicant lookup list named by
        ' LKTuitionApplicantObject.MasterListName and the result is placed in LKObj.
        LKObj = Await LookupHandlerObj.LoadTuitionApplicantListLookupAsync(LKTuitionApplicantObject.MasterListName)

    End Function

#End Region

    ''' <summary>
    ''' The AcademicYear_ properties are read-only and derive from AcademicYear_AcademicYearLK. Each
    ''' getter uses ?. so a missing academic-year lookup yields a fallback instead of an exception.
    ''' None of them has a setter or raises notifications in this class.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"

            ' Returns Nothing, not an empty string, when no academic-year lookup is linked.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc

        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", varLabel) Then
                ' The language key drops the "AcademicYear_" prefix that the user-label key
                ' carries.
                Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If

            Return varLabel

        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the empty-description rule applies only in Normal view, so in any other
    ''' ViewMode this field stays visible even with no lookup.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In Normal view an empty description hides the field; in VB a Nothing string
                    ' equals "", so a missing lookup hides it too.
                    If ViewMode = ViewModeEnum.Normal AndAlso AcademicYear_AcademicYearDsc = "" Then
                        Return False
                    End If

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get

            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup gives 0, which the visibility rule treats as empty.
            Return If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0)

        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", varLabel) Then
                Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If

            Return varLabel

        End Get
    End Property

    ''' <summary>
    ''' For example, with no academic-year lookup AcademicYear_AcademicYearNo is 0. In Normal view
    ''' with no user rule this returns False, while in any other view mode it returns True.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A real year number of 0 is hidden in Normal view just like a missing lookup.
                    If ViewMode = ViewModeEnum.Normal AndAlso AcademicYear_AcademicYearNo = 0 Then
                        Return False
                    End If

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Date, so the If collapses a missing lookup to Date.MinValue instead of Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' A missing lookup gives Date.MinValue, which the visibility rule treats as empty.
            Return If(AcademicYear_AcademicYearLK?.DefaultFirstSession, Date.MinValue)

        End Get
    End Property

    ''' <summary>
    ''' A user-formatted value wins. UserGetFormattedValue fills varvalue in the same way
    ''' UserGetLabelDsc fills a label, and the getter formats the date itself only when it returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get

            Dim varvalue As String = ""

            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", varvalue) Then
                ' Pattern gives a two-digit day, the UI culture's abbreviated month name and a
                ' two-digit year; with no lookup this formats Date.MinValue rather than returning
                ' an empty string.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If

            Return varvalue

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", varLabel) Then
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If

            Return varLabel

        End Get
    End Property

    ''' <summary>
    ''' A year whose stored first session equals Date.MinValue cannot be told apart from a missing
    ''' lookup here, and both hide in Normal view.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' CDate(Nothing) is Date.MinValue, the same fallback the value getter returns.
                    If ViewMode = ViewModeEnum.Normal AndAlso AcademicYear_DefaultFirstSession = CDate(Nothing) Then
                        Return False
                    End If

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' CByte(0) gives the If fallback the Byte type of the property.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get

            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup gives 0; unlike the year number, the visibility rule does not hide
            ' this field on 0.
            Return If(AcademicYear_AcademicYearLK?.DefaultSessions, CByte(0))

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", varLabel) Then
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If

            Return varLabel

        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness check, so with no user rule the field shows in every view mode, even
    ''' when the value is 0 because the lookup is missing.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' A missing lookup reads as False, so an absent year and a closed schedule look the same, and
    ''' AcademicYear_OpenSchedule_Visible shows the field either way.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False

            Return If(AcademicYear_AcademicYearLK?.OpenSchedule, False)

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", varLabel) Then
                Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If

            Return varLabel

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' As with OpenSchedule, a missing lookup reads as False, and this field's visibility does not
    ''' depend on its value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False

            Return If(AcademicYear_AcademicYearLK?.OpenProgression, False)

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenProgression", varLabel) Then
                Return XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If

            Return varLabel

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Nullable Date, so unlike DefaultFirstSession a missing value stays Nothing instead of
    ''' collapsing to Date.MinValue.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing() As Date?
        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Stays Nothing both when the lookup is missing and when the year has no date set.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted() As String
        Get

            Dim varvalue As String = ""

            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", varvalue) Then
                ' Formatting happens only for a value present; otherwise varvalue is returned as
                ' UserGetFormattedValue left it, which starts as an empty string.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    ' The Date? is boxed for String.Format, and because HasValue was checked it
                    ' formats as the underlying date with the same pattern as DefaultFirstSession.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If

            Return varvalue

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", varLabel) Then
                Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If

            Return varLabel

        End Get
    End Property

    ''' <summary>
    ''' Emptiness here is tested with HasValue, so a year with no invoicing date and a missing
    ''' lookup both hide in Normal view.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In Normal view the field hides when no date is set.
                    If ViewMode = ViewModeEnum.Normal AndAlso Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
                        Return False
                    End If

                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Mirrors AcademicYear_OpenOrganisationInvoicing, reading OpenIndividualInvoicing from the
    ''' same lookup with the same design-mode value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing() As Date?
        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted() As String
        Get

            Dim varvalue As String = ""

            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", varvalue) Then
                ' Same rule as organisation invoicing: no value means varvalue is returned
                ' unformatted.
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If

            Return varvalue

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get

            Dim varLabel As String = ""

            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", varLabel) Then
                ' Same key split as the other academic-year labels, with the prefixed key for the
                ' user label and the bare field name for the language string.
                Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If

            Return varLabel

        End Get
    End Property

End Class
