' Exposes a study member record's fields to a bound view. Each field property reads from the typed
' ItemModel, or from LKStudyMemberViewModel when no model is attached, and returns a fixed sample
' in design mode. Setters pass the new value through ChangePropertyValue, raise change
' notifications for the field and its dependent companions only when that call returns True, and
' then flag the model, the parent collection and this view model as modified. Labels, tooltips,
' formatting and visibility first ask user hooks and fall back to XperiosLanguage strings or
' built-in rules. Most fields override members of PupilActivityViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class StudyMemberViewModel
  Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel
  Implements ITaskPanelViewModel

  ''' <summary>
  ''' Typed access to the base's ItemModelBase storage, so assigning through either property changes
  ''' what the other returns.
  ''' </summary>
  Public Shadows Property ItemModel As Tortenix.Xperios.Models.StudyMemberModel
    Get
      Return ItemModelBase
    End Get
    Set
      ItemModelBase = Value
    End Set
  End Property


  ''' <summary>
  ''' Display text for AcceptDate, giving an empty string when there is no date.
  ''' </summary>
  Public ReadOnly Property AcceptDate_Formatted As String
    Get
      Dim value As String = ""
      ' The user hook gets the first chance; only when it returns False is the built-in format
      ' applied, otherwise whatever value holds after the call is returned.
      If Not UserGetFormattedValue("AcceptDate", value) Then
        If AcceptDate.HasValue Then
          ' Uses the current UI culture with the pattern two-digit day, abbreviated month name and
          ' two-digit year, joined by hyphens, so the month abbreviation follows the user's
          ' language.
          value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture,
                          "{0:dd-MMM-yy}",
                          AcceptDate)
        End If
      End If
      Return value
    End Get
  End Property
  ''' <summary>
  ''' The attribute tags the property with the table and column names tblStudyMember and AcceptDate.
  ''' </summary>
  <VSEditor("tblStudyMember", "AcceptDate")>
  Public Property AcceptDate As System.Nullable(Of DateTime)
    Get
      ' The design-mode check comes first, so the designer shows a sample date without touching
      ' ItemModel or the lookup.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' A loaded model takes precedence; the lookup view model is consulted only when ItemModel is
      ' Nothing, and with neither source the result has no value.
      If ItemModel IsNot Nothing Then
        If ItemModel.AcceptDate.HasValue Then
          Return ItemModel.AcceptDate
        Else
          Return Nothing
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        ' The value is fetched by field-name string, so this name must match the lookup's key
        ' exactly.
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("AcceptDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Nullable(Of DateTime))
      ' Without a model the assignment is dropped: nothing is stored, raised or flagged.
      If ItemModel IsNot Nothing Then
        ' The prior value is captured before the change so PropertyModified can report what was
        ' replaced.
        Dim oldValue = ItemModel.AcceptDate
        ' The Boolean result of ChangePropertyValue alone decides whether the notifications below
        ' are raised; the bookkeeping after the If block runs either way.
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.AcceptDate, value, "AcceptDate")
        If hasCriticalChange Then
          RaisePropertyChanged("AcceptDate")
          RaisePropertyChanged("AcceptDate_Formatted")

          ' Visibility depends on whether a date exists in Normal view mode, so it must be
          ' re-evaluated whenever the date changes.
          RaisePropertyChanged("AcceptDate_Visible")
        End If
        ' These steps run even when ChangePropertyValue returned False, so assigning a value here
        ' still marks the record, its collection and this view model as modified.
        ItemModel.MarkAsModified()
        ' ParentCollection is touched only when this item is attached, which keeps a detached item
        ' from dereferencing its collection.
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AcceptDate", oldValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' The user hook may supply a custom label; otherwise the language table is looked up by the
  ''' field name, with the English default used as the fallback.
  ''' </summary>
  Public ReadOnly Property AcceptDate_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("AcceptDate", value) Then
        value = XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Maps a checkbox onto the nullable date: the box is checked exactly when a date is present.
  ''' </summary>
  Public Property AcceptDate_IsChecked() As Boolean
    Get
      Return AcceptDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = AcceptDate.HasValue

      If value Then
        ' Assigns through the AcceptDate setter, so the model update and modified flags happen
        ' there; checking the box replaces any existing date with today's date, time removed.
        AcceptDate = Date.Now.Date
      Else
        AcceptDate = Nothing
      End If

      RaisePropertyChanged("AcceptDate_IsChecked")
      RaisePropertyChanged("AcceptDate_Visible")

      ' Records the change under the checkbox's own name with the previous checked state, separate
      ' from the AcceptDate entry the setter already wrote.
      PropertyModified("AcceptDate_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Visibility is decided by the user hook when it answers Hide or Show; with Notspecified, an
  ''' empty date is hidden only in Normal view mode and shown in every other mode.
  ''' </summary>
  Public ReadOnly Property AcceptDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcceptDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            If Not AcceptDate.HasValue Then
              Return False
            End If
          End If
          Return True
      End Select
      ' Reached only for an enum value not handled above, which hides the field.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Treats both an empty string and Nothing from UserDefinedToolTip as "no custom tooltip",
  ''' because comparing Nothing with "" is True in VB.
  ''' </summary>
  Public ReadOnly Property AcceptDate_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("AcceptDate")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("AcceptDate_ToolTip", "Enter Accept Date")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Same read precedence as AcceptDate, but the value is returned as is, so an unset model string
  ''' comes back unchanged.
  ''' </summary>
  Public Overrides Property ApplicationRef As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationRef
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of String)("ApplicationRef")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored before any bookkeeping, so this field can be blanked only
      ' by assigning an empty string.
      If value Is Nothing Then Exit Property
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.ApplicationRef
        ' Only the field itself is notified; ApplicationRef has no formatted or visible companions
        ' that depend on it.
        If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
          RaisePropertyChanged("ApplicationRef")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ApplicationRef", oldValue, True)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Same label lookup as AcceptDate_Label, keyed by ApplicationRef.
  ''' </summary>
  Public Overrides ReadOnly Property ApplicationRef_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("ApplicationRef", value) Then
        value = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property ApplicationRef_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("ApplicationRef")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid reference; when it is unset the getter returns a Nullable with no value.
  ''' </summary>
  <VSEditor("tblStudyMember", "AuditionApplicant")>
  Public Property AuditionApplicant As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.AuditionApplicant.HasValue Then
          Return ItemModel.AuditionApplicant
        Else
          ' CObj(Nothing) converts to an empty Nullable(Of Guid), so callers see HasValue = False
          ' rather than an empty Guid.
          Return CObj(Nothing)
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of Guid))("AuditionApplicant")
      Else
        Return CObj(Nothing)
      End If
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.AuditionApplicant
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant")
        If hasCriticalChange Then
          RaisePropertyChanged("AuditionApplicant")

          RaisePropertyChanged("AuditionApplicant_Visible")
          ' The LK companion presumably resolves the Guid to displayable data, so it is refreshed
          ' together with visibility whenever the reference changes.
          RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AuditionApplicant", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AuditionApplicant_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("AuditionApplicant", value) Then
        value = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Unchecking clears the reference through the setter. Checking alone assigns nothing, so
  ''' IsChecked reads True only once a Guid has been set through AuditionApplicant.
  ''' </summary>
  Public Property AuditionApplicant_IsChecked() As Boolean
    Get
      Return AuditionApplicant.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = AuditionApplicant.HasValue

      If Not value Then
        AuditionApplicant = Nothing
      End If

      RaisePropertyChanged("AuditionApplicant_IsChecked")
      RaisePropertyChanged("AuditionApplicant_Visible")

      ' The old checked state is taken before the clear, so an uncheck of a set reference records
      ' True as the previous value.
      PropertyModified("AuditionApplicant_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Same hook-then-ViewMode rule as AcceptDate_Visible, here keyed on whether a Guid is present.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            If Not AuditionApplicant.HasValue Then
              Return False
            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AuditionApplicant_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("AuditionApplicant")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("AuditionApplicant_ToolTip", "Enter Audition Applicant")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Overrides the base date with the same model-then-lookup precedence and design-mode sample as
  ''' AcceptDate.
  ''' </summary>
  Public Overrides Property ChangeRequestDate As System.Nullable(Of DateTime)
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.ChangeRequestDate.HasValue Then
          Return ItemModel.ChangeRequestDate
        Else
          Return Nothing
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("ChangeRequestDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Nullable(Of DateTime))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.ChangeRequestDate
        ' As with AcceptDate, only a True result from ChangePropertyValue raises the value,
        ' formatted and visible notifications.
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate")
        If hasCriticalChange Then
          RaisePropertyChanged("ChangeRequestDate")
          RaisePropertyChanged("ChangeRequestDate_Formatted")

          RaisePropertyChanged("ChangeRequestDate_Visible")
        End If
        ' Bookkeeping runs regardless of the change result, so the record is flagged modified even
        ' if the value was unchanged.
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ChangeRequestDate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property ChangeRequestDate_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("ChangeRequestDate", value) Then
        value = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("ChangeRequestDate")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("ChangeRequestDate_ToolTip", "Enter Change Request Date")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Free-text field following the ApplicationRef pattern: string values pass through unchanged and
  ''' Nothing assignments are ignored.
  ''' </summary>
  Public Overrides Property ChangeRequestInfo As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ChangeRequestInfo
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of String)("ChangeRequestInfo")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Rejecting Nothing here means none of the modified flags or the PropertyModified call
      ' happen for such an assignment.
      If value Is Nothing Then Exit Property
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.ChangeRequestInfo
        If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then
          RaisePropertyChanged("ChangeRequestInfo")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ChangeRequestInfo", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("ChangeRequestInfo", value) Then
        value = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("ChangeRequestInfo")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("ChangeRequestInfo_ToolTip", "Enter Change Request Info")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Guid reference overriding the base, read and written like AuditionApplicant; a change also
  ''' notifies the Debtor_DebtorLK companion.
  ''' </summary>
  Public Overrides Property Debtor As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.Debtor.HasValue Then
          Return ItemModel.Debtor
        Else
          Return CObj(Nothing)
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of Guid))("Debtor")
      Else
        Return CObj(Nothing)
      End If
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.Debtor
        ' The old value captured just above lets PropertyModified report the previous debtor
        ' reference even though the model field has been replaced by now.
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.Debtor, value, "Debtor")
        If hasCriticalChange Then
          RaisePropertyChanged("Debtor")

          RaisePropertyChanged("Debtor_Visible")
          RaisePropertyChanged("Debtor_DebtorLK")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Debtor", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Debtor_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("Debtor", value) Then
        value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property Debtor_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("Debtor")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as ChangeRequestDate; a change refreshes FinishDate_Formatted and
  ''' FinishDate_Visible.
  ''' </summary>
  Public Overrides Property FinishDate As System.Nullable(Of DateTime)
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.FinishDate.HasValue Then
          Return ItemModel.FinishDate
        Else
          Return Nothing
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("FinishDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Nullable(Of DateTime))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.FinishDate
        ' FinishDate_Visible follows the same empty-date rule, so clearing the date can hide the
        ' field in Normal view mode.
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate")
        If hasCriticalChange Then
          RaisePropertyChanged("FinishDate")
          RaisePropertyChanged("FinishDate_Formatted")

          RaisePropertyChanged("FinishDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("FinishDate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property FinishDate_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("FinishDate", value) Then
        value = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property FinishDate_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("FinishDate")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Same date pattern for InviteDate, with design-mode sample, model-then-lookup read and
  ''' formatted/visible notifications.
  ''' </summary>
  Public Overrides Property InviteDate As System.Nullable(Of DateTime)
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.InviteDate.HasValue Then
          Return ItemModel.InviteDate
        Else
          Return Nothing
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("InviteDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Nullable(Of DateTime))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.InviteDate
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.InviteDate, value, "InviteDate")
        If hasCriticalChange Then
          RaisePropertyChanged("InviteDate")
          RaisePropertyChanged("InviteDate_Formatted")

          RaisePropertyChanged("InviteDate_Visible")
        End If
        ' These flags let the parent collection and this view model report pending edits;
        ' PropertyModified receives the pre-change invite date.
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("InviteDate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property InviteDate_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("InviteDate", value) Then
        value = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property InviteDate_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("InviteDate")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("InviteDate_ToolTip", "Enter Invite Date")
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' Guid reference following the Debtor pattern; a change notifies the
  ''' InvoiceTransID_InvoiceTransIDLK companion so a bound lookup refreshes.
  ''' </summary>
  Public Overrides Property InvoiceTransID As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.InvoiceTransID.HasValue Then
          Return ItemModel.InvoiceTransID
        Else
          Return CObj(Nothing)
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of Guid))("InvoiceTransID")
      Else
        Return CObj(Nothing)
      End If
    End Get
    Set(value As System.Nullable(Of Guid))
      ' With no model loaded the assignment is discarded, even though the getter could still
      ' return a value from the lookup view model.
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.InvoiceTransID
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID")
        If hasCriticalChange Then
          RaisePropertyChanged("InvoiceTransID")

          RaisePropertyChanged("InvoiceTransID_Visible")
          RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("InvoiceTransID", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("InvoiceTransID", value) Then
        value = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("InvoiceTransID")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
      End If
      Return value
    End Get
  End Property
  ''' <summary>
  ''' Guid reference following the same pattern; LeaveReason_LeaveReasonLK is notified alongside
  ''' visibility on a real change.
  ''' </summary>
  Public Overrides Property LeaveReason As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.LeaveReason.HasValue Then
          Return ItemModel.LeaveReason
        Else
          Return CObj(Nothing)
        End If
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of System.Nullable(Of Guid))("LeaveReason")
      Else
        Return CObj(Nothing)
      End If
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.LeaveReason
        ' The result of ChangePropertyValue gates only the notifications; the modified flags below
        ' are set in every case where a model exists.
        Dim hasCriticalChange As Boolean = ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason")
        If hasCriticalChange Then
          RaisePropertyChanged("LeaveReason")

          RaisePropertyChanged("LeaveReason_Visible")
          RaisePropertyChanged("LeaveReason_LeaveReasonLK")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("LeaveReason", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property LeaveReason_Label As String
    Get
      Dim value As String = ""
      If Not UserGetLabelDsc("LeaveReason", value) Then
        value = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
      End If
      Return value
    End Get
  End Property
  Public Overrides ReadOnly Property LeaveReason_ToolTip As String
    Get
      Dim value As String = UserDefinedToolTip("LeaveReason")
      If value = "" Then
        value = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
      End If
      Return value
    End Get
  End Property
  ''' <summary>
  ''' Free-text companion to LeaveReason; Nothing assignments are ignored, as with the other string
  ''' fields.
  ''' </summary>
  Public Overrides Property LeaveReasonInfo As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.LeaveReasonInfo
      ElseIf Not LKStudyMemberViewModel Is Nothing Then
        Return LKStudyMemberViewModel.GetValue(Of String)("LeaveReasonInfo")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value Is Nothing Then Exit Property
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.LeaveReasonInfo
        ' Only the field is notified on a change; LeaveReasonInfo has no formatted, visible or
        ' lookup companions here.
        If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
          RaisePropertyChanged("LeaveReasonInfo")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("LeaveReasonInfo", oldValue, True)
      End If
    End Set
  End Property

End Class
