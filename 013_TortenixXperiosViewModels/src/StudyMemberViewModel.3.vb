' Exposes a study member entry to bound views: the StudyMember key plus the inherited Tags and
' VATCode values, each read from the item model when one is loaded, otherwise from the
' LKStudyMemberViewModel lookup row, and written only into the item model. Each field has Label,
' ToolTip and Visible companions that first ask user hooks (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility) and fall back to XperiosLanguage text or default rules. Setters share
' one sequence: change the value, notify, flag the model, the parent collection and this view
' model as modified, then report the old value. The constructor wires parent, model and lookup
' before InitialiseViewModel runs, and EnsureItemLoadedAsync fetches the item only when it is
' missing and a key is known. Read-only audition applicant values come from the
' AuditionApplicant_AuditionApplicantLK lookup, and their status codes map to display text.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Models"

    '''<summary>
    '''Data model for Study Member
    '''</summary>
    <VSEditor("tblStudyMember", "StudyMember")>
    Public Property StudyMember As Guid
        Get
            ' Design mode returns a fixed Guid at once, so designers never touch ItemModel or the
            ' lookup.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The loaded item model wins over the lookup row; the lookup is only consulted while
            ' no item model is present.
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyMember
            Else
                If Me.LKStudyMemberViewModel Is Nothing Then
                    ' Returning Nothing from a Guid property yields the default Guid, Guid.Empty.
                    ' With neither model nor lookup the key is therefore Guid.Empty, which
                    ' EnsureItemLoadedAsync treats as nothing to load.
                    Return Nothing
                Else
                    Return Me.LKStudyMemberViewModel.GetValue(Of Guid)("ID")
                End If
            End If
        End Get
        Set
            ' With no item model the assignment is silently dropped; the lookup row is read-only
            ' from here.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so PropertyModified
                ' can receive what was there before the change.
                Dim oldValue As Guid = ItemModel.StudyMember
                Dim Changed = ChangePropertyValue(ItemModel.StudyMember, Value, "StudyMember")
                ' Change notification fires only when ChangePropertyValue reports a change.
                If Changed Then
                    RaisePropertyChanged()
                End If

                ' The modified flags and PropertyModified below run on every assignment while an
                ' item model exists, whether or not the value differed.
                ItemModel.MarkAsModified()

                ' Only an attached view model is registered in its parent collection, so only then
                ' is the collection flagged as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("StudyMember", oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim lbl As String = ""
            ' A label supplied through UserGetLabelDsc (returned via lbl) takes priority;
            ' otherwise the language string for key "StudyMember" is used, with "Study Member" as
            ' fallback text.
            If UserGetLabelDsc("StudyMember", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            ' Hide and Show from the user hook are final. Notspecified returns True in every view
            ' mode, and any other enum value falls through to False.
            Select Case UserCodeCheckVisibility("StudyMember")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property StudyMember_ToolTip As String
        Get
            ' An empty user tooltip means none was defined, and the language lookup with the
            ' "Enter Study Member" fallback is used instead.
            Dim tt As String = UserDefinedToolTip("StudyMember")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("StudyMember_ToolTip", "Enter Study Member")
            End If
            Return tt
        End Get
    End Property

    '''<summary>
    '''Data model for Tags
    '''</summary>
    Public Overrides Property Tags As String
        Get
            ' Tags returns a fixed text in design mode so a designer shows something readable.
            If IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then
                ' Tags belongs to PupilActivityModel, so ItemModel is cast to it. A model of
                ' another type would throw InvalidCastException here and in the setter.
                Return DirectCast(ItemModel, PupilActivityModel).Tags
            Else
                If Me.LKStudyMemberViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return Me.LKStudyMemberViewModel.GetValue(Of String)("Tags")
                End If
            End If
        End Get
        Set
            ' Assigning Nothing to Tags is ignored entirely: no change, no notification, no
            ' modified flags.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = DirectCast(ItemModel, PupilActivityModel).Tags
                    Dim Changed = ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).Tags, Value, "Tags")
                    If Changed Then
                        RaisePropertyChanged()
                    End If

                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Tags", oldValue)
                End If
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim lbl As String = ""
            ' User label first, then the "Tags" language string.
            If UserGetLabelDsc("Tags", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return lbl
        End Get
    End Property
    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            ' Same fallback rule as the other tooltips: an empty user tooltip switches to the
            ' "Tags_ToolTip" language string.
            Dim tt As String = UserDefinedToolTip("Tags")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return tt
        End Get
    End Property

    '''<summary>
    '''Data model for VAT Code
    '''</summary>
    Public Overrides Property VATCode As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' VATCode is nullable, so a missing lookup value flows through as Nothing rather
                ' than becoming Guid.Empty.
                Return DirectCast(ItemModel, PupilActivityModel).VATCode
            Else
                If Me.LKStudyMemberViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return Me.LKStudyMemberViewModel.GetValue(Of Guid?)("VATCode")
                End If
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = DirectCast(ItemModel, PupilActivityModel).VATCode
                Dim Changed = ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).VATCode, Value, "VATCode")
                If Changed Then
                    RaisePropertyChanged()
                    ' The VATCode_VATCodeLK property is also notified, so anything bound to the
                    ' VAT code lookup refreshes when the code changes.
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("VATCode", oldValue)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim lbl As String = ""
            ' The fallback text here is the raw key "VATCode", not a spaced caption.
            If UserGetLabelDsc("VATCode", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return lbl
        End Get
    End Property
    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Same visibility rule as StudyMember_Visible: Notspecified shows the field in every
            ' view mode.
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            ' Empty user tooltip falls back to the "VATCode_ToolTip" language string.
            Dim tt As String = UserDefinedToolTip("VATCode")
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return tt
        End Get
    End Property

#End Region 'Models


#Region "LookupViewModels"

    ''' <summary>
    ''' Typed view of the inherited LKViewModel. DirectCast throws if LKViewModel holds another
    ''' lookup type, and returns Nothing when LKViewModel is Nothing, which the getters above check
    ''' for.
    ''' </summary>
    Public ReadOnly Property LKStudyMemberViewModel() As LKStudyMemberViewModel
        Get
            Return DirectCast(LKViewModel, LKStudyMemberViewModel)
        End Get
    End Property
#End Region 'LookupViewModels


#Region "Constructors"

    ''' <summary>
    ''' Attach adds this instance to ParentCollection.VmList, and that list membership is what makes
    ''' the setters flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As PupilActivityViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        ' The use-as mode is set first, before any other state, so that the rest of construction,
        ' including InitialiseViewModel, already sees the StudyMemberEntry mode.
        m_UseAs = UseAsEnum.StudyMemberEntry
        'Set values before initialiseViewModel is called.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a detached view model be built without a parent collection.
        ' ParentViewModel then stays Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Passing Attach as True requires a non-null parent collection, because VmList is reached
        ' through it.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "StudyMembers"
        ' Must stay last: it relies on the parent, model, lookup and flags assigned above.
        InitialiseViewModel()
    End Sub

#End Region 'Constructors

    ''' <summary>
    ''' Only load the data if we aren't filled it can be filled by a previous action
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Nothing is fetched when a model is already present or the key is Guid.Empty, for example
        ' a new entry with no lookup row. Either case gets an empty reply instead of a server
        ' call.
        If ItemModel IsNot Nothing OrElse StudyMember = Guid.Empty Then
            Return Await GetReplyContext()
        End If
        ' Only reached when there is no item model and a non-empty StudyMember key, which at that
        ' point comes from the lookup's "ID" value.
        Return Await GetItemAsync(0)
    End Function

    ''' <summary>
    ''' The reply for a call that has nothing to fetch: a new, successful ServerReplyContext.
    ''' </summary>
    Private Function GetReplyContext() As Task(Of ServerReplyContext)
        ' Task.FromResult wraps a completed task, so awaiting it in EnsureItemLoadedAsync does no
        ' I/O.
        Return Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Protected Friend wrapper so other code in the assembly can trigger the protected
    ''' LoadLinkedTablesAsync.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function

    ''' <summary>
    ''' Adds no work of its own; all linked table loading happens in the base class.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.LoadLinkedTablesAsync()
    End Function

    ''' <summary>
    ''' Saving is handled entirely by the base class.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.SaveDataAsync()
    End Function

    ''' <summary>
    ''' Builds the lookup as an LKStudyMemberViewModel with a fresh LKStudyMemberModel, which keeps
    ''' the cast in the LKStudyMemberViewModel property valid.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lk As New LKStudyMemberViewModel
        lk.LKStudyMemberModel = New LKStudyMemberModel
        LKViewModel = lk
    End Sub

    ''' <summary>
    ''' Lookup loading is handled entirely by the base class.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await MyBase.LoadLookupsAsync()
    End Function


#Region "boo_AuditionApplicant_AuditionApplicantLK"

#Region "Lookup Data Properties for AuditionApplicant_AuditionApplicantLK"

    '''<summary>
    '''Lookup Data for Audition
    '''</summary>
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            ' Fixed design-time value, as for the other Guid properties.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without an applicant lookup the null-conditional yields Nothing, which this Guid
            ' property returns as Guid.Empty.
            Return If(AuditionApplicant_AuditionApplicantLK?.Audition, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("AuditionApplicant_Audition", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Audition", "Audition")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Audition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''Lookup Data for PupilID
    '''</summary>
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Stays Nothing when the applicant lookup is missing or carries no pupil, and the
            ' matching Visible property relies on that.
            Return AuditionApplicant_AuditionApplicantLK?.PupilID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim lbl As String = ""
            ' The user hook is keyed with the AuditionApplicant_ prefix, but the language fallback
            ' uses the bare "PupilID" key.
            If UserGetLabelDsc("AuditionApplicant_PupilID", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In edit mode the field is hidden when no pupil value exists. In every other
                    ' mode it is shown.
                    If ViewMode = ViewModeEnum.Edit Then
                        If Not AuditionApplicant_PupilID.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''Lookup Data for Debtor
    '''</summary>
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the applicant lookup is missing.
            Return AuditionApplicant_AuditionApplicantLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("AuditionApplicant_Debtor", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Edit mode hides an empty debtor, as with PupilID.
                        If Not AuditionApplicant_Debtor.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''Lookup Data for Booker
    '''</summary>
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the applicant lookup is missing.
            Return AuditionApplicant_AuditionApplicantLK?.Booker
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("AuditionApplicant_Booker", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Edit mode hides an empty booker.
                        If Not AuditionApplicant_Booker.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''Lookup Data for InvoiceTransID
    '''</summary>
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the applicant lookup is missing.
            Return AuditionApplicant_AuditionApplicantLK?.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("AuditionApplicant_InvoiceTransID", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Edit mode hides an empty invoice transaction.
                        If Not AuditionApplicant_InvoiceTransID.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    '''<summary>
    '''Lookup Data for Status
    '''</summary>
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property AuditionApplicant_Status As String
        Get
            ' Design mode returns code "A", which the formatter shows as "Active".
            If IsDesignMode Then Return "A"
            ' Holds a single-character status code (MaxLength 1 on the editor attribute), or
            ' Nothing without a lookup.
            Return AuditionApplicant_AuditionApplicantLK?.Status
        End Get
    End Property
    Public ReadOnly Overloads Property AuditionApplicant_Status_Formatted As String
        Get
            Dim text As String = ""
            ' A formatted value from the user hook overrides the built-in mapping below.
            If UserGetFormattedValue("AuditionApplicant_Status", text) Then Return text
            ' A missing status is shown as an empty string rather than Nothing.
            If AuditionApplicant_Status Is Nothing Then Return ""
            ' One-letter codes map to fixed English text that does not go through XperiosLanguage.
            ' For example "E" gives "Transferred to Event", and an unknown code such as "X" gives
            ' "".
            Select Case AuditionApplicant_Status
                Case "A" : Return "Active"
                Case "C" : Return "Cancelled"
                Case "E" : Return "Transferred to Event"
                Case "G" : Return "Transferred to Group"
                Case "I" : Return "Invited"
                Case "M" : Return "Modification Requested"
                Case "R" : Return "RequestedCancellation"
                Case "S" : Return "Transferred to Study"
                Case Else : Return ""
            End Select
            Return ""
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("AuditionApplicant_Status", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Status", "Status")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In VB a Nothing string compares equal to "", so edit mode hides the
                        ' status both when it is missing and when it is empty.
                        If AuditionApplicant_Status = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Active_Visible As Boolean
        Get
            ' These per-status Visible flags only consult the user hook: Notspecified shows the
            ' option whatever the view mode or the current status.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Cancelled_Visible As Boolean
        Get
            ' Key "AuditionApplicant_Status_Cancelled" lets user code hide the Cancelled option on
            ' its own.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_TransferEvent_Visible As Boolean
        Get
            ' The hook key uses "TransferEvent" while the code it pairs with is "E".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_TransferGroup_Visible As Boolean
        Get
            ' The hook key "TransferGroup" pairs with status code "G".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Invited_Visible As Boolean
        Get
            ' The hook key "Invited" pairs with status code "I".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Invited")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            ' The hook key "ModificationRequested" pairs with status code "M".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            ' The hook key "RequestedCancellation" pairs with status code "R".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_TransferStudy_Visible As Boolean
        Get
            ' The hook key "TransferStudy" pairs with status code "S". As in each of these flags,
            ' an unrecognised hook result falls through to False.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferStudy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region 'Lookup Data Properties for AuditionApplicant_AuditionApplicantLK
#End Region

End Class ' StudyMemberViewModel
