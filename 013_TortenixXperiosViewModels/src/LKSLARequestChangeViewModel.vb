' Wraps one LKSLARequestChangeModel, held in the base view model's LKBaseModel, and exposes each
' of its fields to bound UI as a value property plus _Label and _Visible companions, and a
' _Formatted string for date fields. Each value getter returns fixed values when
' Bootstrapper.IsDesignMode is set or no model is loaded, so a designer or an empty view still
' binds. Otherwise the value comes straight from the model. Labels, formatted text and visibility
' first ask base-class user hooks keyed by the field name, and use XperiosLanguage or the built-in
' rules only when the hook returns False. EnsureItemLoadedAsync fetches the model through
' SLARequestChangeProxy and assigns it through the typed property, which raises change
' notification.
Imports Tortenix.Xperios.Core

Public Class LKSLARequestChangeViewModel
  Inherits LKBaseViewModel
  Implements ILKSLARequestChangeViewModel

  ''' <summary>
  ''' Typed view of the base class's LKBaseModel. Getter and setter both go through that member, so
  ''' the base class and this property always share the same model reference.
  ''' </summary>
  Public Property LKSLARequestChangeModel As Global.Tortenix.Xperios.Models.LKSLARequestChangeModel Implements ILKSLARequestChangeViewModel.LKSLARequestChangeModel
    Get
      Return LKBaseModel
    End Get
    Set(ByVal value As Global.Tortenix.Xperios.Models.LKSLARequestChangeModel)
      LKBaseModel = value
      ' Only this property name is raised. Bindings on derived members such as
      ' RequestDate_Formatted or Notes_Visible get no separate notification from this setter.
      RaisePropertyChanged("LKSLARequestChangeModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Checks design mode before the model, so a designer gets the fixed Guid even if a model
      ' happens to be set.
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return LKSLARequestChangeModel.ID
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Label As String
    Get
      Dim r As String = ""
      ' Label pattern used by every _Label property. UserGetLabelDsc may fill r through its ByRef
      ' argument and return True. Otherwise r comes from XperiosLanguage, keyed by the field name,
      ' with the English text as the default.
      If UserGetLabelDsc("SLARequestChange", r) = False Then r = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
      Return r
    End Get
  End Property

  Public ReadOnly Property SLARequestChange_Visible As Boolean
    Get
      ' Visibility pattern used by every _Visible property. Hide maps to False and Show maps to
      ' True. Notspecified here is always True, and any other enum value maps to False.
      Select Case UserCodeCheckVisibility("SLARequestChange")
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

  Public ReadOnly Property RequestDate As Date? Implements ILKSLARequestChangeViewModel.RequestDate
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        ' Returns a non-null date for design mode or a missing model. Once a model is loaded, a
        ' null RequestDate falls through and returns Nothing.
        Return CDate("01-Jan-2000")
      End If
      If LKSLARequestChangeModel IsNot Nothing Then
        If LKSLARequestChangeModel.RequestDate.HasValue Then Return LKSLARequestChangeModel.RequestDate
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property RequestDate_Formatted() As String
    Get
      Dim r As String = ""
      ' A user hook can supply the whole formatted text. The built-in format is used only when it
      ' returns False.
      If UserGetFormattedValue("RequestDate", r) = False Then
        ' The text is empty when RequestDate has no value. Otherwise it is two-digit day,
        ' abbreviated month name and two-digit year, with hyphens between them, using the current
        ' thread's UI culture for the month name.
        If RequestDate.HasValue Then r = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
      End If
      Return r
    End Get
  End Property

  Public ReadOnly Property RequestDate_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("RequestDate", r) = False Then r = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
      Return r
    End Get

  End Property

  Public ReadOnly Property RequestDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When no rule is configured, the field is shown only if it holds a date. Because the
          ' design-mode branch of RequestDate returns a value, it is always shown in the designer.
          If RequestDate.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactID As Guid Implements ILKSLARequestChangeViewModel.ContactID
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Non-nullable Guid, so a loaded model's value is returned as is, with no HasValue check.
      Return LKSLARequestChangeModel.ContactID
    End Get
  End Property

  Public ReadOnly Property ContactID_Label As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("ContactID", r) = False Then r = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      Return r
    End Get
  End Property

  Public ReadOnly Property ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID")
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

  Public ReadOnly Property SchoolID As Guid Implements ILKSLARequestChangeViewModel.SchoolID
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return LKSLARequestChangeModel.SchoolID
    End Get
  End Property

  Public ReadOnly Property SchoolID_Label As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("SchoolID", r) = False Then r = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      Return r
    End Get
  End Property

  Public ReadOnly Property SchoolID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID")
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

  Public ReadOnly Property ActivityPlan As Guid? Implements ILKSLARequestChangeViewModel.ActivityPlan
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        ' This branch returns a value, so ActivityPlan.HasValue is True in design mode or with no
        ' model. ActivityPlan_Visible therefore shows the field under Notspecified in that case.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If LKSLARequestChangeModel IsNot Nothing Then
        If LKSLARequestChangeModel.ActivityPlan.HasValue Then Return LKSLARequestChangeModel.ActivityPlan
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("ActivityPlan", r) = False Then r = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
      Return r
    End Get

  End Property

  Public ReadOnly Property ActivityPlan_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Under Notspecified the field is hidden only when a loaded model has no ActivityPlan.
          If ActivityPlan.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Activity As Guid? Implements ILKSLARequestChangeViewModel.Activity
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If LKSLARequestChangeModel IsNot Nothing Then
        ' A null Activity on a loaded model falls through to Return Nothing, which
        ' Activity_Visible treats as hidden under Notspecified.
        If LKSLARequestChangeModel.Activity.HasValue Then Return LKSLARequestChangeModel.Activity
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Activity_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("Activity", r) = False Then r = XperiosLanguage.GetLanguageString("Activity", "Activity")
      Return r
    End Get

  End Property

  Public ReadOnly Property Activity_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Activity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Activity.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RequiredWeekStart As Date Implements ILKSLARequestChangeViewModel.RequiredWeekStart
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return CDate("01-Jan-2000")
      End If
      ' RequiredWeekStart is a plain Date, so there is no null case. Downstream checks compare
      ' against the type's default instead.
      Return LKSLARequestChangeModel.RequiredWeekStart
    End Get
  End Property

  Public ReadOnly Property RequiredWeekStart_Formatted() As String
    Get
      Dim r As String = ""
      If UserGetFormattedValue("RequiredWeekStart", r) = False Then
        ' No HasValue guard here, since the value is never null. The default text is always
        ' produced in the same dd-MMM-yy pattern.
        r = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequiredWeekStart)
      End If
      Return r
    End Get
  End Property

  Public ReadOnly Property RequiredWeekStart_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("RequiredWeekStart", r) = False Then r = XperiosLanguage.GetLanguageString("RequiredWeekStart", "Required Week Start")
      Return r
    End Get

  End Property

  Public ReadOnly Property RequiredWeekStart_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequiredWeekStart")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Comparing a Date to Nothing compares it with Date's default value. Only an unset,
          ' default date is hidden under Notspecified.
          If RequiredWeekStart = Nothing Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RequiredDayNo As Byte Implements ILKSLARequestChangeViewModel.RequiredDayNo
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        ' Byte result, so a model value is limited to 0 through 255.
        Return 1
      End If
      Return LKSLARequestChangeModel.RequiredDayNo
    End Get
  End Property

  Public ReadOnly Property RequiredDayNo_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("RequiredDayNo", r) = False Then r = XperiosLanguage.GetLanguageString("RequiredDayNo", "Required Day No")
      Return r
    End Get
  End Property

  Public ReadOnly Property RequiredDayNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequiredDayNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Unlike the nullable fields, RequiredDayNo stays visible under Notspecified whatever
          ' its value, including 0.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RequiredTime As Date? Implements ILKSLARequestChangeViewModel.RequiredTime
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return CDate("01-Jan-2000")
      End If
      If LKSLARequestChangeModel IsNot Nothing Then
        If LKSLARequestChangeModel.RequiredTime.HasValue Then Return LKSLARequestChangeModel.RequiredTime
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property RequiredTime_Formatted() As String
    Get
      Dim r As String = ""
      If UserGetFormattedValue("RequiredTime", r) = False Then
        ' Uses the same dd-MMM-yy pattern as the date fields, so the default text shows only the
        ' date part of RequiredTime.
        If RequiredTime.HasValue Then r = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequiredTime)
      End If
      Return r
    End Get
  End Property

  Public ReadOnly Property RequiredTime_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("RequiredTime", r) = False Then r = XperiosLanguage.GetLanguageString("RequiredTime", "Required Time")
      Return r
    End Get

  End Property

  Public ReadOnly Property RequiredTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequiredTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Hidden under Notspecified only when a loaded model has no RequiredTime.
          If RequiredTime.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RequiredDuration As Integer Implements ILKSLARequestChangeViewModel.RequiredDuration
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return 1
      End If
      Return LKSLARequestChangeModel.RequiredDuration
    End Get
  End Property

  Public ReadOnly Property RequiredDuration_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("RequiredDuration", r) = False Then r = XperiosLanguage.GetLanguageString("RequiredDuration", "Required Duration")
      Return r
    End Get
  End Property

  Public ReadOnly Property RequiredDuration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequiredDuration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' For an Integer, Nothing is 0, so a zero duration is hidden under Notspecified. Any
          ' non-zero value, including a negative one, is shown.
          If RequiredDuration = Nothing Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Actioned As Date? Implements ILKSLARequestChangeViewModel.Actioned
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        Return CDate("01-Jan-2000")
      End If
      If LKSLARequestChangeModel IsNot Nothing Then
        ' A null Actioned on a loaded model returns Nothing, which leaves Actioned_Formatted empty
        ' and Actioned_Visible False under Notspecified.
        If LKSLARequestChangeModel.Actioned.HasValue Then Return LKSLARequestChangeModel.Actioned
      End If
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Actioned_Formatted() As String
    Get
      Dim r As String = ""
      If UserGetFormattedValue("Actioned", r) = False Then
        If Actioned.HasValue Then r = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Actioned)
      End If
      Return r
    End Get
  End Property

  Public ReadOnly Property Actioned_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("Actioned", r) = False Then r = XperiosLanguage.GetLanguageString("Actioned", "Actioned")
      Return r
    End Get

  End Property

  Public ReadOnly Property Actioned_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Actioned")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Actioned.HasValue = False Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Notes As String Implements ILKSLARequestChangeViewModel.Notes
    Get
      If Bootstrapper.IsDesignMode OrElse LKSLARequestChangeModel Is Nothing Then
        ' Returns a fixed non-empty string, so Notes_Visible shows the field under Notspecified in
        ' design mode or with no model.
        Return "(Notes Value)"
      End If
      ' Passes the model's string through unchanged, which may be Nothing.
      Return LKSLARequestChangeModel.Notes
    End Get
  End Property

  Public ReadOnly Property Notes_Label() As String
    Get
      Dim r As String = ""
      If UserGetLabelDsc("Notes", r) = False Then r = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return r
    End Get

  End Property

  Public ReadOnly Property Notes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' VB's string = treats Nothing as equal to "", so both a null and an empty Notes hide
          ' the field under Notspecified.
          If Notes = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' Delegates to the base class's GetDisplayName. Nothing here depends on the loaded model.
      Return GetDisplayName()
    End Get
  End Property

  ''' <summary>
  ''' Loads the model at most once per instance. Callers use the returned ServerReplyContext to
  ''' learn whether the lookup failed.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    'If we already have data, just abort.
    If LKSLARequestChangeModel IsNot Nothing Then Return New ServerReplyContext
    ' Asks the proxy for the single item with this ID. The reply carries Success, the Model and a
    ' way to convert itself into a ServerReplyContext.
    Dim vr = Await New DataProxy.SLARequestChangeProxy().SLARequestChangeLookupItemAsync(ID)
    ' On failure the model is left untouched, still Nothing, so every value getter keeps returning
    ' its fixed fallback. The caller gets the converted error reply.
    If vr.Success = False Then Return vr.ToServerReplyContext
    ' Assigning through the typed property, rather than LKBaseModel, raises the
    ' LKSLARequestChangeModel change notification.
    LKSLARequestChangeModel = vr.Model
    ' A new, empty ServerReplyContext is what signals success, both here and in the early return
    ' above.
    Return New ServerReplyContext
  End Function

End Class
