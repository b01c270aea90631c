' Wraps an ApplicationLineModel and exposes each of its columns as a bindable property, with
' matching _Label, _Visible, _ToolTip and sometimes _IsChecked or _Formatted properties that the
' view binds beside it. Getters read straight from ItemModel, or return fixed placeholders when
' Bootstrapper.isDesignMode is set so a designer can render without data. Each setter follows the
' same path: capture the old value, pass the new one through ChangePropertyValue, and raise
' PropertyChanged if it reports a change. It then marks the model, the parent collection when
' attached, and this view model as modified, and reports the edit through PropertyModified.
' Setters dereference ItemModel directly, so ItemModel must be assigned before any column is
' written.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel
#Region "View Model"
  ''' <summary>
  ''' Backing field for ParentCollection; it is kept apart from the base class's
  ''' ParentListCollection, which the setter below keeps in step.
  ''' </summary>
  Private m_ParentCollection As ApplicationLineViewModelCollection
  Public Property ParentCollection As ApplicationLineViewModelCollection
    Get
      Return Me.m_ParentCollection
    End Get
    Set(value As ApplicationLineViewModelCollection)
      ' ParentListCollection is reassigned only when ChangePropertyValue reports a real change, so
      ' assigning the same collection again raises nothing and leaves the base link untouched.
      If MyBase.ChangePropertyValue(Of ApplicationLineViewModelCollection)(Me.m_ParentCollection, value, "") Then
        MyBase.RaisePropertyChanged(NameOf(Me.ParentCollection))
        Me.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase. DirectCast throws InvalidCastException if the base holds a
  ''' model of another type, and every column property below reads and writes through this property.
  ''' </summary>
  Public Property [ItemModel] As ApplicationLineModel
        Get
            Return DirectCast(Me.ItemModelBase, ApplicationLineModel)
        End Get
        Set(value As ApplicationLineModel)
            Me.ItemModelBase = DirectCast(value, IBaseModel)
        End Set
    End Property
#End Region
#Region "Cross-Domain Relationships"
#Region "Collections"

  ''' <summary>
  ''' Current ApplicationLineContactConsentViewModel for this line, kept in a private field.
  ''' </summary>
  Private m_CurrentApplicationLineContactConsentViewModel As ApplicationLineContactConsentViewModel
#End Region
#Region "Lookups"
  ''' <summary>
  ''' Lookup lists hold the selectable rows for each related table; the single-item fields after
  ''' them hold one chosen row each, named by a column and then a lookup.
  ''' </summary>
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Private m_VenueContactID_ContactLK As LKContactViewModel
  Private m_VATCode_VATCodeLK As LKVATCodeViewModel
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
  Private m_HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
  Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
  Private m_Contact1ID_ContactLK As LKContactViewModel
  Private m_Contact2ID_ContactLK As LKContactViewModel
  Private m_InvoiceLineTransID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
  Private m_Bursary1_BursaryLK As LKBursaryViewModel
  Private m_Bursary2_BursaryLK As LKBursaryViewModel
  Private m_MedicalInformationForm_TortenixFormLK As LKTortenixFormViewModel
  Private m_ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
  Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
  Private m_Subject_SubjectLK As LKSubjectViewModel
#End Region
#End Region
#Region "Properties"

#Region "ApplicationLine"
  ''' <summary>
  ''' The VSEditor attribute ties this property to the ApplicationLine column of tblApplicationLine,
  ''' the same pairing every column property below uses.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ApplicationLine")>
  Public Property ApplicationLine As System.Guid
    Get
      ' Design mode short-circuits before ItemModel is touched, so a designer with no model still
      ' gets a displayable Guid.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ApplicationLine
      Else : Return Nothing : End If
    End Get
    Set(value As System.Guid)
      ' The old value is read before ChangePropertyValue runs so that PropertyModified receives
      ' what the model held before the edit.
      Dim oldValue As System.Guid = Me.ItemModel.ApplicationLine
            ' Only a real change raises PropertyChanged. The modification flags after this line
            ' are set even when the same value is assigned again.
            If MyBase.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ApplicationLine, value, NameOf(ApplicationLine)) Then RaisePropertyChanged(NameOf(ApplicationLine))
      Me.ItemModel.MarkAsModified()
      ' The parent collection is flagged only while Attached, so a line not yet in a collection
      ' can be edited without ParentCollection being set.
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            ' The final True argument is passed on every column setter in this class, together
            ' with the column name and the captured old value.
            MyBase.PropertyModified(NameOf(ApplicationLine), oldValue, True)
        End Set
  End Property
  ''' <summary>
  ''' A user-defined label wins when UserGetLabelDsc returns True and fills result; otherwise the
  ''' text is looked up by key, with the English wording as the fallback.
  ''' </summary>
  Public ReadOnly Property ApplicationLine_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("ApplicationLine", result) Then result = EnsembleViewModel.GetTextString("ApplicationLine", "Application Line")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Invisible and Visible from user code are final. For this key column, Maybe resolves to visible
  ''' in either view mode. Any other enum value hides the field.
  ''' </summary>
  Public ReadOnly Property ApplicationLine_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ApplicationLine")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            Return true
          else
            Return true
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationLine_ToolTip As String
    Get
      ' A user tooltip is used as given; an empty result, or Nothing, since VB's = treats Nothing
      ' as "", falls back to the generic prompt.
      Dim result as String = Me.UserDefinedToolTip("ApplicationLine")
      If result = "" Then result = "Enter ApplicationLine"
      Return result
    End Get
  End Property

