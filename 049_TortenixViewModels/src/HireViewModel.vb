' Exposes one hire record to a bindable UI through a view model that wraps a HireModel. For each
' column it adds a typed value property plus label, visibility and tooltip companions, and
' formatted or checkbox companions where they apply. Getters read from ItemModel when present,
' else from the named values of LKHireViewModel, else return the type's default. Setters pass the
' new value to ChangePropertyValue with the matching ItemModel property and raise notifications
' for the value and any display property derived from it. They then mark the model, this view
' model and, when Attached, the parent collection as modified, and report the old value to
' PropertyModified. The checkbox properties drive the nullable columns by clearing them or by
' filling in today's date or the first available form.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel


#Region " Members "

  ''' <summary>
  ''' Backing field for ParentCollection; the setter also copies each new value into the base
  ''' class's ParentListCollection.
  ''' </summary>
  Private m_ParentCollection As HireViewModelCollection

  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
  Private m_ContactTagLK As List(Of LKContactTagViewModel)
  Private m_TeacherLK As List(Of LKTeacherViewModel)
  Private m_PupilLK As List(Of LKPupilViewModel)
  Private m_SchoolLK As List(Of LKSchoolViewModel)
  Private m_GroupLK As List(Of LKGroupViewModel)
  Private m_CentreLK As List(Of LKCentreViewModel)

  Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
  Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
  Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
  Private m_Booker_BookerLK As LKBookerViewModel
  Private m_HirerID_ContactLK As LKContactViewModel
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
  Private m_HireBillingViewModelCollection As HireBillingViewModelCollection

  Private m_EditHire As Boolean = False

