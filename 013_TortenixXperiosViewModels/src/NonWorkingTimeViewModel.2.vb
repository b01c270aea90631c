' Builds the row view model for one non-working-time record in a list, plus read-only layout items
' that show fields of the linked academic year and contact lookup rows. The constructor links the
' row to its parent collection, can add it to that collection's list, and then runs
' initialisation. The lookup lists come from the parent collection when there is one. The
' Available properties narrow those lists for editors. Each layout item is a set of properties: a
' value read through a lookup row, a label, in some cases a formatted date, and a visibility flag
' set by user code and view mode.
Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel.DataAnnotations

Partial Public Class NonWorkingTimeViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Every field is assigned before InitialiseViewModel runs, so initialisation sees the parent
  ''' links, the model, the lookup view model and the flags. ParentCollection may be Nothing when
  ''' the row is used alone, but Attach then needs a collection to add to.
  ''' </summary>
  Public Sub New(ParentCollection As NonWorkingTimeViewModelCollection,
                 Attach As Boolean,
                 ItemModel As Core.IBaseModel,
                 Optional LKViewModel As ILKBaseViewModel = Nothing,
                 Optional ComplexViewModel As Boolean = False)
    Me.ParentListCollection = ParentCollection
    ' The null-conditional gives a Nothing parent view model for a row without a collection,
    ' instead of throwing.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attaching adds the row to the collection's VmList before ItemTypeDsc is set and before
    ' InitialiseViewModel runs. Code that walks VmList can therefore meet this row before it is
    ' initialised.
    If Attach Then
      Me.ParentCollection.VmList.Add(Me)
    End If
    ' This is set before InitialiseViewModel so the item type is already known during
    ' initialisation.
    ItemTypeDsc = "NonWorkingTimes"
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' When called, this replaces LKViewModel with a new LKNonWorkingTimeViewModel that wraps a
  ''' freshly built, empty LKNonWorkingTimeModel. That includes any lookup view model passed to the
  ''' constructor.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()

    Dim LKVM As New LKNonWorkingTimeViewModel With {
        .LKNonWorkingTimeModel = New LKNonWorkingTimeModel
      }
    LKViewModel = LKVM
  End Sub

  ''' <summary>
  ''' Rows in a collection share the collection's academic year list, so a large list is held once
  ''' and not per row. Only a row without a parent falls back to its own backing field.
  ''' </summary>
  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.AcademicYearLK
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(value As List(Of LKAcademicYearViewModel))
      ' The setter always writes the local field. While a parent collection exists, the getter
      ' keeps returning the parent's list, so a value set here is not visible through this
      ' property. A notification is raised only when ChangePropertyValue reports a change, and it
      ' names the AcademicYear property, not this list.
      If Me.ChangePropertyValue(m_AcademicYearLK, value, "") Then
        RaisePropertyChanged("AcademicYear")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Editors bind to this narrowed list, not the full one. Callers must handle Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' GetAvailableLK takes priority. When it yields a sequence, that sequence is copied into a
      ' new List, so callers get a list object separate from that source.
      Dim AvailableLK = GetAvailableLK(Of LKAcademicYearViewModel)()
      If AvailableLK IsNot Nothing Then
        Return AvailableLK.ToList
      ElseIf AcademicYearLK IsNot Nothing Then
        ' When nothing is available from GetAvailableLK, the full list is filtered through
        ' FilterLookup, keyed by the field name AcademicYear.
        Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
      End If
      ' Nothing is returned when there is neither an available list nor a full lookup list, for
      ' example on a detached row whose backing field was never set.
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Leave types follow the same rule as academic years: the parent collection's list wins, and the
  ''' local field is used only without a parent.
  ''' </summary>
  Public Property LeaveTypeLK As List(Of LKLeaveTypeViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.LeaveTypeLK
      Else
        Return m_LeaveTypeLK
      End If
    End Get
    Set(value As List(Of LKLeaveTypeViewModel))
      ' As with academic years, a set only reaches the local field, and the change notification
      ' names LeaveType.
      If Me.ChangePropertyValue(m_LeaveTypeLK, value, "") Then
        RaisePropertyChanged("LeaveType")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The order is an available list from GetAvailableLK first, then the full list filtered under
  ''' the key LeaveType, and otherwise Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableLeaveTypeLK As List(Of LKLeaveTypeViewModel)
    Get
      Dim AvailableLK = GetAvailableLK(Of LKLeaveTypeViewModel)()
      If AvailableLK IsNot Nothing Then
        Return AvailableLK.ToList
      ElseIf LeaveTypeLK IsNot Nothing Then
        Return FilterLookup(Of LKLeaveTypeViewModel)("LeaveType", LeaveTypeLK)
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Service types come from the parent collection when there is one, so all rows of a collection
  ''' share one list.
  ''' </summary>
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ServiceTypeLK
      Else
        Return m_ServiceTypeLK
      End If
    End Get
    Set(value As List(Of LKServiceTypeViewModel))
      ' A set only reaches the local field, and a notification for ServiceType is raised only on
      ' an actual change.
      If Me.ChangePropertyValue(m_ServiceTypeLK, value, "") Then
        RaisePropertyChanged("ServiceType")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The same three steps apply here as for the other lookups, with ServiceType as the filter key,
  ''' and the result can be Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      Dim AvailableLK = GetAvailableLK(Of LKServiceTypeViewModel)()
      If AvailableLK IsNot Nothing Then
        Return AvailableLK.ToList
      ElseIf ServiceTypeLK IsNot Nothing Then
        Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
      End If
      Return Nothing
    End Get
  End Property

#Region "Layout Items"

  ''' <summary>
  ''' In design mode each layout value returns a fixed placeholder, so a designer can render the
  ''' layout without loaded data or lookup rows.
  ''' </summary>
  <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
  Public ReadOnly Property AcademicYear_AcademicYearDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AcademicYearDsc Value)"
      Else
        ' The null-conditional returns Nothing when no academic year lookup row is resolved, and
        ' the string property passes that Nothing straight on.
        Return AcademicYear_AcademicYearLK?.AcademicYearDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' Every label follows one pattern. A user-supplied label from UserGetLabelDsc wins, keyed by the
  ''' full prefixed property name. Otherwise the translated string is used, looked up by the bare
  ''' column name with an English fallback.
  ''' </summary>
  Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_AcademicYearDsc", sLabel) Then
        Return sLabel
      Else
        ' The language key is the column name alone, so every label built from AcademicYearDsc
        ' shares one translation entry.
        Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Visibility uses three steps. An explicit Hide or Show from user code wins. If nothing is
  ''' specified, the Input view hides the field only when its value is empty. Any other view mode
  ''' shows it.
  ''' </summary>
  Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' In VB, comparing a string with "" is also True for Nothing, so a missing lookup row
            ' hides the field in Input view as well.
            If AcademicYear_AcademicYearDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' A result that is none of the three known values hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' The property type is Integer, so a Nothing from a missing lookup row becomes 0, not
        ' null.
        Return AcademicYear_AcademicYearLK?.AcademicYearNo
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_AcademicYearNo", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' For an Integer, the Nothing comparison means equal to 0. An academic year number of
            ' 0, or a missing lookup row, hides the field in Input view.
            If AcademicYear_AcademicYearNo = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblAcademicYear", "DefaultFirstSession")>
  Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' A missing lookup row gives Nothing, which becomes the default Date value in this
        ' non-nullable property.
        Return AcademicYear_AcademicYearLK?.DefaultFirstSession
      End If
    End Get
  End Property

  ''' <summary>
  ''' A formatted value from UserGetFormattedValue wins. Otherwise the date uses the pattern
  ''' dd-MMM-yy under the current UI culture: a two-digit day, that culture's short month name and a
  ''' two-digit year, joined by hyphens.
  ''' </summary>
  Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("AcademicYear_DefaultFirstSession", sFormatted) Then
        Return sFormatted
      Else
        ' Because the property cannot be null, a missing lookup row gets formatted as the default
        ' date and is never left blank.
        Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_DefaultFirstSession", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' The comparison against Nothing tests for the default Date, so a missing lookup row
            ' hides the field in Input view.
            If AcademicYear_DefaultFirstSession = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblAcademicYear", "DefaultSessions")>
  Public ReadOnly Property AcademicYear_DefaultSessions As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' The property type is Byte, so a missing lookup row turns Nothing into 0.
        Return AcademicYear_AcademicYearLK?.DefaultSessions
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_DefaultSessions", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Both view-mode branches of the unspecified case return True. This field is hidden only when
  ''' user code returns Hide or a value outside the three known ones.
  ''' </summary>
  Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblAcademicYear", "OpenSchedule")>
  Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' The property type is Boolean, so a missing lookup row turns Nothing into False.
        Return AcademicYear_AcademicYearLK?.OpenSchedule
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_OpenSchedule", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
      End If
    End Get
  End Property

  ''' <summary>
  ''' A False flag is still a value to show, so the unspecified case shows it in every view mode.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblAcademicYear", "OpenProgression")>
  Public ReadOnly Property AcademicYear_OpenProgression As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' As with OpenSchedule, a missing lookup row makes this read False, not empty.
        Return AcademicYear_AcademicYearLK?.OpenProgression
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_OpenProgression_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_OpenProgression", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
      End If
    End Get
  End Property

  ''' <summary>
  ''' As with other Boolean flags, only user code can hide this field.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The property is nullable, so a missing lookup row or a null column value stays null here and
  ''' does not collapse to a default date.
  ''' </summary>
  <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
  Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' The null-conditional on a nullable Date column keeps the result nullable, so the
        ' Formatted and Visible properties can tell "no date" apart from a real date.
        Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
      End If
    End Get
  End Property

  ''' <summary>
  ''' A user-formatted value wins. Otherwise a present date is formatted as dd-MMM-yy under the
  ''' current UI culture.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", sFormatted) Then
        Return sFormatted
      Else
        ' When the date is null, nothing is formatted, and the property returns sFormatted, which
        ' starts as an empty string.
        If AcademicYear_OpenOrganisationInvoicing.HasValue Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
        End If
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
      End If
    End Get
  End Property

  ''' <summary>
  ''' For nullable dates, the unspecified case in Input view hides the field only when the value is
  ''' null. Other view modes always show it.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' The check uses Is Nothing, which tests the nullable date for having no value.
            If AcademicYear_OpenOrganisationInvoicing Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is the same nullable pattern as OpenOrganisationInvoicing. A missing lookup row or a null
  ''' column gives null.
  ''' </summary>
  <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
  Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
      End If
    End Get
  End Property

  ''' <summary>
  ''' The user format wins. Otherwise a present date is formatted as dd-MMM-yy, and a null date
  ''' gives the empty starting string.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", sFormatted) Then
        Return sFormatted
      Else
        If AcademicYear_OpenIndividualInvoicing.HasValue Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
        End If
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
      End If
    End Get
  End Property

  ''' <summary>
  ''' The field is hidden in Input view only when the nullable date is empty, unless user code
  ''' chooses Hide or Show.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            If AcademicYear_OpenIndividualInvoicing Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This nullable date keeps null for a missing lookup row, so the Formatted and Visible
  ''' properties can treat it as absent.
  ''' </summary>
  <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
  Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Formatting follows the same order: the user override first, then dd-MMM-yy in the UI culture
  ''' if a value exists, and an empty string otherwise.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", sFormatted) Then
        Return sFormatted
      Else
        If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
        End If
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
      End If
    End Get
  End Property

  ''' <summary>
  ''' In Input view a null value hides the field, and other view modes show it.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            If AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is the last of the nullable invoicing dates, read through the same academic year lookup
  ''' row and kept null when absent.
  ''' </summary>
  <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
  Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
      End If
    End Get
  End Property

  ''' <summary>
  ''' A null date yields the empty starting string, unless user code supplies a formatted value
  ''' first.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
    Get
      Dim sFormatted As String = ""
      If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", sFormatted) Then
        Return sFormatted
      Else
        If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
        End If
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
      End If
    End Get
  End Property

  ''' <summary>
  ''' The field is hidden only for a null value in Input view, or when user code says Hide.
  ''' </summary>
  Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            If AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Archive has only a label and a visibility flag in this group. The label key is
  ''' AcademicYear_Archive, and the language fallback is the bare key Archive.
  ''' </summary>
  Public ReadOnly Property AcademicYear_Archive_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("AcademicYear_Archive", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Both branches of the unspecified case return True, so only user code can hide Archive.
  ''' </summary>
  Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Contact fields are read through ContactID_ContactLK, the resolved contact lookup row. In
  ''' design mode they return placeholder text.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property ContactID_ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      Else
        ' A missing contact row gives Nothing for this string.
        Return ContactID_ContactLK?.ContactName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactName_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("ContactID_ContactName", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' Because "" also equals Nothing in VB, a missing contact row and an empty name both
            ' hide the field in Input view.
            If ContactID_ContactName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property ContactID_Individual As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' The property type is Boolean, so a missing contact row turns Nothing into False.
        Return ContactID_ContactLK?.Individual
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Individual_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("ContactID_Individual", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("Individual", "Individual")
      End If
    End Get
  End Property

  ''' <summary>
  ''' The flag is shown in every view mode unless user code returns Hide or an unknown value.
  ''' </summary>
  Public ReadOnly Property ContactID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property ContactID_Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      Else
        ' A missing contact row returns Nothing, which the visibility check treats as empty.
        Return ContactID_ContactLK?.Title
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Title_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("ContactID_Title", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("Title", "Title")
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' An empty or missing title hides the field in Input view and shows it in any other
            ' view mode.
            If ContactID_Title = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property ContactID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        ' A missing contact row returns Nothing, so the first name counts as empty.
        Return ContactID_ContactLK?.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_FirstName_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("ContactID_FirstName", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' The first name is hidden in Input view when it is empty or Nothing, unless user code
            ' returns Show.
            If ContactID_FirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property ContactID_MiddleName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(MiddleName Value)"
      Else
        ' A missing contact row returns Nothing, like the other contact string fields.
        Return ContactID_ContactLK?.MiddleName
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_MiddleName_Label As String
    Get
      Dim sLabel As String = ""
      If UserGetLabelDsc("ContactID_MiddleName", sLabel) Then
        Return sLabel
      Else
        Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
      End If
    End Get
  End Property

  Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.FormView.Input Then
            ' Many contacts may have no middle name, and in Input view an empty value hides this
            ' field unless user code forces Show.
            If ContactID_MiddleName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

End Class