#End Region
#Region "ApplicationID"
  ''' <summary>
  ''' Same pattern as ApplicationLine, bound to the ApplicationID column.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ApplicationID")>
  Public Property ApplicationID As System.Guid
    Get
      ' Placeholder Guid for design mode; no model is consulted.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ApplicationID
      Else : Return Nothing : End If
    End Get
    Set(value As System.Guid)
      ' Captured before the change for PropertyModified, as in every setter here.
      Dim oldValue As System.Guid = Me.ItemModel.ApplicationID
            If MyBase.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ApplicationID, value, NameOf(ApplicationID)) Then RaisePropertyChanged(NameOf(ApplicationID))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(ApplicationID), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property ApplicationID_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("ApplicationID", result) Then result = EnsembleViewModel.GetTextString("ApplicationID", "Application ID")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' As for ApplicationLine, Maybe resolves to visible in both editing and non-editing modes.
  ''' </summary>
  Public ReadOnly Property ApplicationID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ApplicationID")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            Return true
          else
            Return true
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationID_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("ApplicationID")
      If result = "" Then result = "Enter ApplicationID"
      Return result
    End Get
  End Property

#End Region
#Region "ApplicationLineType"
  ''' <summary>
  ''' MaxLength 1 in the attribute limits the editor for this column to a single character.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ApplicationLineType", MaxLength:=1)>
  Public Property ApplicationLineType As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ApplicationLineType Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ApplicationLineType
      Else : Return Nothing : End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: no change, no notification and no modified flags.
      ' An empty string is still accepted and stored.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = Me.ItemModel.ApplicationLineType
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.ApplicationLineType, value, NameOf(ApplicationLineType)) Then RaisePropertyChanged(NameOf(ApplicationLineType))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(ApplicationLineType), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property ApplicationLineType_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("ApplicationLineType", result) Then result = EnsembleViewModel.GetTextString("ApplicationLineType", "Application Line Type")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Unlike the key columns, Maybe here depends on content while editing.
  ''' </summary>
  Public ReadOnly Property ApplicationLineType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ApplicationLineType")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' Under Maybe while Editing, an empty or Nothing type hides the field. For example, ""
            ' gives False and any one-character value gives True. Outside Editing it is always
            ' shown.
            If Me.ApplicationLineType = "" Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationLineType_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("ApplicationLineType")
      If result = "" Then result = "Enter ApplicationLineType"
      Return result
    End Get
  End Property