#End Region

  ''' <summary>
  ''' The notification and the base-class copy happen only when ChangePropertyValue reports a
  ''' change, so assigning the same collection again does nothing.
  ''' </summary>
  Public Property ParentCollection As HireViewModelCollection
      Get
          Return m_ParentCollection
      End Get
      Set(value As HireViewModelCollection)
          If ChangePropertyValue(Of HireViewModelCollection)(m_ParentCollection, value, "") Then
              RaisePropertyChanged("ParentCollection")
              MyBase.ParentListCollection = value
          End If
      End Set
  End Property

  ''' <summary>
  ''' Shadows the base ItemModel with a HireModel-typed view of the same ItemModelBase storage. The
  ''' CType in the getter throws InvalidCastException if the base holds a model of another type, and
  ''' returns Nothing when the base is empty.
  ''' </summary>
  Public Shadows Property ItemModel() As HireModel
      Get
          Return CType(MyBase.ItemModelBase, HireModel)
      End Get
      Set(ByVal value As HireModel)
          MyBase.ItemModelBase = value
      End Set
  End Property


#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' The getter falls back in order: a fixed value in design mode, then the wrapped HireModel, then
  ''' the named "ID" value of LKHireViewModel (keyed "ID", not "HireID"), then Guid's default.
  ''' </summary>
  <VSEditor("tblHire", "HireID")>
  Public Property [HireID]() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.HireID
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.Guid)("ID")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' The old value is captured before the change so PropertyModified can be given the previous
      ' state. This setter reads ItemModel directly, so it requires a model to be present even
      ' though the getter tolerates its absence.
      Dim OldValue As System.Guid = Me.ItemModel.HireID
      If Me.ChangePropertyValue(Me.ItemModel.HireID, value,
                                "HireID") Then
        RaisePropertyChanged("HireID")
      End If
      ' These bookkeeping steps run whether or not ChangePropertyValue found a change, so
      ' assigning the current value still flags the record as modified. When Attached is True,
      ' ParentCollection is dereferenced without a check, so it must be set.
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("HireID", OldValue,
                          True)
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc gets first say; only when it returns False is the caption looked up through
  ''' GetTextString, with "Hire ID" as the fallback text.
  ''' </summary>
  Public ReadOnly Property HireID_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("HireID", sysCol) Then
        sysCol = Me.GetTextString("HireID", "Hire ID")
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' A user override of ForceHidden or ForceVisible wins outright. OverridePropertyValue leaves the
  ''' decision to the code here, and any other result from UserCodeCheckVisibility hides the field.
  ''' For this column both view modes yield True.
  ''' </summary>
  Public ReadOnly Property HireID_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("HireID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' An empty user-defined tooltip is replaced by a fixed prompt naming the property.
  ''' </summary>
  Public ReadOnly Property HireID_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("HireID")
      If sysCol = "" Then
        Return "Enter HireID"
      End If
      Return sysCol
    End Get
  End Property
#End Region
#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' A user formatter wins when UserGetFormattedValue returns True. Otherwise the date is rendered
  ''' with the current UI culture as day, abbreviated month name and two-digit year, so month names
  ''' follow the user's language.
  ''' </summary>
  Public ReadOnly Property ApplicationDate_Formatted() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetFormattedValue("ApplicationDate", sysCol) Then
        sysCol = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDate)
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' The getter returns Nothing when neither model nor lookup exists, which for a non-nullable
  ''' DateTime yields DateTime.MinValue.
  ''' </summary>
  <VSEditor("tblHire", "ApplicationDate")>
  Public Property [ApplicationDate]() As System.DateTime
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.ApplicationDate
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.DateTime)("ApplicationDate")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.DateTime)
      ' Same write sequence as HireID, including the unchecked use of ItemModel.
      Dim OldValue As System.DateTime = Me.ItemModel.ApplicationDate
      If Me.ChangePropertyValue(Me.ItemModel.ApplicationDate, value,
                                "ApplicationDate") Then
        RaisePropertyChanged("ApplicationDate")
        ' ApplicationDate_Formatted is computed from this value, so it is notified too, or bound
        ' displays would keep the old text.
        RaisePropertyChanged("ApplicationDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("ApplicationDate", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property ApplicationDate_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("ApplicationDate", sysCol) Then
        sysCol = Me.GetTextString("ApplicationDate", "Application Date")
      End If
      Return sysCol
    End Get
  End Property

  Public ReadOnly Property ApplicationDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ApplicationDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            ' The literal #12:00:00 AM# is midnight of the first day of year 1, equal to
            ' DateTime.MinValue. In single-record detail view the field is therefore hidden when
            ' no date was loaded, for example when both ItemModel and LKHireViewModel are Nothing.
            If Me.ApplicationDate = #12:00:00 AM# Then
              Return False
            End If
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ApplicationDate_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("ApplicationDate")
      If sysCol = "" Then
        Return "Enter ApplicationDate"
      End If
      Return sysCol
    End Get
  End Property
#End Region
#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' Unlike ApplicationDate, this date may be absent; with no value and no user formatter the
  ''' result is an empty string rather than formatted text.
  ''' </summary>
  Public ReadOnly Property AcceptedDate_Formatted() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetFormattedValue("AcceptedDate", sysCol) Then
        If Me.AcceptedDate.HasValue Then
          sysCol = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
        End If
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' Nullable date; in design mode a fixed date is returned, so the checkbox and visibility
  ''' companions read as filled in.
  ''' </summary>
  <VSEditor("tblHire", "AcceptedDate")>
  Public Property [AcceptedDate]() As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If Me.ItemModel IsNot Nothing Then
          ' For an empty model value the getter explicitly returns Nothing, so callers see no
          ' value either way.
          If Me.ItemModel.AcceptedDate.HasValue Then
            Return Me.ItemModel.AcceptedDate
          Else
            Return Nothing
          End If
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.Nullable(Of System.DateTime))("AcceptedDate")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Dim OldValue As System.Nullable(Of System.DateTime) = Me.ItemModel.AcceptedDate
      If Me.ChangePropertyValue(Me.ItemModel.AcceptedDate, value,
                                "AcceptedDate") Then
        RaisePropertyChanged("AcceptedDate")
        RaisePropertyChanged("AcceptedDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("AcceptedDate", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property AcceptedDate_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("AcceptedDate", sysCol) Then
        sysCol = Me.GetTextString("AcceptedDate", "Accepted Date")
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' Bound to a checkbox that is checked exactly when AcceptedDate has a value. Writing it drives
  ''' the date itself rather than a separate flag.
  ''' </summary>
  Public Property AcceptedDate_IsChecked() As Boolean
    Get
      Return Me.AcceptedDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim OldValue As Boolean = Me.AcceptedDate.HasValue
      ' Unchecking clears the date. Checking stores today's date with its time at midnight,
      ' replacing any earlier date even if one was already set.
      If Not value Then
        Dim v As Nullable(Of System.DateTime) = Nothing
        Me.AcceptedDate = v
      Else
        Me.AcceptedDate = Date.Now.Date
      End If
      ' These notifications are raised here because the AcceptedDate setter only announces
      ' AcceptedDate and AcceptedDate_Formatted, while AcceptedDate_Visible depends on HasValue.
      RaisePropertyChanged("AcceptedDate_IsChecked")
      RaisePropertyChanged("AcceptedDate_Visible")
      ' PropertyModified receives the previous checked state. This is in addition to the report
      ' already made by the AcceptedDate setter for the date itself.
      Me.PropertyModified("AcceptedDate_IsChecked", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property AcceptedDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AcceptedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          ' In detail view an empty date hides the field; in every other view it stays shown.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            If Not Me.AcceptedDate.HasValue Then
              Return False
            End If
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AcceptedDate_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("AcceptedDate")
      If sysCol = "" Then
        Return "Enter AcceptedDate"
      End If
      Return sysCol
    End Get
  End Property
#End Region
#Region " Standard Properties for SQL Table  "

#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' Same pattern as AcceptedDate_Formatted: an empty string when there is no date and no user
  ''' formatter.
  ''' </summary>
  Public ReadOnly Property CancelledDate_Formatted() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetFormattedValue("CancelledDate", sysCol) Then
        If Me.CancelledDate.HasValue Then
          sysCol = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CancelledDate)
        End If
      End If
      Return sysCol
    End Get
  End Property

  <VSEditor("tblHire", "CancelledDate")>
  Public Property [CancelledDate]() As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If Me.ItemModel IsNot Nothing Then
          If Me.ItemModel.CancelledDate.HasValue Then
            Return Me.ItemModel.CancelledDate
          Else
            Return Nothing
          End If
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.Nullable(Of System.DateTime))("CancelledDate")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Dim OldValue As System.Nullable(Of System.DateTime) = Me.ItemModel.CancelledDate
      If Me.ChangePropertyValue(Me.ItemModel.CancelledDate, value,
                                "CancelledDate") Then
        RaisePropertyChanged("CancelledDate")
        RaisePropertyChanged("CancelledDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("CancelledDate", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property CancelledDate_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("CancelledDate", sysCol) Then
        sysCol = Me.GetTextString("CancelledDate", "Cancelled Date")
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' Mirrors AcceptedDate_IsChecked for the cancellation date: unchecking clears it, checking
  ''' stamps today's date at midnight, and the visibility companion is notified because it depends
  ''' on HasValue.
  ''' </summary>
  Public Property CancelledDate_IsChecked() As Boolean
    Get
      Return Me.CancelledDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim OldValue As Boolean = Me.CancelledDate.HasValue
      If Not value Then
        Dim v As Nullable(Of System.DateTime) = Nothing
        Me.CancelledDate = v
      Else
        Me.CancelledDate = Date.Now.Date
      End If
      RaisePropertyChanged("CancelledDate_IsChecked")
      RaisePropertyChanged("CancelledDate_Visible")
      Me.PropertyModified("CancelledDate_IsChecked", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property CancelledDate_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CancelledDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            If Not Me.CancelledDate.HasValue Then
              Return False
            End If
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property CancelledDate_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("CancelledDate")
      If sysCol = "" Then
        Return "Enter CancelledDate"
      End If
      Return sysCol
    End Get
  End Property
#End Region
#End Region
#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' The value type is a non-nullable Guid, so when neither model nor lookup exists the getter
  ''' yields Guid's default rather than Nothing.
  ''' </summary>
  <VSEditor("tblHire", "ServiceType")>
  Public Property [ServiceType]() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.ServiceType
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.Guid)("ServiceType")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)
      Dim OldValue As System.Guid = Me.ItemModel.ServiceType
      If Me.ChangePropertyValue(Me.ItemModel.ServiceType, value,
                                "ServiceType") Then
        RaisePropertyChanged("ServiceType")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("ServiceType", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property ServiceType_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("ServiceType", sysCol) Then
        sysCol = Me.GetTextString("ServiceType", "Service Type")
      End If
      Return sysCol
    End Get
  End Property

  Public ReadOnly Property ServiceType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ServiceType_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("ServiceType")
      If sysCol = "" Then
        Return "Enter ServiceType"
      End If
      Return sysCol
    End Get
  End Property
#End Region
#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' Maps the one-character code to display text; for example "X" gives "Pupil via School". A code
  ''' outside the seven listed, or a missing HireType, gives an empty string unless a user formatter
  ''' supplies one.
  ''' </summary>
  Public ReadOnly Property HireType_Formatted() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetFormattedValue("HireType", sysCol) Then
        If Me.HireType Is Nothing Then
          sysCol = ""
        Else
          Select Case Me.HireType
            Case "C"
              sysCol = "Centre  "
            Case "G"
              sysCol = "Group"
            Case "O"
              sysCol = "Organisation"
            Case "P"
              sysCol = "Pupil"
            Case "S"
              sysCol = "School"
            Case "T"
              sysCol = "Teacher  "
            Case "X"
              sysCol = "Pupil via School"

            Case Else
              sysCol = ""
          End Select
        End If
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' MaxLength:=1 on the editor attribute matches the single-letter codes decoded by
  ''' HireType_Formatted.
  ''' </summary>
  <VSEditor("tblHire", "HireType", MaxLength:=1)>
  Public Property [HireType]() As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "C"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.HireType
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.String)("HireType")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.String)
      ' A Nothing assignment is ignored entirely: no notification, no modified flag and no
      ' PropertyModified call. The column therefore cannot be cleared to Nothing through this
      ' setter, though an empty string is accepted.
      If value Is Nothing Then
        Return
      End If
      Dim OldValue As System.String = Me.ItemModel.HireType
      If Me.ChangePropertyValue(Me.ItemModel.HireType, value,
                                "HireType") Then
        RaisePropertyChanged("HireType")
        ' HireType_Formatted is derived from the code, so it is notified along with it.
        RaisePropertyChanged("HireType_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("HireType", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property HireType_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("HireType", sysCol) Then
        sysCol = Me.GetTextString("HireType", "Hire Type")
      End If
      Return sysCol
    End Get
  End Property

  Public ReadOnly Property HireType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("HireType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            ' VB string equality treats Nothing as equal to "", so this hides the field in detail
            ' view both when the code is empty and when it is missing.
            If Me.HireType = "" Then
              Return False
            End If
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property HireType_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("HireType")
      If sysCol = "" Then
        Return "Enter HireType"
      End If
      Return sysCol
    End Get
  End Property
#End Region
#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' MaxLength:=255 is declared on the editor attribute only; the setter itself does not check the
  ''' length.
  ''' </summary>
  <VSEditor("tblHire", "HireNotes", MaxLength:=255)>
  Public Property [HireNotes]() As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(HireNotes Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.HireNotes
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.String)("HireNotes")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.String)
      ' As with HireType, Nothing is discarded and leaves the notes and all modified flags
      ' untouched.
      If value Is Nothing Then
        Return
      End If
      Dim OldValue As System.String = Me.ItemModel.HireNotes
      If Me.ChangePropertyValue(Me.ItemModel.HireNotes, value,
                                "HireNotes") Then
        RaisePropertyChanged("HireNotes")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("HireNotes", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property HireNotes_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("HireNotes", sysCol) Then
        sysCol = Me.GetTextString("HireNotes", "Hire Notes")
      End If
      Return sysCol
    End Get
  End Property

  Public ReadOnly Property HireNotes_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("HireNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecordDetail Then
            ' Hides empty or missing notes in detail view, using the same comparison in which
            ' Nothing equals an empty string, as in HireType_Visible.
            If Me.HireNotes = "" Then
              Return False
            End If
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property HireNotes_ToolTip() As String
    Get
      Dim sysCol As String = Me.UserDefinedToolTip("HireNotes")
      If sysCol = "" Then
        Return "Enter HireNotes"
      End If
      Return sysCol
    End Get
  End Property
#End Region

#Region " Standard Properties for SQL Table  "

  ''' <summary>
  ''' Optional form key. The getter follows the same fallback chain, reading the
  ''' "AdditionalInformationForm" value from LKHireViewModel when no model is present.
  ''' </summary>
  <VSEditor("tblHire", "AdditionalInformationForm")>
  Public Property [AdditionalInformationForm]() As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          If Me.ItemModel.AdditionalInformationForm.HasValue Then
            Return Me.ItemModel.AdditionalInformationForm
          Else
            Return Nothing
          End If
        Else
          If Me.LKHireViewModel IsNot Nothing Then
            Return Me.LKHireViewModel.GetValue(Of System.Nullable(Of System.Guid))("AdditionalInformationForm")

          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      ' The old key is captured before the write; like the other setters, this one requires
      ' ItemModel to be present.
      Dim OldValue As System.Nullable(Of System.Guid) = Me.ItemModel.AdditionalInformationForm
      If Me.ChangePropertyValue(Me.ItemModel.AdditionalInformationForm, value,
                                "AdditionalInformationForm") Then
        RaisePropertyChanged("AdditionalInformationForm")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      Me.PropertyModified("AdditionalInformationForm", OldValue,
                          True)
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_Label() As String
    Get
      Dim sysCol As String = ""
      If Not Me.UserGetLabelDsc("AdditionalInformationForm", sysCol) Then
        sysCol = Me.GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return sysCol
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when a form key is set. Unchecking clears the key, while checking picks a form
  ''' from AvailableTortenixFormLK rather than setting a date.
  ''' </summary>
  Public Property AdditionalInformationForm_IsChecked() As Boolean
    Get
      Return Me.AdditionalInformationForm.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim OldValue As Boolean = Me.AdditionalInformationForm.HasValue
      If Not value Then
        Dim v As Nullable(Of System.Guid) = Nothing
        Me.AdditionalInformationForm = v
      Else
        ' With an empty AvailableTortenixFormLK the user is shown a message and the key keeps its
        ' previous value, so a box that was unchecked reads back as unchecked.
        If Me.AvailableTortenixFormLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Me.AdditionalInformationForm_Label,
                                       "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          ' Checking the box defaults to the first entry of AvailableTortenixFormLK, so the
          ' order of that list decides which form is preselected.
          Me.AdditionalInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If
      ' Raised in every branch, including the empty-list one, so a bound checkbox re-reads its
      ' state and shows the real outcome.
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      Me.PropertyModified("AdditionalInformationForm_IsChecked", OldValue,
                          True)
    End Set
  End Property
#End Region

End Class
