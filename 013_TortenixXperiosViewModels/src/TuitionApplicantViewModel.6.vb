' Exposes one applicant record's fields to a data-bound view: four status visibility flags, a
' status tooltip, and the Subject, Subsidy, Tags, TeacherID and Term1–Term6 invoice line
' properties, with labels and tooltips for most of them. Each value getter reads from ItemModel
' when it is present, otherwise from LKTuitionApplicantViewModel through GetValue, and returns a
' fixed value in design mode. Setters write only into ItemModel through ChangePropertyValue. They
' raise change notifications only when that call reports a change, but they always flag the item,
' the view model and an attached ParentCollection as modified and pass the old value to
' PropertyModified. Visibility, label and tooltip text come first from user hooks and then from
' XperiosLanguage.
#Region " Namespaces "
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
#End Region

Partial Public Class TuitionApplicantViewModel


  ' Is the Status_TeacherAccepted field visible ?
  Public ReadOnly Property Status_TeacherAccepted_Visible As Boolean
    Get
      ' The user hook's answer decides visibility: Hide gives False, while Show or Notspecified
      ' gives True, so a field with no user rule is shown by default.
      Select Case UserCodeCheckVisibility("Status_TeacherAccepted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show,
             TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        ' Any enum value other than the three handled above hides the field, so a new enum member
        ' is hidden until it is added to the Select.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' Is the Status_ValidationRequired field visible ?
  Public ReadOnly Property Status_ValidationRequired_Visible As Boolean
    Get
      ' Follows the same mapping as Status_TeacherAccepted_Visible, keyed by the name
      ' "Status_ValidationRequired".
      Select Case UserCodeCheckVisibility("Status_ValidationRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show,
             TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' Is the Status_Waiting field visible ?
  Public ReadOnly Property Status_Waiting_Visible As Boolean
    Get
      ' Follows the same mapping, keyed by "Status_Waiting"; an unspecified rule shows the field.
      Select Case UserCodeCheckVisibility("Status_Waiting")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show,
             TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' Is the Status_Progressing field visible ?
  Public ReadOnly Property Status_Progressing_Visible As Boolean
    Get
      ' Follows the same mapping, keyed by "Status_Progressing"; unlike Subject_Visible, it does
      ' not depend on ViewMode.
      Select Case UserCodeCheckVisibility("Status_Progressing")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show,
             TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' Returns Status_ToolTip
  Public Overrides ReadOnly Property Status_ToolTip As String
    Get
      ' A user-defined tooltip takes priority, and the language table is consulted only when that
      ' comes back blank.
      Dim tts = UserDefinedToolTip("Status")
      ' VB's = operator treats Nothing as equal to "", so a null result from UserDefinedToolTip
      ' also falls through to the language lookup, which uses "Enter Status" as its default text.
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
      End If
      Return tts
    End Get
  End Property

#Region "Subject from LKTuitionApplicantViewModel"

  'Subject Subject from LKTuitionApplicantViewModel/ 
  <Core.VSEditor("tblTuitionApplicant", "Subject")>
  Public Property Subject() As Guid?
    Get
      ' In design mode a constant GUID is returned without touching ItemModel or the lookup view
      ' model, so the designer can render the field with no data loaded.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' ItemModel wins over the lookup view model whenever it exists, even when its Subject is
        ' empty; in that case the result is Nothing and no fallback is tried.
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Subject.HasValue Then
            Return Me.ItemModel.Subject
          Else
            Return Nothing
          End If
        Else
          ' With no ItemModel, the value is read by the name "Subject" from
          ' LKTuitionApplicantViewModel; if that is also absent, the getter returns Nothing
          ' instead of throwing.
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Subject")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' Without an ItemModel the assignment is silently dropped, even though the getter can still
      ' return a value from the lookup view model.
      If ItemModel IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue overwrites ItemModel.Subject, so
        ' PropertyModified receives the value from before the change.
        Dim currValue As Guid? = Me.ItemModel.Subject
        ' Only a reported change raises notifications for Subject and for its dependent
        ' Subject_Visible and Subject_SubjectLK bindings.
        If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
          RaisePropertyChanged("Subject")
          RaisePropertyChanged("Subject_Visible")
          RaisePropertyChanged("Subject_SubjectLK")
        End If
        ' These lines run even when ChangePropertyValue reports no change, so assigning the same
        ' value still marks the item, the view model and an attached parent collection as
        ' modified.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified is called with the old value and True after the model has been updated.
        Me.PropertyModified("Subject", currValue, True)
      End If
    End Set
  End Property

  ' Returns Subject_Label
  Public ReadOnly Property Subject_Label() As String
    Get
      ' When UserGetLabelDsc returns True, lblStr is returned as that call left it; otherwise the
      ' language lookup supplies "Subject" as the fallback.
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("Subject", lblStr) Then
        lblStr = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return lblStr
    End Get
  End Property

  ' is the Subject defined ?
  Public Property Subject_IsChecked As Boolean
    Get
      ' Being checked means only that Subject holds a GUID; the getter does not test whether that
      ' GUID is in AvailableSubjectLK.
      Return Subject.HasValue
    End Get
    Set(value As Boolean)
      ' The previous checked state is captured before any change, so PropertyModified receives the
      ' state from before this assignment.
      Dim currValue As Boolean = Subject.HasValue
      If Not value Then
        ' Unchecking clears Subject through its own setter, which updates ItemModel and raises
        ' that setter's notifications.
        Subject = Nothing
      Else
        ' Checking with an empty AvailableSubjectLK shows a message and assigns nothing, so
        ' Subject stays empty and the getter still returns False.
        If AvailableSubjectLK.Count = 0 Then
          DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
        Else
          ' Checking picks the first available entry; for example, with three entries and no
          ' current Subject, AvailableSubjectLK(0) is assigned to Subject_SubjectLK.
          Subject_SubjectLK = AvailableSubjectLK(0)
          RaisePropertyChanged("Subject_SubjectLK")
        End If
      End If
      ' These notifications and the PropertyModified call run on every assignment, including one
      ' where the list was empty and nothing changed.
      RaisePropertyChanged("Subject_IsChecked")
      RaisePropertyChanged("Subject_Visible")
      Me.PropertyModified("Subject_IsChecked", currValue, True)
    End Set
  End Property

  ' is Subject visible ?
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      ' Unlike the status flags, an unspecified rule here depends on the view mode.
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In ListMode, an unspecified rule shows Subject only when it holds a value; in any
          ' other mode it is shown.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
            Return If(Subject Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' Returns Subject_ToolTip
  Public ReadOnly Property Subject_ToolTip As String
    Get
      ' Resolves the Subject tooltip in the same order as Status_ToolTip, with "Enter Subject" as
      ' the language default.
      Dim tts = UserDefinedToolTip("Subject")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Subsidies from LKTuitionApplicantViewModel"

  'Subsidy Subsidies from LKTuitionApplicantViewModel/ 
  Public Overrides Property Subsidy() As Guid?
    Get
      ' Reads the value in the same design-mode, ItemModel, lookup-view-model, Nothing order as
      ' Subject, under the name "Subsidy".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Subsidy.HasValue Then
            Return Me.ItemModel.Subsidy
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Subsidy")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' Assignments are ignored without an ItemModel; otherwise the change handling matches
      ' Subject's setter.
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Subsidy
        ' A reported change raises Subsidy, Subsidy_Visible and Subsidy_SubsidyLK notifications;
        ' the modified flags are set whether or not the value changed.
        If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
          RaisePropertyChanged("Subsidy")
          RaisePropertyChanged("Subsidy_Visible")
          RaisePropertyChanged("Subsidy_SubsidyLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Subsidy", currValue, True)
      End If
    End Set
  End Property

  ' Returns Subsidy_Label
  Public Overrides ReadOnly Property Subsidy_Label() As String
    Get
      Dim lblStr As String = ""
      ' A label from UserGetLabelDsc overrides the language entry "Subsidy".
      If Not UserGetLabelDsc("Subsidy", lblStr) Then
        lblStr = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Subsidy_ToolTip
  Public Overrides ReadOnly Property Subsidy_ToolTip As String
    Get
      ' Falls back to the "Subsidy_ToolTip" language entry when no user tooltip is defined.
      Dim tts = UserDefinedToolTip("Subsidy")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Tags from LKTuitionApplicantViewModel"

  'Tags Tags from LKTuitionApplicantViewModel/ 
  Public Overrides Property Tags() As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' In design mode a fixed literal string is returned instead of a GUID, because this
        ' property is text.
        Return "(Tags Value)"
      Else
        If ItemModel IsNot Nothing Then
          ' ItemModel.Tags is returned as it is, with no HasValue check, so Nothing or an empty
          ' string from the model passes straight through.
          Return Me.ItemModel.Tags
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of String)("Tags")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment returns before anything is touched, so Tags cannot be set to Nothing
      ' through this setter, though an empty string is accepted.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        Dim currValue As String = Me.ItemModel.Tags
        ' Only the Tags notification is raised; no visibility or lookup notification exists for
        ' this field.
        If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
          RaisePropertyChanged("Tags")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Tags", currValue, True)
      End If
    End Set
  End Property

  ' Returns Tags_Label
  Public Overrides ReadOnly Property Tags_Label() As String
    Get
      Dim lblStr As String = ""
      ' UserGetLabelDsc can replace the default "Tags" label.
      If Not UserGetLabelDsc("Tags", lblStr) Then
        lblStr = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Tags_ToolTip
  Public Overrides ReadOnly Property Tags_ToolTip As String
    Get
      ' Falls back to the "Tags_ToolTip" language entry with "Enter Tags" as default.
      Dim tts = UserDefinedToolTip("Tags")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "TeacherID from LKTuitionApplicantViewModel"

  'TeacherID TeacherID from LKTuitionApplicantViewModel/ 
  Public Overrides Property TeacherID() As Guid?
    Get
      ' The getter follows the same order as Subject, under the name "TeacherID".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.TeacherID.HasValue Then
            Return Me.ItemModel.TeacherID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("TeacherID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' Without an ItemModel the assignment does nothing.
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.TeacherID
        ' A reported change refreshes TeacherID, TeacherID_Visible and TeacherID_TeacherIDLK.
        If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
          RaisePropertyChanged("TeacherID")
          RaisePropertyChanged("TeacherID_Visible")
          RaisePropertyChanged("TeacherID_TeacherIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("TeacherID", currValue, True)
      End If
    End Set
  End Property

  ' Returns TeacherID_Label
  Public Overrides ReadOnly Property TeacherID_Label() As String
    Get
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("TeacherID", lblStr) Then
        ' The language default adds a space, showing "Teacher ID" rather than the raw field name.
        lblStr = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns TeacherID_ToolTip
  Public Overrides ReadOnly Property TeacherID_ToolTip As String
    Get
      ' The tooltip falls back to "Enter Teacher ID" from the language table.
      Dim tts = UserDefinedToolTip("TeacherID")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Term1InvoiceLineID from LKTuitionApplicantViewModel"

  'Term1InvoiceLineID Term1InvoiceLineID from LKTuitionApplicantViewModel/ 
  Public Overrides Property Term1InvoiceLineID() As Guid?
    Get
      ' The getter follows the same order as Subject, reading "Term1InvoiceLineID" from the lookup
      ' view model when there is no ItemModel.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Term1InvoiceLineID.HasValue Then
            Return Me.ItemModel.Term1InvoiceLineID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term1InvoiceLineID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Term1InvoiceLineID
        ' Term1 raises its _Term1InvoiceLineIDLK notification as well as value and visibility.
        If ChangePropertyValue(ItemModel.Term1InvoiceLineID, value, "Term1InvoiceLineID") Then
          RaisePropertyChanged("Term1InvoiceLineID")
          RaisePropertyChanged("Term1InvoiceLineID_Visible")
          RaisePropertyChanged("Term1InvoiceLineID_Term1InvoiceLineIDLK")
        End If
        ' The modified flags and PropertyModified are applied even when the assigned GUID equals
        ' the current one.
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Term1InvoiceLineID", currValue, True)
      End If
    End Set
  End Property

  ' Returns Term1InvoiceLineID_Label
  Public Overrides ReadOnly Property Term1InvoiceLineID_Label() As String
    Get
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("Term1InvoiceLineID", lblStr) Then
        ' "Term 1 Invoice Line ID" is the language default when no user label is defined.
        lblStr = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Term1InvoiceLineID_ToolTip
  Public Overrides ReadOnly Property Term1InvoiceLineID_ToolTip As String
    Get
      ' Uses the "Term1InvoiceLineID_ToolTip" language key when no user tooltip is defined.
      Dim tts = UserDefinedToolTip("Term1InvoiceLineID")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Term1InvoiceLineID_ToolTip", "Enter Term 1 Invoice Line ID")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Term2InvoiceLineID from LKTuitionApplicantViewModel"

  'Term2InvoiceLineID Term2InvoiceLineID from LKTuitionApplicantViewModel/ 
  Public Overrides Property Term2InvoiceLineID() As Guid?
    Get
      ' The getter follows the same order as Subject, under the name "Term2InvoiceLineID".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Term2InvoiceLineID.HasValue Then
            Return Me.ItemModel.Term2InvoiceLineID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term2InvoiceLineID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Term2InvoiceLineID
        ' From Term2 onward, a reported change raises only the value and _Visible notifications,
        ' with no _LK notification as Term1 has.
        If ChangePropertyValue(ItemModel.Term2InvoiceLineID, value, "Term2InvoiceLineID") Then
          RaisePropertyChanged("Term2InvoiceLineID")
          RaisePropertyChanged("Term2InvoiceLineID_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Term2InvoiceLineID", currValue, True)
      End If
    End Set
  End Property

  ' Returns Term2InvoiceLineID_Label
  Public Overrides ReadOnly Property Term2InvoiceLineID_Label() As String
    Get
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("Term2InvoiceLineID", lblStr) Then
        ' The language default is "Term 2 Invoice Line ID".
        lblStr = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Term2InvoiceLineID_ToolTip
  Public Overrides ReadOnly Property Term2InvoiceLineID_ToolTip As String
    Get
      ' The tooltip uses the "Term2InvoiceLineID_ToolTip" key with "Enter Term 2 Invoice Line ID"
      ' as default.
      Dim tts = UserDefinedToolTip("Term2InvoiceLineID")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Term2InvoiceLineID_ToolTip", "Enter Term 2 Invoice Line ID")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Term3InvoiceLineID from LKTuitionApplicantViewModel"

  'Term3InvoiceLineID Term3InvoiceLineID from LKTuitionApplicantViewModel/ 
  Public Overrides Property Term3InvoiceLineID() As Guid?
    Get
      ' The getter follows the same order as Subject, under the name "Term3InvoiceLineID".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Term3InvoiceLineID.HasValue Then
            Return Me.ItemModel.Term3InvoiceLineID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term3InvoiceLineID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Term3InvoiceLineID
        ' Raises the Term3InvoiceLineID and _Visible notifications only on a reported change.
        If ChangePropertyValue(ItemModel.Term3InvoiceLineID, value, "Term3InvoiceLineID") Then
          RaisePropertyChanged("Term3InvoiceLineID")
          RaisePropertyChanged("Term3InvoiceLineID_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Term3InvoiceLineID", currValue, True)
      End If
    End Set
  End Property

  ' Returns Term3InvoiceLineID_Label
  Public Overrides ReadOnly Property Term3InvoiceLineID_Label() As String
    Get
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("Term3InvoiceLineID", lblStr) Then
        ' The language default is "Term 3 Invoice Line ID".
        lblStr = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Term3InvoiceLineID_ToolTip
  Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip As String
    Get
      ' Uses the "Term3InvoiceLineID_ToolTip" language key.
      Dim tts = UserDefinedToolTip("Term3InvoiceLineID")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Term3InvoiceLineID_ToolTip", "Enter Term 3 Invoice Line ID")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Term4InvoiceLineID from LKTuitionApplicantViewModel"

  'Term4InvoiceLineID Term4InvoiceLineID from LKTuitionApplicantViewModel/ 
  Public Overrides Property Term4InvoiceLineID() As Guid?
    Get
      ' The getter follows the same order as Subject, under the name "Term4InvoiceLineID".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Term4InvoiceLineID.HasValue Then
            Return Me.ItemModel.Term4InvoiceLineID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Term4InvoiceLineID
        ' Raises the value and visibility notifications on change; the modified bookkeeping below
        ' runs regardless.
        If ChangePropertyValue(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") Then
          RaisePropertyChanged("Term4InvoiceLineID")
          RaisePropertyChanged("Term4InvoiceLineID_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Term4InvoiceLineID", currValue, True)
      End If
    End Set
  End Property

  ' Returns Term4InvoiceLineID_Label
  Public Overrides ReadOnly Property Term4InvoiceLineID_Label() As String
    Get
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("Term4InvoiceLineID", lblStr) Then
        ' The language default is "Term 4 Invoice Line ID".
        lblStr = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Term4InvoiceLineID_ToolTip
  Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip As String
    Get
      ' Uses the "Term4InvoiceLineID_ToolTip" language key.
      Dim tts = UserDefinedToolTip("Term4InvoiceLineID")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Term4InvoiceLineID_ToolTip", "Enter Term 4 Invoice Line ID")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Term5InvoiceLineID from LKTuitionApplicantViewModel"

  'Term5InvoiceLineID Term5InvoiceLineID from LKTuitionApplicantViewModel/ 
  Public Overrides Property Term5InvoiceLineID() As Guid?
    Get
      ' The getter follows the same order as Subject, under the name "Term5InvoiceLineID".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Term5InvoiceLineID.HasValue Then
            Return Me.ItemModel.Term5InvoiceLineID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Term5InvoiceLineID
        ' Raises the value and visibility notifications only when ChangePropertyValue reports a
        ' change.
        If ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") Then
          RaisePropertyChanged("Term5InvoiceLineID")
          RaisePropertyChanged("Term5InvoiceLineID_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Term5InvoiceLineID", currValue, True)
      End If
    End Set
  End Property

  ' Returns Term5InvoiceLineID_Label
  Public Overrides ReadOnly Property Term5InvoiceLineID_Label() As String
    Get
      Dim lblStr As String = ""
      If Not UserGetLabelDsc("Term5InvoiceLineID", lblStr) Then
        ' The language default is "Term 5 Invoice Line ID".
        lblStr = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
      End If
      Return lblStr
    End Get
  End Property

  ' Returns Term5InvoiceLineID_ToolTip
  Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip As String
    Get
      ' Uses the "Term5InvoiceLineID_ToolTip" language key.
      Dim tts = UserDefinedToolTip("Term5InvoiceLineID")
      If tts = "" Then
        tts = XperiosLanguage.GetLanguageString("Term5InvoiceLineID_ToolTip", "Enter Term 5 Invoice Line ID")
      End If
      Return tts
    End Get
  End Property

#End Region


#Region "Term6InvoiceLineID from LKTuitionApplicantViewModel"

  'Term6InvoiceLineID Term6InvoiceLineID from LKTuitionApplicantViewModel/ 
  Public Overrides Property Term6InvoiceLineID() As Guid?
    Get
      ' The getter follows the same order as Subject, under the name "Term6InvoiceLineID".
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If Me.ItemModel.Term6InvoiceLineID.HasValue Then
            Return Me.ItemModel.Term6InvoiceLineID
          Else
            Return Nothing
          End If
        Else
          If LKTuitionApplicantViewModel IsNot Nothing Then
            Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' Without an ItemModel the assignment is ignored, so values read from the lookup view model
      ' cannot be changed here.
      If ItemModel IsNot Nothing Then
        Dim currValue As Guid? = Me.ItemModel.Term6InvoiceLineID
        ' Raises the Term6InvoiceLineID and _Visible notifications on change; unlike Term1 to
        ' Term5, no label or tooltip property for Term6 is declared in this class part.
        If ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") Then
          RaisePropertyChanged("Term6InvoiceLineID")
          RaisePropertyChanged("Term6InvoiceLineID_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Me.PropertyModified("Term6InvoiceLineID", currValue, True)
      End If
    End Set
  End Property

#End Region


End Class