#End Region
#Region "VenueContactID"
  ''' <summary>
  ''' Nullable column; Nothing means no venue contact is linked.
  ''' </summary>
  <VSEditor("tblApplicationLine", "VenueContactID")>
  Public Property VenueContactID As System.Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        ' The model's nullable value is passed through unchanged when set; otherwise Nothing is
        ' returned, so an unset key stays distinct from a Guid.
        If Me.ItemModel.VenueContactID.HasValue Then Return Me.ItemModel.VenueContactID
        Return Nothing
      Else : Return Nothing : End If
    End Get
    Set(value As System.Guid?)
      ' The old nullable value, possibly Nothing, is recorded for PropertyModified.
      Dim oldValue As System.Guid? = Me.ItemModel.VenueContactID
            If MyBase.ChangePropertyValue(Of System.Guid?)(Me.ItemModel.VenueContactID, value, NameOf(VenueContactID)) Then RaisePropertyChanged(NameOf(VenueContactID))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(VenueContactID), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property VenueContactID_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("VenueContactID", result) Then result = EnsembleViewModel.GetTextString("VenueContactID", "Venue Contact ID")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Checkbox companion to VenueContactID: it reads as checked whenever the ID has a value.
  ''' </summary>
  Public Property VenueContactID_IsChecked As Boolean
    Get
      Return Me.VenueContactID.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Me.VenueContactID.HasValue
      ' Unchecking clears the ID through the full VenueContactID setter, so the model and
      ' collection are marked modified. Checking assigns nothing, so the getter keeps returning
      ' False until an ID is set elsewhere.
      If Not value Then
        Me.VenueContactID = Nothing
      Else
      End If
      MyBase.RaisePropertyChanged(NameOf(VenueContactID_IsChecked))
      ' Visibility is raised as well because, under Maybe while editing, VenueContactID_Visible
      ' depends on whether the ID has a value.
      MyBase.RaisePropertyChanged(NameOf(VenueContactID_Visible))
      ' Reports the checkbox edit with the prior HasValue state as the old value, separately from
      ' the ID change reported by the setter.
      MyBase.PropertyModified(NameOf(VenueContactID_IsChecked), oldValue, True)
    End Set
  End Property
  Public ReadOnly Property VenueContactID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VenueContactID")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' While editing under Maybe, a missing ID hides the field; once a value is assigned it
            ' shows.
            If Not Me.VenueContactID.HasValue Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VenueContactID_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("VenueContactID")
      If result = "" Then result = "Enter VenueContactID"
      Return result
    End Get
  End Property

