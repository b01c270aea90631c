' Wraps one send-notifications model as a bindable list row, exposing each model field as a
' property plus derived Label, Visible and ToolTip properties, with IsChecked and Formatted
' companions for some fields. Every edit takes the same path: the setter checks for a model, hands
' the old and new value to ChangePropertyValue, and raises PropertyChanged only when that reports
' a change. It then marks the model, the attached collection and the row as modified, and finally
' reports the field name and the old value to PropertyModified. Labels, visibility and tooltips
' are recomputed on each read from user overrides, the language table and the current ViewMode.
' The constructor must record the parent collection and the Attached flag before initialisation,
' because every later setter reads both.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' One row of the send-notifications list. Every field property reads from and writes to ItemModel.
''' With no model, getters return Nothing (Nothing for strings, the default Guid or Date) and
''' setters do nothing. In design mode getters return fixed placeholder values instead.
''' </summary>
Public Class ConsultationEventSession_SendNotificationsViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Every field setter reads this to flag the collection, and ParentUpdateableViewModel and
  ''' ParentContainerViewModel read it to reach the view models above the list.
  ''' </summary>
  Public ReadOnly Property ParentCollection As ConsultationEventSession_SendNotificationsViewModelCollection
    Get
      ' DirectCast throws InvalidCastException if ParentListCollection holds any other collection
      ' type. It yields Nothing while unset, which is the case for rows built in design mode.
      Return DirectCast(ParentListCollection, ConsultationEventSession_SendNotificationsViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Each field getter and setter reads this property afresh instead of keeping its own reference,
  ''' so after a swap the next read of any field already reflects the new model.
  ''' </summary>
  Public Property ItemModel() As ConsultationEventSession_SendNotificationsModel
    Get
      ' Same cast rule as ParentCollection: a model of any other type throws here, so every field
      ' getter and setter fails with it.
      Return DirectCast(ItemModelBase, ConsultationEventSession_SendNotificationsModel)
    End Get
    Set(ByVal value As ConsultationEventSession_SendNotificationsModel)
      ' Only swaps the underlying model. This setter raises no change notifications and sets no
      ' modified flags.
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The attribute records a table, a column and a MaxLength of 100, but nothing in this setter
  ''' checks the length, so a longer non-Nothing string is passed on unchanged.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> Public Property ActivityPlanDsc As String
    Get
      ' Design mode is tested before the model, so the placeholder wins even when a model is
      ' attached, as it is for rows built by the shared design-mode property.
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityPlanDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityPlanDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so a string field can be cleared only by assigning "", never
      ' by assigning Nothing.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        ' Read before ChangePropertyValue, so PropertyModified receives the value the field held
        ' before this assignment.
        Dim oldActivityPlanDsc = ItemModel.ActivityPlanDsc
        ' Only a True result from ChangePropertyValue raises the notification for this property.
        ' With False, bound views are not told, yet the bookkeeping below still runs.
        If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, NameOf(ActivityPlanDsc)) Then
          RaisePropertyChanged(NameOf(ActivityPlanDsc))
        End If
        ' These flags are set even when ChangePropertyValue reports no change, so assigning the
        ' value a field already holds still marks the model, the row and an attached collection as
        ' modified.
        ItemModel.MarkAsModified()
        ' Only an attached row flags its collection. A detached row records changes on itself
        ' alone.
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        ' PropertyModified is always the last step, after the model, collection and row flags are
        ' set, so anything it triggers sees them already marked. Every call in this class passes
        ' True as the third argument.
        PropertyModified(NameOf(ActivityPlanDsc), oldActivityPlanDsc, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Nothing is cached, so a changed user label or language entry takes effect on the next read of
  ''' this property.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_Label() As String
    Get
      ' Whatever LblDsc holds when UserGetLabelDsc returns True is what the property returns. The
      ' "" start value matters only if the call returns True without filling it.
      Dim LblDsc As String = ""
      ' A user-defined label wins. Otherwise the language table is looked up by property name,
      ' with the English text as the fallback.
      If Not UserGetLabelDsc(NameOf(ActivityPlanDsc), LblDsc) Then
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(ActivityPlanDsc), "Activity Plan")
      End If
      Return LblDsc
    End Get
  End Property

  ''' <summary>
  ''' The ActivityPlanDsc setter raises no notification for this property, so in Display mode a view
  ''' shows or hides the field after an edit only when it reads the property again.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
    Get
      ' Any value outside the three handled cases falls through to the final Return False and
      ' hides the field.
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlanDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          ' In Display mode an empty field is hidden. In every other mode it stays visible so it
          ' can be filled in.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' VB string equality treats Nothing as equal to "", so a field with no model behind
            ' it, or holding Nothing, is hidden in Display mode as well.
            If ActivityPlanDsc = "" Then
              ' Traced example: a VisibleWhenNotNoneOnExisting result in Display mode with
              ' ActivityPlanDsc holding "" reaches this line and hides the field. The same field
              ' in any other ViewMode returns True further down.
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The user tooltip is looked up under the property name. The fallback is built from the raw
  ''' property name rather than the label, so it reads "Enter ActivityPlanDsc" and does not pass
  ''' through the language table.
  ''' </summary>
  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ActivityPlanDsc))
      ' Also true when UserDefinedToolTip returns Nothing, because VB compares Nothing equal to
      ' "".
      If ToolTip = "" Then
        ToolTip = "Enter ActivityPlanDsc"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' The attribute sets a MaxLength of 128. As with the other string fields, the setter does not
  ''' check that length itself.
  ''' </summary>
  <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)> Public Property BusinessName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(BusinessName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.BusinessName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Same rules as ActivityPlanDsc: Nothing is ignored, and the modified flags are set even
      ' when the value is unchanged.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldBusinessName = ItemModel.BusinessName
        ' The old value captured just above is what PropertyModified receives, even when
        ' ChangePropertyValue returns False and the two values are the same.
        If ChangePropertyValue(ItemModel.BusinessName, value, NameOf(BusinessName)) Then
          RaisePropertyChanged(NameOf(BusinessName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(BusinessName), oldBusinessName, True)
      End If
    End Set
  End Property

  Public ReadOnly Property BusinessName_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(BusinessName), LblDsc) Then
        ' When neither a user label nor a language entry exists, the fallback "Business Name" is
        ' shown. The lookup key stays "BusinessName".
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(BusinessName), "Business Name")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property BusinessName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(BusinessName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Only an exact "" or Nothing counts as empty, so a BusinessName holding a single
            ' space is unequal to "" and stays visible in Display mode.
            If BusinessName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property BusinessName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(BusinessName))
      ' A user tooltip made only of spaces is not equal to "" and is returned as it is, in place
      ' of the fallback text.
      If ToolTip = "" Then
        ToolTip = "Enter BusinessName"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' The attribute records a MaxLength of 30 for this field.
  ''' </summary>
  <VSEditor("", "BusinessTelNo", MaxLength:=30)> Public Property BusinessTelNo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(BusinessTelNo Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.BusinessTelNo
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' The value is stored as free text. Nothing here checks it against a telephone format, so
      ' any non-Nothing string reaches ChangePropertyValue.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldBusinessTelNo = ItemModel.BusinessTelNo
        If ChangePropertyValue(ItemModel.BusinessTelNo, value, NameOf(BusinessTelNo)) Then
          RaisePropertyChanged(NameOf(BusinessTelNo))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(BusinessTelNo), oldBusinessTelNo, True)
      End If
    End Set
  End Property

  Public ReadOnly Property BusinessTelNo_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(BusinessTelNo), LblDsc) Then
        ' The fallback text "Business Tel No" is used only when both the user label and the
        ' language lookup give nothing.
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(BusinessTelNo), "Business Tel No")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property BusinessTelNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(BusinessTelNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If BusinessTelNo = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property BusinessTelNo_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(BusinessTelNo))
      If ToolTip = "" Then
        ToolTip = "Enter BusinessTelNo"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Unlike ConsultationEventSession, Debtor and PupilID, this Guid is not nullable and has no
  ''' _IsChecked companion, so a check box cannot switch it on or off.
  ''' </summary>
  <VSEditor("tblConsultationEventSession", "ConsultationEvent")> Public Property ConsultationEvent As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ConsultationEvent
      Else
        ' For a non-nullable Guid this returns the default Guid, not a null. Only the nullable
        ' fields can tell a missing value apart.
        Return Nothing
      End If
    End Get
    Set(value As System.Guid)
      ' Unlike the string setters, this accepts every value, including the default Guid.
      If ItemModel IsNot Nothing Then
        ' The Guid value is captured before the change so that PropertyModified can report what
        ' the field held before this assignment.
        Dim oldConsultationEvent = ItemModel.ConsultationEvent
        If ChangePropertyValue(ItemModel.ConsultationEvent, value, NameOf(ConsultationEvent)) Then
          RaisePropertyChanged(NameOf(ConsultationEvent))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(ConsultationEvent), oldConsultationEvent, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsultationEvent_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(ConsultationEvent), LblDsc) Then
        ' The key "ConsultationEvent" can be given its own language entry, separate from
        ' ConsultationEventDsc, even though both share the same fallback text.
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(ConsultationEvent), "Consultation Event")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property ConsultationEvent_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ConsultationEvent))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The fallback reads "Enter ConsultationEvent" even though the value is a Guid and not text.
  ''' </summary>
  Public ReadOnly Property ConsultationEvent_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ConsultationEvent))
      If ToolTip = "" Then
        ToolTip = "Enter ConsultationEvent"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength is recorded as 100 in the attribute. The setter follows the same rules as the other
  ''' string fields.
  ''' </summary>
  <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)> Public Property ConsultationEventDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ConsultationEventDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ConsultationEventDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldConsultationEventDsc = ItemModel.ConsultationEventDsc
        ' When the description changes, only ConsultationEventDsc itself is raised.
        ' ConsultationEventDsc_Visible is not raised by this setter.
        If ChangePropertyValue(ItemModel.ConsultationEventDsc, value, NameOf(ConsultationEventDsc)) Then
          RaisePropertyChanged(NameOf(ConsultationEventDsc))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(ConsultationEventDsc), oldConsultationEventDsc, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsultationEventDsc_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(ConsultationEventDsc), LblDsc) Then
        ' Shares its default text "Consultation Event" with ConsultationEvent_Label, so both
        ' columns show the same caption unless a user label or language entry differs.
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(ConsultationEventDsc), "Consultation Event")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property ConsultationEventDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ConsultationEventDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode a row whose description is "" or Nothing hides this column for that
            ' row alone, because the check reads this row's own value.
            If ConsultationEventDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ConsultationEventDsc_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ConsultationEventDsc))
      If ToolTip = "" Then
        ToolTip = "Enter ConsultationEventDsc"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid, so Nothing here means no session, and this is the field the _IsChecked check
  ''' box reflects.
  ''' </summary>
  <VSEditor("", "ConsultationEventSession")> Public Property ConsultationEventSession As System.Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' Both branches give the model's own nullable state, so a missing session reaches callers
        ' as a null Guid?.
        If ItemModel.ConsultationEventSession.HasValue Then
          ' Returning the Guid? itself keeps its value, so callers get exactly what the model
          ' holds.
          Return ItemModel.ConsultationEventSession
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid?)
      ' No null check here: assigning Nothing clears the session to a null Guid?.
      If ItemModel IsNot Nothing Then
        ' The old Guid? is captured with its HasValue state, so PropertyModified can report that
        ' the field was null before the change.
        Dim oldConsultationEventSession = ItemModel.ConsultationEventSession
        If ChangePropertyValue(ItemModel.ConsultationEventSession, value, NameOf(ConsultationEventSession)) Then
          RaisePropertyChanged(NameOf(ConsultationEventSession))
          ' ConsultationEventSession_Visible depends on HasValue, so it is raised again whenever
          ' the value changes.
          RaisePropertyChanged(NameOf(ConsultationEventSession_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(ConsultationEventSession), oldConsultationEventSession, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsultationEventSession_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(ConsultationEventSession), LblDsc) Then
        ' The fallback "Consultation Event Session" is distinct from the "Consultation Event"
        ' caption used by the two event columns.
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(ConsultationEventSession), "Consultation Event Session")
      End If
      Return LblDsc
    End Get
  End Property

  Public Property ConsultationEventSession_IsChecked() As Boolean
    Get
      ' Checked exactly when a session value is present.
      Return ConsultationEventSession.HasValue
    End Get
    Set(value As Boolean)
      ' Holds the Boolean state from before the change, so PropertyModified records it under the
      ' _IsChecked name rather than under the field name.
      Dim oldConsultation = ConsultationEventSession.HasValue
      If Not value Then
        ConsultationEventSession = Nothing
      Else
        ConsultationEventSession = Nothing
      End If
      ' These notifications are raised after the field assignment whatever its result, so a bound
      ' check box and the visibility rule are read again even when ChangePropertyValue found no
      ' change.
      RaisePropertyChanged(NameOf(ConsultationEventSession_IsChecked))
      RaisePropertyChanged(NameOf(ConsultationEventSession_Visible))
      ' This setter adds no MarkAsModified or Modified call of its own. Any modified flags come
      ' only from the ConsultationEventSession assignment above it.
      PropertyModified(NameOf(ConsultationEventSession_IsChecked), oldConsultation, True)
    End Set
  End Property

  Public ReadOnly Property ConsultationEventSession_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ConsultationEventSession))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Nullable fields count as empty by HasValue rather than by string comparison.
            If Not ConsultationEventSession.HasValue Then
              ' Traced example: in Display mode with no session, HasValue is False, so a
              ' VisibleWhenNotNoneOnExisting field is hidden here. Once a Guid is present it
              ' becomes visible, and the setter raises this property so the view updates.
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ConsultationEventSession_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ConsultationEventSession))
      If ToolTip = "" Then
        ToolTip = "Enter ConsultationEventSession"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Nullable, so Nothing marks a row with no debtor, and Debtor_IsChecked and Debtor_Visible both
  ''' read HasValue.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Debtor")> Public Property Debtor As System.Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Debtor.HasValue Then
          ' The nullable value from the model is returned as it is, including its HasValue state.
          Return ItemModel.Debtor
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid?)
      ' No null check, so assigning Nothing clears Debtor. Debtor_Visible is raised with it
      ' because visibility depends on HasValue.
      If ItemModel IsNot Nothing Then
        ' Captured as a Guid? so that PropertyModified receives a null old value when the debtor
        ' was previously unset.
        Dim oldDebtor = ItemModel.Debtor
        If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) Then
          RaisePropertyChanged(NameOf(Debtor))
          RaisePropertyChanged(NameOf(Debtor_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(Debtor), oldDebtor, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Debtor_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(Debtor), LblDsc) Then
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
      End If
      Return LblDsc
    End Get
  End Property

  Public Property Debtor_IsChecked() As Boolean
    Get
      ' Checked exactly when a Debtor value is present.
      Return Debtor.HasValue
    End Get
    Set(value As Boolean)
      ' Holds the Boolean state from before the change for PropertyModified under the
      ' Debtor_IsChecked name.
      Dim oldDebtor = Debtor.HasValue
      If Not value Then
        Debtor = Nothing
      Else
        Debtor = Nothing
      End If
      ' Both notifications are raised after the assignment whatever its outcome, so the check box
      ' and visibility are read again.
      RaisePropertyChanged(NameOf(Debtor_IsChecked))
      RaisePropertyChanged(NameOf(Debtor_Visible))
      ' The old Boolean is reported under the Debtor_IsChecked name. The field setter above has
      ' already reported the old Guid? under Debtor.
      PropertyModified(NameOf(Debtor_IsChecked), oldDebtor, True)
    End Set
  End Property

  Public ReadOnly Property Debtor_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' A missing debtor hides the field in Display mode. Every other ViewMode keeps it
            ' visible so a value can be entered.
            If Not Debtor.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(Debtor))
      If ToolTip = "" Then
        ToolTip = "Enter Debtor"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Read-only and derived: it holds no state of its own and reads FromDate each time, so it only
  ''' ever reflects the current model or the design placeholder.
  ''' </summary>
  Public ReadOnly Property FromDate_Formatted() As String
    Get
      Dim txt As String = ""
      ' A True result from UserGetFormattedValue returns whatever txt then holds, even "", with no
      ' fallback to the date pattern.
      If Not UserGetFormattedValue(NameOf(FromDate), txt) Then
        ' Formats with the UI culture, so month abbreviations follow the display language. Under
        ' an English culture the design value 01-Jan-2000 shows as "01-Jan-00". When
        ' UserGetFormattedValue returns True, its text is used instead.
        txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", FromDate)
      End If
      Return txt
    End Get
  End Property

  <VSEditor("tblConsultationEvent", "FromDate")> Public Property FromDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        ' CDate parses this text with the current culture, while the _Formatted properties format
        ' with the UI culture, so the two cultures can differ.
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.FromDate
      Else
        ' Returns the default Date, midnight of 1 January of year 1, which FromDate_Visible treats
        ' as no date.
        Return Nothing
      End If
    End Get
    Set(value As Date)
      ' Every Date is accepted, including the default one, so a date can be reset but never made
      ' null.
      If ItemModel IsNot Nothing Then
        Dim oldFromDate = ItemModel.FromDate
        ' Traced example: moving FromDate from 01-Jan-2000 to 02-Jan-2000 makes
        ' ChangePropertyValue report a change, so both FromDate and FromDate_Formatted are raised.
        ' Assigning 01-Jan-2000 again raises neither, but the modified flags below are still set.
        If ChangePropertyValue(ItemModel.FromDate, value, NameOf(FromDate)) Then
          RaisePropertyChanged(NameOf(FromDate))
          ' FromDate_Formatted is derived from FromDate, so it is raised again whenever FromDate
          ' changes.
          RaisePropertyChanged(NameOf(FromDate_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(FromDate), oldFromDate, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FromDate_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(FromDate), LblDsc) Then
        ' The fallback "From Date" is used when neither a user label nor a language entry is found
        ' for "FromDate".
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(FromDate), "From Date")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property FromDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FromDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Date cannot be null, so the default Date stands for "no date" here.
            If FromDate = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property FromDate_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(FromDate))
      If ToolTip = "" Then
        ToolTip = "Enter FromDate"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength of 128 is recorded on the attribute. The setter performs no e-mail format check.
  ''' </summary>
  <VSEditor("", "FromEmail", MaxLength:=128)> Public Property FromEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FromEmail Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.FromEmail
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' As for every string field, Nothing is rejected before the model is touched, so no flags
      ' change and PropertyModified is not called.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldFromEmail = ItemModel.FromEmail
        If ChangePropertyValue(ItemModel.FromEmail, value, NameOf(FromEmail)) Then
          RaisePropertyChanged(NameOf(FromEmail))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(FromEmail), oldFromEmail, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FromEmail_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(FromEmail), LblDsc) Then
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(FromEmail), "From Email")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property FromEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FromEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' An address of "" or Nothing hides this field in Display mode for this row.
            If FromEmail = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property FromEmail_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(FromEmail))
      ' Without a user tooltip, the fallback "Enter FromEmail" is shown as it stands.
      If ToolTip = "" Then
        ToolTip = "Enter FromEmail"
      End If
      Return ToolTip
    End Get
  End Property

    <VSEditor("tblContact", "ParentEmail", MaxLength:=100)> Public Property ParentEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text uses "Email" rather than the property name, which matches
                ' the "Email" key used by ParentEmail_ToolTip.
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ParentEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldParentEmail = ItemModel.ParentEmail
                ' The model field ParentEmail is the one changed. The "Email" name used by the
                ' placeholder and tooltip plays no part in the setter or in PropertyModified.
                If ChangePropertyValue(ItemModel.ParentEmail, value, NameOf(ParentEmail)) Then
                    RaisePropertyChanged(NameOf(ParentEmail))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True 'and view itself
                PropertyModified(NameOf(ParentEmail), oldParentEmail, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ParentEmail_Label() As String
        Get
            Dim LblDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentEmail), LblDsc) Then
                ' Labels still use the full property name "ParentEmail" as the key, unlike the
                ' tooltip, so the label and the tooltip can come from different user entries.
                LblDsc = XperiosLanguage.GetLanguageString(NameOf(ParentEmail), "Parent Email")
            End If
            Return LblDsc
        End Get
    End Property

    Public ReadOnly Property ParentEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Display mode hides the parent email when it is "" or Nothing, using the
                        ' same rule as the other string fields.
                        If ParentEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentEmail_ToolTip As String
        Get
            ' The tooltip is looked up under the key "Email", not "ParentEmail", so a user tooltip
            ' defined for "Email" is what appears here.
            Dim ToolTip As String = UserDefinedToolTip("Email")
            If ToolTip = "" Then
                ToolTip = "Enter Email"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "ParentFirstName", MaxLength:=30)> Public Property ParentFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' This placeholder text is identical to the one TeacherFirstName returns, so in
                ' design mode both columns show the same value.
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ParentFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldParentFirstName = ItemModel.ParentFirstName
                ' Changing the parent's first name raises only ParentFirstName, and reports to
                ' PropertyModified under that name, even though the tooltip key is shared.
                If ChangePropertyValue(ItemModel.ParentFirstName, value, NameOf(ParentFirstName)) Then
                    RaisePropertyChanged(NameOf(ParentFirstName))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True 'and view itself
                PropertyModified(NameOf(ParentFirstName), oldParentFirstName, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ParentFirstName_Label() As String
        Get
            Dim LblDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentFirstName), LblDsc) Then
                ' The label key is still "ParentFirstName", so the parent and teacher first-name
                ' columns can carry different captions while sharing one tooltip.
                LblDsc = XperiosLanguage.GetLanguageString(NameOf(ParentFirstName), "Parent First Name")
            End If
            Return LblDsc
        End Get
    End Property

    Public ReadOnly Property ParentFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If ParentFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentFirstName_ToolTip As String
        Get
            ' Looked up under "FirstName", the same key TeacherFirstName_ToolTip uses, so one user
            ' tooltip serves both first-name fields.
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then
                ToolTip = "Enter FirstName"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "ParentLastName", MaxLength:=30)> Public Property ParentLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' This placeholder text is identical to the one TeacherLastName returns.
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ParentLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldParentLastName = ItemModel.ParentLastName
                ' This setter changes only ParentLastName on the model. The teacher's last name is
                ' a separate model field and is untouched.
                If ChangePropertyValue(ItemModel.ParentLastName, value, NameOf(ParentLastName)) Then
                    RaisePropertyChanged(NameOf(ParentLastName))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True 'and view itself
                PropertyModified(NameOf(ParentLastName), oldParentLastName, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ParentLastName_Label() As String
        Get
            Dim LblDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentLastName), LblDsc) Then
                ' The fallback "Parent Last Name" keeps this column distinct from "Teacher Last
                ' Name" when no overrides exist.
                LblDsc = XperiosLanguage.GetLanguageString(NameOf(ParentLastName), "Parent Last Name")
            End If
            Return LblDsc
        End Get
    End Property

    Public ReadOnly Property ParentLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If ParentLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentLastName_ToolTip As String
        Get
            ' Looked up under "LastName", the same key TeacherLastName_ToolTip uses, so one user
            ' tooltip serves both last-name fields.
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then
                ToolTip = "Enter LastName"
            End If
            Return ToolTip
        End Get
    End Property

  ''' <summary>
  ''' MaxLength of 30 is recorded on the attribute. Table and column details come from the attribute
  ''' only, and the setter does not use them.
  ''' </summary>
  <VSEditor("", "PupilFirstName", MaxLength:=30)> Public Property PupilFirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilFirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilFirstName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldPupilFirstName = ItemModel.PupilFirstName
        ' ChangePropertyValue alone decides whether PupilFirstName is raised.
        ' PupilFirstName_Visible is never raised by this setter.
        If ChangePropertyValue(ItemModel.PupilFirstName, value, NameOf(PupilFirstName)) Then
          RaisePropertyChanged(NameOf(PupilFirstName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(PupilFirstName), oldPupilFirstName, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilFirstName_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PupilFirstName), LblDsc) Then
        ' With no overrides the caption reads "Pupil First Name", looked up under the key
        ' "PupilFirstName".
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(PupilFirstName), "Pupil First Name")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilFirstName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' A pupil first name of "" or Nothing hides the field in Display mode.
            If PupilFirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(PupilFirstName))
      If ToolTip = "" Then
        ToolTip = "Enter PupilFirstName"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Nullable, so Nothing means no pupil is linked, and both PupilID_IsChecked and PupilID_Visible
  ''' depend on HasValue.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "PupilID")> Public Property PupilID As System.Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.PupilID.HasValue Then
          Return ItemModel.PupilID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid?)
      ' No null check, so assigning Nothing clears PupilID. PupilID_Visible is raised with it
      ' because visibility depends on HasValue.
      If ItemModel IsNot Nothing Then
        ' Captured as a Guid? so a previously missing PupilID reaches PropertyModified as null.
        Dim oldPupilID = ItemModel.PupilID
        If ChangePropertyValue(ItemModel.PupilID, value, NameOf(PupilID)) Then
          RaisePropertyChanged(NameOf(PupilID))
          RaisePropertyChanged(NameOf(PupilID_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(PupilID), oldPupilID, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilID_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PupilID), LblDsc) Then
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
      End If
      Return LblDsc
    End Get
  End Property

  Public Property PupilID_IsChecked() As Boolean
    Get
      ' Checked exactly when a PupilID value is present.
      Return PupilID.HasValue
    End Get
    Set(value As Boolean)
      ' Holds the Boolean state from before the change for PropertyModified under the
      ' PupilID_IsChecked name.
      Dim oldPupilID = PupilID.HasValue
      If Not value Then
        PupilID = Nothing
      Else
        PupilID = Nothing
      End If
      ' Raised after the PupilID assignment whatever its outcome, so the bound check box and
      ' visibility are read again.
      RaisePropertyChanged(NameOf(PupilID_IsChecked))
      RaisePropertyChanged(NameOf(PupilID_Visible))
      ' The previous HasValue state is reported under PupilID_IsChecked. No modified flag is set
      ' here beyond what the PupilID assignment itself sets.
      PropertyModified(NameOf(PupilID_IsChecked), oldPupilID, True)
    End Set
  End Property

  Public ReadOnly Property PupilID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilID))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode a row without a PupilID hides the field. Any other mode keeps it
            ' visible so it can be set.
            If Not PupilID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(PupilID))
      If ToolTip = "" Then
        ' The fallback reads "Enter PupilID", built from the raw property name.
        ToolTip = "Enter PupilID"
      End If
      Return ToolTip
    End Get
  End Property

  <VSEditor("", "PupilLastName", MaxLength:=30)> Public Property PupilLastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilLastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilLastName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldPupilLastName = ItemModel.PupilLastName
        ' Only PupilLastName is raised on a real change. An unchanged value still goes through
        ' MarkAsModified and the row and collection flags.
        If ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(PupilLastName)) Then
          RaisePropertyChanged(NameOf(PupilLastName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(PupilLastName), oldPupilLastName, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilLastName_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PupilLastName), LblDsc) Then
        ' The fallback caption "Pupil Last Name" applies only when both override sources give
        ' nothing.
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property PupilLastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilLastName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If PupilLastName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(PupilLastName))
      If ToolTip = "" Then
        ToolTip = "Enter PupilLastName"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength of 128 is recorded on the attribute. Like FromEmail, the setter does not check the
  ''' value's form.
  ''' </summary>
  <VSEditor("", "ReplyEmail", MaxLength:=128)> Public Property ReplyEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ReplyEmail Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ReplyEmail
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldReplyEmail = ItemModel.ReplyEmail
        ' Assigning "" is accepted and can clear the reply address, whereas Nothing is ignored by
        ' the check above.
        If ChangePropertyValue(ItemModel.ReplyEmail, value, NameOf(ReplyEmail)) Then
          RaisePropertyChanged(NameOf(ReplyEmail))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(ReplyEmail), oldReplyEmail, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ReplyEmail_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(ReplyEmail), LblDsc) Then
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(ReplyEmail), "Reply Email")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property ReplyEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ReplyEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' A reply address of "" or Nothing hides the field in Display mode.
            If ReplyEmail = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ReplyEmail_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ReplyEmail))
      If ToolTip = "" Then
        ToolTip = "Enter ReplyEmail"
      End If
      Return ToolTip
    End Get
  End Property

    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)> Public Property TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Shares the placeholder text with ParentFirstName, so design-time rows show the
                ' same value in both columns.
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldTeacherFirstName = ItemModel.TeacherFirstName
                ' Only TeacherFirstName is changed and raised here. ParentFirstName on the same
                ' model is left as it was.
                If ChangePropertyValue(ItemModel.TeacherFirstName, value, NameOf(TeacherFirstName)) Then
                    RaisePropertyChanged(NameOf(TeacherFirstName))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True 'and view itself
                PropertyModified(NameOf(TeacherFirstName), oldTeacherFirstName, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label() As String
        Get
            Dim LblDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherFirstName), LblDsc) Then
                ' The label key is the full property name, so the teacher column can be captioned
                ' apart from the parent column.
                LblDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName), "Teacher First Name")
            End If
            Return LblDsc
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If TeacherFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            ' Shares the "FirstName" tooltip key with ParentFirstName_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then
                ToolTip = "Enter FirstName"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)> Public Property TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Shares the placeholder text with ParentLastName.
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldTeacherLastName = ItemModel.TeacherLastName
                ' A change raises TeacherLastName only. Its old value goes to PropertyModified
                ' under the TeacherLastName name.
                If ChangePropertyValue(ItemModel.TeacherLastName, value, NameOf(TeacherLastName)) Then
                    RaisePropertyChanged(NameOf(TeacherLastName))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True 'and view itself
                PropertyModified(NameOf(TeacherLastName), oldTeacherLastName, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherLastName_Label() As String
        Get
            Dim LblDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherLastName), LblDsc) Then
                ' The fallback "Teacher Last Name" applies when no user label or language entry
                ' exists for this key.
                LblDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherLastName), "Teacher Last Name")
            End If
            Return LblDsc
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If TeacherLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            ' Shares the "LastName" tooltip key with ParentLastName_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then
                ToolTip = "Enter LastName"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' With no model outside design mode, ToDate returns the default Date, so under an English UI
    ''' culture this shows "01-Jan-01" rather than an empty string.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted() As String
    Get
      Dim txt As String = ""
      ' Same formatting rule as FromDate_Formatted: the user format first, then "dd-MMM-yy" in the
      ' UI culture.
      If Not UserGetFormattedValue(NameOf(ToDate), txt) Then
        txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", ToDate)
      End If
      Return txt
    End Get
  End Property

  <VSEditor("tblConsultationEvent", "ToDate")> Public Property ToDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        ' Parsed with the current culture on every read, giving the same design placeholder as
        ' FromDate.
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ToDate
      Else
        ' Returns the default Date, which ToDate_Visible treats as no date.
        Return Nothing
      End If
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        Dim oldToDate = ItemModel.ToDate
        ' Traced example: moving ToDate from 01-Jan-2000 to 31-Jan-2000 raises ToDate and
        ' ToDate_Formatted. Nothing here compares ToDate with FromDate, so a ToDate earlier than
        ' FromDate is accepted as well.
        If ChangePropertyValue(ItemModel.ToDate, value, NameOf(ToDate)) Then
          RaisePropertyChanged(NameOf(ToDate))
          ' ToDate_Formatted is derived from ToDate, so it is raised again whenever ToDate
          ' changes.
          RaisePropertyChanged(NameOf(ToDate_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(ToDate), oldToDate, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ToDate_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(ToDate), LblDsc) Then
        ' The fallback caption is "To Date", looked up under the key "ToDate".
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(ToDate), "To Date")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property ToDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ToDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' The default Date stands for "no date", so an unset ToDate is hidden in Display mode.
            If ToDate = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ToDate_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ToDate))
      If ToolTip = "" Then
        ' Without a user tooltip, the fallback "Enter ToDate" is shown.
        ToolTip = "Enter ToDate"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' A non-nullable Guid with no _IsChecked companion. With no model, its getter returns the
  ''' default Guid.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "TuitionApplicant")> Public Property TuitionApplicant As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TuitionApplicant
      Else
        Return Nothing
      End If
    End Get
    Set(value As System.Guid)
      ' Every Guid is accepted, including the default value.
      If ItemModel IsNot Nothing Then
        ' The previous Guid is captured for PropertyModified before ChangePropertyValue runs.
        Dim oldTuitionApplicant = ItemModel.TuitionApplicant
        If ChangePropertyValue(ItemModel.TuitionApplicant, value, NameOf(TuitionApplicant)) Then
          RaisePropertyChanged(NameOf(TuitionApplicant))
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True 'and view itself
        PropertyModified(NameOf(TuitionApplicant), oldTuitionApplicant, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TuitionApplicant_Label() As String
    Get
      Dim LblDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TuitionApplicant), LblDsc) Then
        ' With no overrides the caption reads "Tuition Applicant".
        LblDsc = XperiosLanguage.GetLanguageString(NameOf(TuitionApplicant), "Tuition Applicant")
      End If
      Return LblDsc
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenNotNoneOnExisting
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(TuitionApplicant))
      If ToolTip = "" Then
        ' The fallback reads "Enter TuitionApplicant", built from the property name.
        ToolTip = "Enter TuitionApplicant"
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Each use of ParentCollection repeats the cast on ParentListCollection, so an unexpected
  ''' collection type throws here as well.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Nothing whenever the row has no collection, as for rows built in design mode.
      If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  ''' <summary>
  ''' Like ParentUpdateableViewModel, this holds no reference of its own and asks the collection on
  ''' every read, so it follows the collection's current answer.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Nothing whenever the row has no collection. Otherwise the container is the one the
      ' collection reports.
      If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' Outside design mode the row always records its collection. Attach decides whether it also
  ''' joins the collection's VmList and flags the collection when edited.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ConsultationEventSession_SendNotificationsViewModelCollection, ByVal Attach As Boolean)
    ' In design mode no collection is recorded and the row is never added to a list, whatever
    ' Attach says, so ParentCollection stays Nothing.
    If Not Bootstrapper.IsDesignMode Then
      ' ParentCollection reads this stored value back through its cast, and every setter then
      ' reaches the collection through it.
      ParentListCollection = ParentCollection
      ' Every field setter reads Attached to decide whether an edit also flags the collection as
      ' modified.
      Attached = Attach
      ' When Attach is False the row knows its collection but is not in VmList, so the collection
      ' does not list it and its edits do not flag the collection.
      If Attach Then
        ' Added before InitialiseViewModel runs, so the row is already in the list during
        ' initialisation.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' Set before InitialiseViewModel and DefineMenuToolBar, so both run with the type description
    ' already in place.
    ItemTypeDsc = "ConsultationEventSession_SendNotificationss"
    ' Runs in design mode too, and whether or not the row was attached, always before
    ' DefineMenuToolBar.
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Builds a fresh row, collection and empty model on every read. Nothing is cached, so two reads
  ''' give two separate rows.
  ''' </summary>
  Public Shared ReadOnly Property ConsultationEventSession_SendNotificationsViewModel_DesignMode As ConsultationEventSession_SendNotificationsViewModel
    Get
      ' Outside design mode, passing Attach as True adds this row to the new collection's VmList.
      Dim vmThis = New ConsultationEventSession_SendNotificationsViewModel(New ConsultationEventSession_SendNotificationsViewModelCollection, True)
      ' The model is created empty, but in design mode the field getters return placeholders
      ' before they ever read it.
      Dim mDesignModel = New ConsultationEventSession_SendNotificationsModel
      ' Assigned through ItemModelBase after construction, so the constructor and its
      ' initialisation run with no model attached.
      vmThis.ItemModelBase = mDesignModel
      ' The returned row holds the new model through ItemModelBase, so ItemModel reads it back
      ' through the same cast as any other row.
      Return vmThis
    End Get
  End Property

End Class
