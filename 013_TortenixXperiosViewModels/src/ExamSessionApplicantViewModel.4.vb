' Exposes one exam-session applicant record as bindable properties: its editable fields, plus
' read-only bursary and booker details taken from lookup entries. Every field comes with label,
' tooltip and visibility companions. Getters read ItemModel when a record is held, otherwise the
' lookup view model by field name, and return placeholders in design mode. Setters write into
' ItemModel, then flag the model, the attached parent collection and this view model as modified,
' and report the old value through PropertyModified. Loading and saving go through the parent
' collection, which the constructor wires up before InitialiseViewModel runs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

  ''' <summary>
  ''' Read order is design mode first, then the loaded record, then the lookup view model by field
  ''' name, else Nothing, so a view built only from lookup data still shows its tags.
  ''' </summary>
  Public Overrides Property Tags As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' Placeholder text for designers, returned without touching ItemModel or the lookup.
        Return "(Tags Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Tags
      ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
        ' Fallback when no ItemModel is held: the lookup view model is asked for "Tags" by name,
        ' so this string must match the field name that lookup stores.
        Return Me.LKExamSessionApplicantViewModel.GetValue(Of String)("Tags")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so this setter cannot set Tags to Nothing; an empty string
      ' still goes through. Without ItemModel nothing is stored, even when the getter is showing a
      ' lookup value.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        ' Captured before ChangePropertyValue so PropertyModified receives the value held before
        ' the write.
        Dim oldvalue As String = Me.ItemModel.Tags
        ' Only the change notification depends on ChangePropertyValue's result; the modified flags
        ' below are set even when it reports no change.
        If Me.ChangePropertyValue(Me.ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
        Me.ItemModel.MarkAsModified()
        ' ParentCollection is touched only when this view model was attached in the constructor.
        If Me.Attached Then Me.ParentCollection.Modified = True
        Modified = True
        ' Runs last, after every flag is set, so handlers see the record already marked modified.
        PropertyModified("Tags", oldvalue)
      End If
    End Set
  End Property

#Region "Additional Tags properties"

  ''' <summary>
  ''' A label supplied through UserGetLabelDsc wins; otherwise the language entry "Tags" is used,
  ''' with "Tags" as the default text.
  ''' </summary>
  Public Overrides ReadOnly Property Tags_Label As String
    Get
      Dim theLabel As String = ""
      ' The empty Then branch keeps theLabel as UserGetLabelDsc left it; only a False result
      ' triggers the language lookup.
      If UserGetLabelDsc("Tags", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return theLabel
    End Get
  End Property

  Public Overrides ReadOnly Property Tags_ToolTip As String
    Get
      ' A user-defined tooltip wins; an empty one falls through to the language string.
      Dim tooltip As String = Me.UserDefinedToolTip("Tags")
      ' In Visual Basic "=" treats Nothing as equal to "", so a Nothing tooltip also takes the
      ' fallback.
      If tooltip = "" Then
        tooltip = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
      End If
      Return tooltip
    End Get
  End Property
#End Region
#Region "TeacherGivenPermission properties"
  ''' <summary>
  ''' Editor metadata naming the backing table and column; there is no MaxLength because the value
  ''' is Boolean.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "TeacherGivenPermission")>
  Public Property TeacherGivenPermission As Boolean
    Get
      ' Design mode and the no-record, no-lookup case both yield False, so a binding cannot tell
      ' "not loaded" from "not granted".
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.TeacherGivenPermission
      ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
        Return Me.LKExamSessionApplicantViewModel.GetValue(Of Boolean)("TeacherGivenPermission")
      Else
        Return False
      End If
    End Get
    Set(value As Boolean)
      ' There is no Nothing test, because a Boolean is never Nothing; only ItemModel gates the
      ' write.
      If Me.ItemModel IsNot Nothing Then
        Dim oldvalue As Boolean = Me.ItemModel.TeacherGivenPermission
        If Me.ChangePropertyValue(Me.ItemModel.TeacherGivenPermission, value, "TeacherGivenPermission") Then RaisePropertyChanged("TeacherGivenPermission")
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified("TeacherGivenPermission", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherGivenPermission_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("TeacherGivenPermission", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
    Get
      ' An explicit Hide or Show from UserCodeCheckVisibility wins; Notspecified defers to the
      ' view mode; any other value hides the field.
      Select Case UserCodeCheckVisibility("TeacherGivenPermission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so with no user rule this flag is shown in every view mode.
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherGivenPermission_ToolTip As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("TeacherGivenPermission")
      If tooltip = "" Then
        ' With no user tooltip the text is the "TeacherGivenPermission_ToolTip" language entry,
        ' defaulting to "Enter Teacher Given Permission".
        tooltip = XperiosLanguage.GetLanguageString("TeacherGivenPermission_ToolTip", "Enter Teacher Given Permission")
      End If
      Return tooltip
    End Get
  End Property

#End Region
#Region "UnavailableDates properties"
  ''' <summary>
  ''' Editor metadata gives 256 as the column's maximum length; the setter below does not enforce
  ''' it.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "UnavailableDates", MaxLength:=256)>
  Public Property UnavailableDates As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(UnavailableDates Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.UnavailableDates
      ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
        Return Me.LKExamSessionApplicantViewModel.GetValue(Of String)("UnavailableDates")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Same gate as Tags: Nothing is ignored and a record must be held.
      If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
        Dim oldvalue As String = Me.ItemModel.UnavailableDates
        If Me.ChangePropertyValue(Me.ItemModel.UnavailableDates, value, "UnavailableDates") Then RaisePropertyChanged("UnavailableDates")
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified("UnavailableDates", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property UnavailableDates_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("UnavailableDates", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property UnavailableDates_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UnavailableDates")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Edit, Search and Add always show the field so it can be entered; in other modes it is
          ' hidden when it has no text.
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' Nothing compares equal to "" here, so a missing value hides the field just like an
              ' empty one. With no record and no lookup the getter returns Nothing, and this
              ' returns False.
              If Me.UnavailableDates = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property UnavailableDates_ToolTip As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("UnavailableDates")
      If tooltip = "" Then
        tooltip = XperiosLanguage.GetLanguageString("UnavailableDates_ToolTip", "Enter Unavailable Dates")
      End If
      Return tooltip
    End Get
  End Property

#End Region
#Region "VATCode properties"
  Public Overrides Property VATCode As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a fixed parsed Guid instead of reading any data.
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.VATCode
      ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
        ' GetValue is typed as Nullable(Of Guid) to match the property, so a missing lookup value
        ' can come back as Nothing.
        Return Me.LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("VATCode")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Nullable(Of System.Guid))
      ' Unlike the string setters, Nothing is a valid value here and is written through, so the
      ' code can be cleared; only a missing ItemModel blocks the write.
      If Me.ItemModel IsNot Nothing Then
        Dim oldvalue As System.Nullable(Of System.Guid) = Me.ItemModel.VATCode
        If Me.ChangePropertyValue(Me.ItemModel.VATCode, value, "VATCode") Then
          RaisePropertyChanged("VATCode")
          ' A second notification so that bindings on VATCode_VATCodeLK re-read it whenever the
          ' code itself changes.
          RaisePropertyChanged("VATCode_VATCodeLK")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified("VATCode", oldvalue)
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property VATCode_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("VATCode", theLabel) Then
      Else
        ' The key and the default are both the raw field name, so without a translation or user
        ' label the caption reads "VATCode".
        theLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End If
      Return theLabel
    End Get
  End Property

  Public Overrides ReadOnly Property VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' As with TeacherGivenPermission, every view mode returns True when no user rule
          ' applies.
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property VATCode_ToolTip As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("VATCode")
      If tooltip = "" Then
        tooltip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
      End If
      Return tooltip
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Typed access to LKViewModel; the field getters above use it as their fallback source when
  ''' ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKExamSessionApplicantViewModel() As LKExamSessionApplicantViewModel
    Get
      Return Me.LKViewModel
    End Get
  End Property

  ''' <summary>
  ''' Only wires state. ItemModel may be Nothing, in which case the getters fall back to LKViewModel
  ''' and the setters store nothing.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ExamSessionApplicantViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
    MyBase.New()
    Me.ParentListCollection = ParentCollection
    ' The null-conditional leaves ParentViewModel as Nothing when no collection is passed.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attaching registers this view model in the collection's VmList, and Attached also gates the
    ' parent Modified flag in every setter.
    If Attach Then Me.ParentCollection.VmList.Add(Me)
    ' Set before InitialiseViewModel, so initialisation already sees the item type description.
    Me.ItemTypeDsc = "ExamSessionApplicants"

    ' Runs last, after the parent, model, lookup and flags are in place.
    Me.InitialiseViewModel()
  End Sub
  ''' <summary>
  ''' Loads through the parent collection only when HasValidItem is False; otherwise it returns an
  ''' empty reply without a server call. The key read is the one the view model holds (ItemKey):
  ''' without a record there is no ItemModel to read it from.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If Me.HasValidItem = False Then
      Return Await Me.ParentCollection.GetItemAsync(Me.ItemKey)
    Else
      Return New ServerReplyContext()
    End If
  End Function

  ''' <summary>
  ''' True once the applicant's record (ItemModel) is held.
  ''' </summary>
  Public ReadOnly Property HasValidItem As Boolean
    Get
      Return Me.ItemModel IsNot Nothing
    End Get
  End Property

  ''' <summary>
  ''' ItemModel (when one is held) is reset before the parent collection fetches by the key the
  ''' view model holds; the mask is passed on unchanged and is 0 by default.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ItemModel?.Reset()
    Return Await Me.ParentCollection.GetItemAsync(Me.ItemKey, IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' ID is stored first; the parameterless overload then resets ItemModel and fetches through the
    ' parent collection by ItemKey, passing the mask through unchanged.
    Me.ID = ID
    Return Await Me.GetItemAsync(IncludeDependantsMask)
  End Function

  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' Pure pass-through to the base implementation, exposed as Protected Friend.
    Return Await MyBase.GetLinkedTablesAsync()
  End Function

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' No linked tables are loaded for applicants; an empty reply is returned without any server
    ' call.
    Dim SRC As New ServerReplyContext()
    Return SRC
  End Function

  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    ' Saving is done by the parent collection, which is handed the current ItemModel, or Nothing
    ' if no record is held.
    Return Await Me.ParentCollection.SaveDataAsync(Me.ItemModel)
  End Function

  Public Async Function UpdateLKDataAsync(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task
    ' Forwards the proxy to the base UpdateLKDataAsync; it only adds a strongly typed parameter.
    Await MyBase.UpdateLKDataAsync(ExamSessionApplicantProxy)
  End Function

  Protected Overrides Sub InitLookupViewModel()
    ' A fresh lookup view model with an empty lookup model replaces whatever LKViewModel held when
    ' this runs, including one passed to the constructor.
    Dim lkvm As New LKExamSessionApplicantViewModel
    lkvm.LKExamSessionApplicantModel = New LKExamSessionApplicantModel
    Me.LKViewModel = lkvm
  End Sub

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' Delegates to the base without loading any extra lookups.
    Return Await MyBase.LoadLookupsAsync()
  End Function

#Region "Methods to ensure that data is loaded"

#Region "Bursaries specific code"
  ''' <summary>
  ''' Read-only, because the description comes from the bursary lookup entry Bursary1_BursaryLK
  ''' rather than from this record.
  ''' </summary>
  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary1_BursaryDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(BursaryDsc Value)"
      Else
        Dim temp As LKBursaryViewModel = Bursary1_BursaryLK
        ' No lookup entry yields Nothing, which the visibility rule below treats as empty.
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.BursaryDsc
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary1_BursaryDsc_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Bursary1_BursaryDsc", theLabel) Then
      Else
        ' The language key "BursaryDsc" is shared with Bursary2 while the user override key is per
        ' slot, so both captions translate alike but can be overridden separately.
        theLabel = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' Outside Edit, Search and Add, the description hides when the lookup gives Nothing
              ' or "".
              If Me.Bursary1_BursaryDsc = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Bursary1_Archive_Label As String
    Get
      Dim theLabel As String = ""
      ' User overrides use the slot-specific key Bursary1_Archive, while the language table uses
      ' the shared key "Archive".
      If UserGetLabelDsc("Bursary1_Archive", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Bursary1_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Archive is always visible when no user rule applies, unlike the description, which
          ' hides when empty.
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Mirrors Bursary1_BursaryDsc but reads Bursary2_BursaryLK, so a change to one slot's rules is
  ''' not picked up by the other.
  ''' </summary>
  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary2_BursaryDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(BursaryDsc Value)"
      Else
        Dim temp As LKBursaryViewModel = Bursary2_BursaryLK
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.BursaryDsc
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary2_BursaryDsc_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Bursary2_BursaryDsc", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' The second bursary hides its description in view-only modes when no Bursary2
              ' lookup entry is present.
              If Me.Bursary2_BursaryDsc = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Bursary2_Archive_Label As String
    Get
      Dim theLabel As String = ""
      ' Same label keys as Bursary1_Archive except for the user override key, so only user
      ' overrides can give the two slots different captions.
      If UserGetLabelDsc("Bursary2_Archive", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Bursary2_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region
#Region "Booker specific code"
  ''' <summary>
  ''' All booker details read the one contact lookup Booker_ContactLK; each getter fetches it
  ''' through that property separately.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Booker_ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          ' A missing contact gives Nothing, which hides the name outside Edit, Search and Add.
          Return Nothing
        Else
          Return temp.ContactName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_ContactName_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_ContactName", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              If Me.Booker_ContactName = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Booker_Individual As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          ' With no contact, Individual reads False, the same as a contact that is not an
          ' individual.
          Return False
        Else
          Return temp.Individual
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Individual_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_Individual", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so Booker_Individual shows in all view modes when no user
          ' rule applies.
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' MaxLength 10 is editor metadata for the Title column; the getter returns the lookup value as
  ''' it stands, without truncation.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Booker_Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.Title
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_Title", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("Title", "Title")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' A booker without a title hides this field in view-only modes.
              If Me.Booker_Title = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Booker_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.FirstName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_FirstName_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_FirstName", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' The first name follows the same empty-hides rule, checked by re-reading the
              ' contact lookup.
              If Me.Booker_FirstName = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property Booker_MiddleName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(MiddleName Value)"
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.MiddleName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_MiddleName_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_MiddleName", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' A blank middle name hides the field in view-only modes, while Edit, Search and Add
              ' still show it for entry.
              If Me.Booker_MiddleName = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Booker_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.LastName
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_LastName", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' Nothing and "" both hide the last name here, because of Visual Basic string
              ' comparison.
              If Me.Booker_LastName = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property Booker_KnownAs As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(KnownAs Value)"
      Else
        Dim temp As LKContactViewModel = Booker_ContactLK
        If temp Is Nothing Then
          Return Nothing
        Else
          Return temp.KnownAs
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_KnownAs_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("Booker_KnownAs", theLabel) Then
      Else
        theLabel = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
      End If
      Return theLabel
    End Get
  End Property

  Public ReadOnly Property Booker_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_KnownAs")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case DataViewModeEnum.Edit, DataViewModeEnum.Search, DataViewModeEnum.Add
              Return True
            Case Else
              ' KnownAs follows the same rule: it is shown in Edit, Search and Add, and elsewhere
              ' only when it has text.
              If Me.Booker_KnownAs = "" Then
                Return False
              Else
                Return True
              End If
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region
#End Region
End Class