#End Region
#Region "VenueName"
  ''' <summary>
  ''' MaxLength 100 is the editor limit for the venue name.
  ''' </summary>
  <VSEditor("tblApplicationLine", "VenueName", MaxLength:=100)>
  Public Property VenueName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VenueName Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.VenueName
      Else : Return Nothing : End If
    End Get
    Set(value As String)
      ' Nothing is dropped without any effect, as for every string column here.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = Me.ItemModel.VenueName
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.VenueName, value, NameOf(VenueName)) Then RaisePropertyChanged(NameOf(VenueName))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(VenueName), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property VenueName_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("VenueName", result) Then result = EnsembleViewModel.GetTextString("VenueName", "Venue Name")
      Return result
    End Get
  End Property
  Public ReadOnly Property VenueName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VenueName")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' Hidden while editing under Maybe when the name is empty or Nothing.
            If Me.VenueName = "" Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VenueName_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("VenueName")
      If result = "" Then result = "Enter VenueName"
      Return result
    End Get
  End Property

#End Region
#Region "ActivityID"
  ''' <summary>
  ''' Nullable link column handled exactly like VenueContactID.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ActivityID")>
  Public Property ActivityID As System.Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        ' Returns the model's value only when present; otherwise Nothing, keeping "not set"
        ' distinct from a Guid.
        If Me.ItemModel.ActivityID.HasValue Then Return Me.ItemModel.ActivityID
        Return Nothing
      Else : Return Nothing : End If
    End Get
    Set(value As System.Guid?)
      Dim oldValue As System.Guid? = Me.ItemModel.ActivityID
            If MyBase.ChangePropertyValue(Of System.Guid?)(Me.ItemModel.ActivityID, value, NameOf(ActivityID)) Then RaisePropertyChanged(NameOf(ActivityID))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(ActivityID), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property ActivityID_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("ActivityID", result) Then result = EnsembleViewModel.GetTextString("ActivityID", "Activity ID")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Unchecking clears ActivityID through its setter. Checking leaves it unset, so the box reads
  ''' unchecked again until an ID is assigned.
  ''' </summary>
  Public Property ActivityID_IsChecked As Boolean
    Get
      Return Me.ActivityID.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Me.ActivityID.HasValue
      If Not value Then
        Me.ActivityID = Nothing
      Else
      End If
      MyBase.RaisePropertyChanged(NameOf(ActivityID_IsChecked))
      ' ActivityID_Visible depends on HasValue while editing, so it is refreshed along with the
      ' checkbox.
      MyBase.RaisePropertyChanged(NameOf(ActivityID_Visible))
      MyBase.PropertyModified(NameOf(ActivityID_IsChecked), oldValue, True)
    End Set
  End Property
  Public ReadOnly Property ActivityID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityID")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' While editing under Maybe, the field is hidden until an activity ID is present.
            If Not Me.ActivityID.HasValue Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ActivityID_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("ActivityID")
      If result = "" Then result = "Enter ActivityID"
      Return result
    End Get
  End Property

#End Region
#Region "ActivityDsc"
  ''' <summary>
  ''' MaxLength 100 for the activity description.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ActivityDsc", MaxLength:=100)>
  Public Property ActivityDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ActivityDsc Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ActivityDsc
      Else : Return Nothing : End If
    End Get
    Set(value As String)
      ' Nothing is ignored; use "" to blank the description.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = Me.ItemModel.ActivityDsc
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.ActivityDsc, value, NameOf(ActivityDsc)) Then RaisePropertyChanged(NameOf(ActivityDsc))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(ActivityDsc), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property ActivityDsc_Label As String
    Get
      Dim result as String = ""
      ' The default label text is "Activity", not a spaced form of the column name.
      If Not Me.UserGetLabelDsc("ActivityDsc", result) Then result = EnsembleViewModel.GetTextString("ActivityDsc", "Activity")
      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityDsc")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' Hidden while editing under Maybe when the description is empty or Nothing.
            If Me.ActivityDsc = "" Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ActivityDsc_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("ActivityDsc")
      If result = "" Then result = "Enter ActivityDsc"
      Return result
    End Get
  End Property

#End Region
#Region "ActivityCode"
  ''' <summary>
  ''' MaxLength 30 for the activity code.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ActivityCode", MaxLength:=30)>
  Public Property ActivityCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ActivityCode Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ActivityCode
      Else : Return Nothing : End If
    End Get
    Set(value As String)
      ' Nothing leaves the stored code and all modified flags unchanged.
      If value Is Nothing Then Exit Property
      Dim oldValue As String = Me.ItemModel.ActivityCode
            If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.ActivityCode, value, NameOf(ActivityCode)) Then RaisePropertyChanged(NameOf(ActivityCode))
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(ActivityCode), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property ActivityCode_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("ActivityCode", result) Then result = EnsembleViewModel.GetTextString("ActivityCode", "Activity Code")
      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ActivityCode")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' Hidden while editing under Maybe when the code is empty or Nothing.
            If Me.ActivityCode = "" Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ActivityCode_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("ActivityCode")
      If result = "" Then result = "Enter ActivityCode"
      Return result
    End Get
  End Property

#End Region
#Region "StartDate"
  ''' <summary>
  ''' Display text for StartDate. A user formatter that returns True supplies the whole string.
  ''' Otherwise the date is shown as a two-digit day, abbreviated month name and two-digit year in
  ''' the current UI culture, and a missing date gives "".
  ''' </summary>
  Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue(NameOf(StartDate), result) Then
            Else
                ' The pattern is applied with CurrentUICulture, so month abbreviations follow the
                ' UI language rather than the formatting culture.
                If Me.StartDate.HasValue Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
            End If
            Return result
        End Get
    End Property
    <VSEditor("tblApplicationLine", "StartDate")>
  Public Property StartDate() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        ' Design-mode placeholder date, parsed by CDate under the current culture.
        Return CDate("01-Jan-2000")
      ElseIf Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.StartDate.HasValue Then Return Me.ItemModel.StartDate
        Return Nothing
      Else : Return Nothing : End If
    End Get
    Set(value As Date?)
      Dim oldValue As Date? = Me.ItemModel.StartDate
            ' A real change refreshes StartDate_Formatted as well, since it is computed from
            ' StartDate and has no setter of its own.
            If MyBase.ChangePropertyValue(Of Date?)(Me.ItemModel.StartDate, value, NameOf(StartDate)) Then
                RaisePropertyChanged(NameOf(StartDate))
                RaisePropertyChanged(NameOf(StartDate_Formatted))
            End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(StartDate), oldValue, True)
        End Set
  End Property
  Public ReadOnly Property StartDate_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("StartDate", result) Then result = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' Checkbox companion to StartDate. Unlike the ID checkboxes, checking assigns a value, so the
  ''' box stays checked.
  ''' </summary>
  Public Property StartDate_IsChecked As Boolean
    Get
      Return Me.StartDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Me.StartDate.HasValue
      ' Both branches go through the StartDate setter, so the model and collection are marked
      ' modified and the formatted text refreshes.
      If Not value Then
        Me.StartDate = Nothing
      Else
        ' Date.Now.Date drops the time of day, so the stored start date is today at midnight.
        Me.StartDate = Date.Now.Date
      End If
      MyBase.RaisePropertyChanged(NameOf(StartDate_IsChecked))
      ' StartDate_Visible depends on HasValue while editing, so it is refreshed alongside the
      ' checkbox.
      MyBase.RaisePropertyChanged(NameOf(StartDate_Visible))
      MyBase.PropertyModified(NameOf(StartDate_IsChecked), oldValue, True)
    End Set
  End Property
  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("StartDate")
        case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False
        case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        case TortenixCoreEnums.CheckVisibilityEnum.Maybe
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
            ' While editing under Maybe, the date field is hidden when no date is set.
            If Not Me.StartDate.HasValue Then Return False 
            Return True
          else
            Return True
          End If
        case else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim result as String = Me.UserDefinedToolTip("StartDate")
      If result = "" Then result = "Enter StartDate"
      Return result
    End Get
  End Property

#End Region
#Region "Cost"
  ''' <summary>
  ''' Display text for Cost. A user formatter takes precedence; otherwise the "c" format produces a
  ''' currency string in the current culture. For example, 12.5 gives the culture's currency symbol
  ''' with two decimals.
  ''' </summary>
  Public ReadOnly Property Cost_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue(NameOf(Cost), result) Then
            Else
                result = String.Format("{0:c}", Me.Cost)
            End If
            Return result
        End Get
    End Property
    <VSEditor("tblApplicationLine", "Cost")>
  Public Property Cost() As System.Decimal
    Get
      ' Design mode shows 1. Without a model, Nothing converts to 0 because Decimal is a value
      ' type.
      If Bootstrapper.isDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Cost
      Else : Return Nothing : End If
    End Get
    Set(value As System.Decimal)
      Dim oldValue As System.Decimal = Me.ItemModel.Cost
            ' Cost_Formatted is raised with Cost so bound currency text updates; nothing is raised
            ' when the value is unchanged.
            If MyBase.ChangePropertyValue(Of System.Decimal)(Me.ItemModel.Cost, value, NameOf(Cost)) Then
                RaisePropertyChanged(NameOf(Cost))
                RaisePropertyChanged(NameOf(Cost_Formatted))
            End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
            MyBase.PropertyModified(NameOf(Cost), oldValue, True)
        End Set
  End Property
  ''' <summary>
  ''' A user label wins; otherwise the localized text keyed "Cost" is used, with "Cost" as the
  ''' fallback.
  ''' </summary>
  Public ReadOnly Property Cost_Label As String
    Get
      Dim result as String = ""
      If Not Me.UserGetLabelDsc("Cost", result) Then result = EnsembleViewModel.GetTextString("Cost", "Cost")
      Return result
    End Get
  End Property

#End Region

#End Region

End Class
