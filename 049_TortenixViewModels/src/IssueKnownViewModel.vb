' Presents one known-issue record to the UI as bindable properties. Each property reads from the
' loaded IssueKnownModel in ItemModel; when no model is loaded it reads from the lighter
' LKIssueKnownViewModel lookup row, and in design mode it returns fixed sample values. Each field
' has companion label, visibility and tooltip properties, and Status and the dates also have
' formatted text; every companion first gives a base-class user hook the chance to supply its
' value. GetItem loads the full record through IssueKnownProxy and GetLookupItem loads only the
' lookup row. Save sends pending changes to the server and then calls UpdateLKData to mirror them
' into the sync store and the console's lookup collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class IssueKnownViewModel
  Inherits RecordCardBaseViewModel(Of IssueKnownModel)

  ''' <summary>
  ''' Record key. A read falls back in this order: the design-mode placeholder, then the loaded
  ''' ItemModel, then the lookup row's "ID" column, and finally Nothing, which for a Guid gives the
  ''' type's default value.
  ''' </summary>
  <VSEditor("tblIssueKnown", "IssueKnown")> Public Property IssueKnown As Guid
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.IssueKnown
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of Guid)("ID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      ' The previous value is read before ChangePropertyValue runs so that PropertyModified can
      ' record the transition. PropertyModified is called even when ChangePropertyValue reports no
      ' change. The setter writes directly into ItemModel, so it requires a loaded item.
      Dim OldValue = ItemModel.IssueKnown
      ' The notification is raised only when ChangePropertyValue returns True.
      If ChangePropertyValue(ItemModel.IssueKnown, Value, "IssueKnown") Then RaisePropertyChanged("IssueKnown")
      PropertyModified("IssueKnown", OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' A label from the UserGetLabelDsc hook takes priority. Otherwise GetTextString is asked for the
  ''' "IssueKnown" text, with "Issue Known" passed as the default. Every other _Label property
  ''' follows this pattern.
  ''' </summary>
  Public ReadOnly Property IssueKnown_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("IssueKnown", ReturnValue) Then
        ReturnValue = GetTextString("IssueKnown", "Issue Known")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' UserCodeCheckVisibility decides first. The two forced states map directly, and any
  ''' unrecognised result hides the field. Under DefaultVisibility the key stays visible in every
  ''' view mode, whereas the other fields hide in read-only mode when they are empty.
  ''' </summary>
  Public ReadOnly Property IssueKnown_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueKnown")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' An empty user-defined tooltip is replaced with a generic "Enter ..." prompt. The same pattern
  ''' repeats for every field below.
  ''' </summary>
  Public ReadOnly Property IssueKnown_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("IssueKnown")
      If ReturnValue = "" Then ReturnValue = "Enter IssueKnown"
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Short description, limited to 50 characters by its editor attribute. DisplayName uses it when
  ''' nothing else supplies a name.
  ''' </summary>
  <VSEditor("tblIssueKnown", "IssueDsc", MaxLength:=50)> Public Property IssueDsc As String
    Get
      If isDesignMode Then
        Return "(IssueDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.IssueDsc
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of String)("IssueDsc")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      ' An assignment of Nothing is ignored completely, so a binding cannot push null into the
      ' model and no modification is recorded. To clear the text, assign an empty string.
      If Value IsNot Nothing Then
        Dim OldValue = ItemModel.IssueDsc
        If ChangePropertyValue(ItemModel.IssueDsc, Value, "IssueDsc") Then RaisePropertyChanged("IssueDsc")
        PropertyModified("IssueDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property IssueDsc_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("IssueDsc", ReturnValue) Then
        ReturnValue = GetTextString("IssueDsc", "Issue")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property IssueDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' In read-only mode an empty description is hidden instead of being shown as a blank
            ' field. VB string "=" treats Nothing as equal to "", so a missing value also hides
            ' the field.
            If IssueDsc = "" Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IssueDsc_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("IssueDsc")
      If ReturnValue = "" Then ReturnValue = "Enter IssueDsc"
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Long description, limited to 4000 characters by its editor attribute. It has the same fallback
  ''' chain and null-ignoring setter as IssueDsc.
  ''' </summary>
  <VSEditor("tblIssueKnown", "IssueFullDsc", MaxLength:=4000)> Public Property IssueFullDsc As String
    Get
      If isDesignMode Then
        Return "(IssueFullDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.IssueFullDsc
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of String)("IssueFullDsc")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      ' As with IssueDsc, a Nothing assignment leaves the model and the modification tracking
      ' untouched.
      If Value IsNot Nothing Then
        Dim OldValue = ItemModel.IssueFullDsc
        If ChangePropertyValue(ItemModel.IssueFullDsc, Value, "IssueFullDsc") Then RaisePropertyChanged("IssueFullDsc")
        PropertyModified("IssueFullDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property IssueFullDsc_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("IssueFullDsc", ReturnValue) Then
        ReturnValue = GetTextString("IssueFullDsc", "Issue Full")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property IssueFullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueFullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' The same read-only rule as IssueDsc applies: either Nothing or "" hides the field.
            If IssueFullDsc = "" Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IssueFullDsc_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("IssueFullDsc")
      If ReturnValue = "" Then ReturnValue = "Enter IssueFullDsc"
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property Status_Formatted As String
    Get
      Dim ReturnValue = ""
      ' The UserGetFormattedValue hook can replace the whole mapping. Without it, the stored
      ' one-letter code becomes a display word; for example, "R" gives "Resolved".
      If Not UserGetFormattedValue("Status", ReturnValue) Then
        ' A missing code gives an empty string. So does an unrecognised one such as "X", through
        ' Case Else.
        If Status Is Nothing Then
          ReturnValue = ""
        Else
          Select Case Status
            Case "I" : ReturnValue = "Investigating"
            Case "O" : ReturnValue = "Open"
            Case "R" : ReturnValue = "Resolved"
            Case Else : ReturnValue = ""
          End Select
        End If
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' One-character status code, limited by its editor attribute. The design-mode sample "I" shows
  ''' as "Investigating" through Status_Formatted.
  ''' </summary>
  <VSEditor("tblIssueKnown", "Status", MaxLength:=1)> Public Property Status As String
    Get
      If isDesignMode Then
        Return "I"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Status
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of String)("Status")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      If Value IsNot Nothing Then
        Dim OldValue = ItemModel.Status
        ' Status_Formatted is derived from Status, so both are announced together. Without the
        ' second notification, a bound label would keep showing the old word.
        If ChangePropertyValue(ItemModel.Status, Value, "Status") Then
          RaisePropertyChanged("Status")
          RaisePropertyChanged("Status_Formatted")
        End If
        PropertyModified("Status", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Status_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("Status", ReturnValue) Then
        ReturnValue = GetTextString("Status", "Status")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' A status that is unset or empty hides in read-only mode, by the same
            ' Nothing-equals-"" comparison used for the descriptions.
            If Status = "" Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("Status")
      If ReturnValue = "" Then ReturnValue = "Enter Status"
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property DateCreated_Formatted As String
    Get
      Dim ReturnValue = ""
      If Not UserGetFormattedValue("DateCreated", ReturnValue) Then
        ' The date is formatted with the current UI culture, so the month abbreviation is
        ' localized. The pattern gives day, abbreviated month and two-digit year, for example
        ' 05-Mar-24.
        ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateCreated)
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Non-nullable creation date. Unlike the other dates, it has no _IsChecked companion, and its
  ''' formatted text is always produced.
  ''' </summary>
  <VSEditor("tblIssueKnown", "DateCreated")> Public Property DateCreated As Date
    Get
      If isDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.DateCreated
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of Date)("DateCreated")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      Dim OldValue = ItemModel.DateCreated
      ' The formatted companion is re-announced along with the date so that bound text stays in
      ' step.
      If ChangePropertyValue(ItemModel.DateCreated, Value, "DateCreated") Then
        RaisePropertyChanged("DateCreated")
        RaisePropertyChanged("DateCreated_Formatted")
      End If
      PropertyModified("DateCreated", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateCreated_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("DateCreated", ReturnValue) Then
        ReturnValue = GetTextString("DateCreated", "Date Created")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property DateCreated_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateCreated")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' DateCreated cannot be null. Here "empty" means the default Date value, which the
            ' read-only view hides.
            If DateCreated = Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateCreated_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("DateCreated")
      If ReturnValue = "" Then ReturnValue = "Enter DateCreated"
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property DateExpected_Formatted As String
    Get
      Dim ReturnValue = ""
      If Not UserGetFormattedValue("DateExpected", ReturnValue) Then
        ' DateExpected is nullable, so an unset date formats to an empty string instead of a
        ' default date.
        If DateExpected IsNot Nothing Then
          ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateExpected)
        End If
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Nullable expected date. Its getter returns Nothing explicitly when the model holds none, and
  ''' the setter has no null guard, so assigning Nothing clears it.
  ''' </summary>
  <VSEditor("tblIssueKnown", "DateExpected")> Public Property DateExpected As Date?
    Get
      If isDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.DateExpected IsNot Nothing Then
            Return ItemModel.DateExpected
          Else
            Return Nothing
          End If
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of Date?)("DateExpected")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      Dim OldValue = ItemModel.DateExpected
      If ChangePropertyValue(ItemModel.DateExpected, Value, "DateExpected") Then
        RaisePropertyChanged("DateExpected")
        RaisePropertyChanged("DateExpected_Formatted")
      End If
      PropertyModified("DateExpected", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateExpected_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("DateExpected", ReturnValue) Then
        ReturnValue = GetTextString("DateExpected", "Date Expected")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of whether DateExpected is set. Ticking the box seeds today's date with the time
  ''' removed; unticking it sets the date to Nothing. Either change goes through the DateExpected
  ''' setter, so both the date and its formatted text are announced.
  ''' </summary>
  Public Property DateExpected_IsChecked As Boolean
    Get
      Return DateExpected IsNot Nothing
    End Get
    Set
      ' The old checked state is captured before the date changes so that PropertyModified records
      ' the checkbox transition.
      Dim oldValue = DateExpected IsNot Nothing
      If Value = False Then
        DateExpected = Nothing
      Else
        DateExpected = Date.Now.Date
      End If
      RaisePropertyChanged("DateExpected_IsChecked")
      ' Visibility is re-announced because, in read-only mode, it depends on whether the date is
      ' set.
      RaisePropertyChanged("DateExpected_Visible")
      PropertyModified("DateExpected_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateExpected_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateExpected")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' An unset expected date hides in read-only mode. In edit modes it stays visible so
            ' the user can set it.
            If DateExpected Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateExpected_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("DateExpected")
      If ReturnValue = "" Then ReturnValue = "Enter DateExpected"
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property DateResolved_Formatted As String
    Get
      Dim ReturnValue = ""
      If Not UserGetFormattedValue("DateResolved", ReturnValue) Then
        ' As with DateExpected, an unset resolved date formats to an empty string.
        If DateResolved IsNot Nothing Then
          ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateResolved)
        End If
      End If
      Return ReturnValue
    End Get
  End Property

  <VSEditor("tblIssueKnown", "DateResolved")> Public Property DateResolved As Date?
    Get
      If isDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.DateResolved IsNot Nothing Then
            Return ItemModel.DateResolved
          Else
            Return Nothing
          End If
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of Date?)("DateResolved")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      Dim OldValue = ItemModel.DateResolved
      If ChangePropertyValue(ItemModel.DateResolved, Value, "DateResolved") Then
        RaisePropertyChanged("DateResolved")
        RaisePropertyChanged("DateResolved_Formatted")
      End If
      PropertyModified("DateResolved", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateResolved_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("DateResolved", ReturnValue) Then
        ReturnValue = GetTextString("DateResolved", "Date Resolved")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Same checkbox pattern as DateExpected_IsChecked. Ticking the box stamps today's date as the
  ''' resolution date, and unticking it clears the date.
  ''' </summary>
  Public Property DateResolved_IsChecked As Boolean
    Get
      Return DateResolved IsNot Nothing
    End Get
    Set
      Dim oldValue = DateResolved IsNot Nothing
      If Value = False Then
        DateResolved = Nothing
      Else
        DateResolved = Date.Now.Date
      End If
      RaisePropertyChanged("DateResolved_IsChecked")
      RaisePropertyChanged("DateResolved_Visible")
      ' PropertyModified receives the state from before the date changed. For example, ticking an
      ' empty box records False as the old value.
      PropertyModified("DateResolved_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateResolved_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateResolved")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' An unset resolved date hides in read-only mode.
            If DateResolved Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateResolved_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("DateResolved")
      If ReturnValue = "" Then ReturnValue = "Enter DateResolved"
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property DateRead_Formatted As String
    Get
      Dim ReturnValue = ""
      If Not UserGetFormattedValue("DateRead", ReturnValue) Then
        ' As with the other nullable dates, an unset read date formats to an empty string.
        If DateRead IsNot Nothing Then
          ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateRead)
        End If
      End If
      Return ReturnValue
    End Get
  End Property

  <VSEditor("tblIssueKnown", "DateRead")> Public Property DateRead As Date?
    Get
      If isDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.DateRead IsNot Nothing Then
            Return ItemModel.DateRead
          Else
            Return Nothing
          End If
        Else
          If Me.LKIssueKnownViewModel IsNot Nothing Then
            Return Me.LKIssueKnownViewModel.GetValue(Of Date?)("DateRead")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set
      Dim OldValue = ItemModel.DateRead
      If ChangePropertyValue(ItemModel.DateRead, Value, "DateRead") Then
        RaisePropertyChanged("DateRead")
        RaisePropertyChanged("DateRead_Formatted")
      End If
      PropertyModified("DateRead", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateRead_Label As String
    Get
      Dim ReturnValue = ""
      If Not UserGetLabelDsc("DateRead", ReturnValue) Then
        ReturnValue = GetTextString("DateRead", "Date Read")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Same checkbox pattern again. Ticking the box marks the issue as read today, and unticking it
  ''' clears the read date.
  ''' </summary>
  Public Property DateRead_IsChecked As Boolean
    Get
      Return DateRead IsNot Nothing
    End Get
    Set
      Dim oldValue = DateRead IsNot Nothing
      If Value = False Then
        DateRead = Nothing
      Else
        DateRead = Date.Now.Date
      End If
      RaisePropertyChanged("DateRead_IsChecked")
      RaisePropertyChanged("DateRead_Visible")
      PropertyModified("DateRead_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property DateRead_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateRead")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            ' An unset read date hides in read-only mode.
            If DateRead Is Nothing Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DateRead_ToolTip As String
    Get
      Dim ReturnValue = UserDefinedToolTip("DateRead")
      If ReturnValue = "" Then ReturnValue = "Enter DateRead"
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Resolves the abbreviation in this order: the base GetAbbrv value, then, if that is empty, an
  ''' abbreviation computed from DisplayName when no lookup row is loaded, otherwise the lookup
  ''' row's own AbbrvDsc.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If isDesignMode Then
        Return "AB"
      Else
        Dim ReturnValue = GetAbbrv()
        If ReturnValue = "" Then
          If LKViewModel Is Nothing Then
            ReturnValue = CoreFunctions.GetAbbreviation(DisplayName)
          Else
            ReturnValue = LKViewModel.AbbrvDsc
          End If
        End If
        Return ReturnValue
      End If
    End Get
  End Property

  ''' <summary>
  ''' GetDisplayName takes priority. Next comes the lookup row's name if one is loaded, and then
  ''' IssueDsc. A record that has been added but has no description yet reads "Adding New Record".
  ''' </summary>
  Public ReadOnly Property DisplayName As String
    Get
      Dim ReturnValue = GetDisplayName()
      If ReturnValue = "" Then
        If LKViewModel Is Nothing Then
          ReturnValue = CoreFunctions.IIf(Of String)(IssueDsc Is Nothing, "", IssueDsc)
          If ReturnValue = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then ReturnValue = "Adding New Record"
        Else
          ReturnValue = LKViewModel.DisplayName
        End If
      End If
      Return ReturnValue
    End Get
  End Property


  ''' <summary>
  ''' A positive user override wins; zero or a negative value falls back to 800. The hook is called
  ''' once to test and again to return.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same rule as FormWidth, with 470 as the fallback height.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 470
      End If
    End Get
  End Property


  Private Property vmLK As Collections.ObjectModel.ObservableCollection(Of ILKIssueKnownViewModel)

  ''' <summary>
  ''' Typed view of the base LKViewModel. The property getters read from it when ItemModel is
  ''' Nothing.
  ''' </summary>
  Public ReadOnly Property LKIssueKnownViewModel As LKIssueKnownViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  Public Sub New()
  End Sub

  ''' <summary>
  ''' ParentViewModel defaults to the parent record card when no separate view model is supplied.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

  ''' <summary>
  ''' This record has no lookup values to resolve, so the method reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim ReturnValue As Boolean = True
    Return ReturnValue
  End Function

  Protected Overrides Sub ClearDependencyLists()
  End Sub

  ''' <summary>
  ''' There are no linked tables, but GetItem still calls this hook after installing a freshly
  ''' loaded model.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Goes through the IssueKnown setter, so the ID is written into ItemModel and tracked as a
  ''' modification.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    IssueKnown = ID
  End Sub

  ''' <summary>
  ''' Gives designers an instance whose ItemModel and LKViewModel are both non-null but empty.
  ''' Bindings can then resolve without a server.
  ''' </summary>
  Public Shared ReadOnly Property IssueKnownViewModel_DesignMode As IssueKnownViewModel
    Get
      Dim ReturnValue = New IssueKnownViewModel
      Dim IssueKnownModel = New IssueKnownModel
      ReturnValue.ItemModel = IssueKnownModel
      Dim LKIssueKnownModel = New LKIssueKnownModel
      Dim LKIssueKnownViewModel = New LKIssueKnownViewModel
      LKIssueKnownViewModel.LKIssueKnownModel = LKIssueKnownModel
      ReturnValue.LKViewModel = LKIssueKnownViewModel
      Return ReturnValue
    End Get
  End Property

#Region "Get Item"

  ''' <summary>
  ''' Stores the ID on the instance and then calls the overload that takes only a mask. That
  ''' overload fetches by Me.ID.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' UpdateRequired controls the whole fetch. When it returns False, an empty ServerReplyContext
    ' is returned and ItemModel is left unchanged.
    If UpdateRequired() Then
      ' Lookups are loaded before BeforeGetItem and the server request, so they are ready when the
      ' new model is installed.
      LookupsLoaded = Await LoadLookups()
      BeforeGetItem()
      Dim IssueKnownProxy As New DataProxy.IssueKnownProxy
      Dim replyContext = Await IssueKnownProxy.GetIssueKnownAsync(ID, False)
      If replyContext.Success Then
        ' A successful call that returns no model means the ID matched nothing. It is converted
        ' into a failure with a not-found message, so callers can treat it like any other error.
        If replyContext.Model Is Nothing Then
          replyContext.ResultInformation = ""
          replyContext.Success = False
          replyContext.ErrorContext = New ErrorContext(String.Format("IssueKnown with ID {0} not found", ID), "", "")
          Return replyContext.ToServerReplyContext
        End If
        ' The order matters here. The model is installed before LoadLinkedTables and AfterGetItem
        ' run, RaisePropertyChanged("") refreshes every binding at once, and Modified is reset
        ' last so that loading does not count as an edit.
        ItemModel = replyContext.Model
        LoadLinkedTables()
        AfterGetItem()
        RaisePropertyChanged("")
        Modified = False
      End If
      Return replyContext.ToServerReplyContext
    Else
      Return New ServerReplyContext()
    End If
  End Function

#End Region


#Region "Get Lookup Item"
  ''' <summary>
  ''' Fetches only the lightweight lookup row, and only once: if LKViewModel is already set, no
  ''' request is made. The proxy is disposed in the Finally block whether the call succeeds or
  ''' throws.
  ''' </summary>
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    If LKViewModel Is Nothing Then
      Dim ReplyContext As ServerLKModelReplyContext(Of LKIssueKnownModel)
      Dim IssueKnownProxy As New DataProxy.IssueKnownProxy
      Try
        ReplyContext = Await IssueKnownProxy.IssueKnownLookupItemAsync(ID, False)
        If ReplyContext.Success Then
          LKViewModel = New LKIssueKnownViewModel With {.LKIssueKnownModel = ReplyContext.Model}
          Await LoadLookups()
        End If
        ' On failure the reply is returned as it is and LKViewModel stays Nothing, so a later call
        ' will try again.
        Return ReplyContext
      Finally
        If IssueKnownProxy IsNot Nothing Then
          IssueKnownProxy.Dispose()
        End If
      End Try
    Else
      Return New ServerReplyContext
    End If
  End Function
#End Region

#Region "Save"
  ''' <summary>
  ''' The steps run in order: OKToSave validation, the progress screen, BeforeUpdateUserCode, a
  ''' server update only if the model has pending adds, edits or deletes, then AfterUpdateUserCode
  ''' and the local sync. A failed step stops the chain and its reply is returned. EndScreenUpdate
  ''' pairs with StartScreenUpdate and is skipped only when validation fails.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    Dim Reply = OKToSave()
    If Reply.Success Then
      StartScreenUpdate("Updating " & DisplayName, 0)
      Reply = Await BeforeUpdateUserCode()
      If Reply.Success Then
        Dim IssueKnownProxy = New Tortenix.DataProxy.IssueKnownProxy
        ' An unchanged model skips the server call entirely. Save then returns the success reply
        ' from BeforeUpdateUserCode.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
          ' One stage is added before the server call, and progress advances after it whether or
          ' not the call succeeded.
          UpdateStages += 1
          Reply = Await IssueKnownProxy.UpdateIssueKnownAsync(ItemModel, False)
          UpdateProgress += 1
          If Reply.Success Then
            Dim vm As LKIssueKnownViewModelCollection = Nothing
            ' The console's current lookup collection is used only when it holds known issues.
            ' Otherwise vm stays Nothing and UpdateLKData updates only the sync store.
            If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKIssueKnownViewModelCollection Then vm = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKIssueKnownViewModelCollection)
            Reply = Await AfterUpdateUserCode()
            If Reply.Success Then
              ' Modified is cleared and UpdateLKData runs before AcceptAllChanges, because
              ' UpdateLKData decides what to do from the model's WasAdded, WasModified and
              ' WasDeleted state.
              Modified = False
              Await UpdateLKData(IssueKnownProxy, vm)
              If vm IsNot Nothing Then vm.RefreshLookupList()
              RaisePropertyChanged("LKViewModel")
              ItemModel.AcceptAllChanges()
            End If
          End If
        End If
      End If
      EndScreenUpdate()
    End If
    Return Reply
  End Function


  ''' <summary>
  ''' Mirrors a saved change into the sync store and into an open lookup collection. An added or
  ''' modified record is copied field by field into a syncIssueKnownModel. For a new record a fresh
  ''' lookup row is appended to the collection; for an edit the fresh row replaces the matching
  ''' entry by ID. A deleted record is removed from the collection first and then from the sync
  ''' store.
  ''' </summary>
  Public Async Function UpdateLKData(IssueKnownProxy As DataProxy.IssueKnownProxy, LKIssueKnownViewModelCollection As LKIssueKnownViewModelCollection) As Task
    If ItemModel.WasAddedOrModified Then
      Dim syncIssueKnown = New Tortenix.Models.syncIssueKnownModel _
             With {
                      .IssueKnown = IssueKnown,
                      .IssueDsc = IssueDsc,
                      .IssueFullDsc = IssueFullDsc,
                      .Status = Status,
                      .DateCreated = DateCreated,
                      .DateExpected = DateExpected,
                      .DateResolved = DateResolved,
                      .DateRead = DateRead,
                      .Archive = Archive
                      }
      Await IssueKnownProxy.UpdateIssueKnownToSyncAsync(True, syncIssueKnown, False)
      If LKIssueKnownViewModelCollection IsNot Nothing Then
        ' The lookup row is fetched again from the server instead of being built locally. If that
        ' fetch fails or returns nothing, the collection is left unchanged.
        Dim LKIssueKnownLookupReplyContext = Await IssueKnownProxy.IssueKnownLookupItemAsync(IssueKnown, False)
        If LKIssueKnownLookupReplyContext.Success AndAlso LKIssueKnownLookupReplyContext.Model IsNot Nothing Then
          Dim LKIssueKnown = LKIssueKnownLookupReplyContext.Model
          If ItemModel.WasAdded Then
            If LKIssueKnownViewModelCollection.vmLK IsNot Nothing Then
              LKIssueKnownViewModelCollection.vmLK.Add(New LKIssueKnownViewModel With {.LKIssueKnownModel = LKIssueKnown})
            End If
          Else
            ' If an edited record has no matching entry in the collection, the refreshed row is
            ' discarded.
            Dim LKIssueKnownViewModel = LKIssueKnownViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueKnown).FirstOrDefault
            If LKIssueKnownViewModel IsNot Nothing Then LKIssueKnownViewModel.LKIssueKnownModel = LKIssueKnown
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      Dim LKIssueKnownViewModel As LKIssueKnownViewModel = Nothing
      If LKIssueKnownViewModelCollection IsNot Nothing Then
        LKIssueKnownViewModel = LKIssueKnownViewModelCollection.vmLK.Where(Function(lk) lk.ID = IssueKnown).FirstOrDefault
        LKIssueKnownViewModelCollection.vmLK.Remove(LKIssueKnownViewModel)
      End If
      Await IssueKnownProxy.DeleteIssueKnownToSyncAsync(True, IssueKnown, False)
    End If
  End Function


  ''' <summary>
  ''' Performs the same sync-store update without touching any lookup collection, for callers that
  ''' do not have one.
  ''' </summary>
  Public Async Function UpdateLKData(IssueKnownProxy As DataProxy.IssueKnownProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim syncIssueKnown = New Tortenix.Models.syncIssueKnownModel _
             With {
                      .IssueKnown = IssueKnown,
                      .IssueDsc = IssueDsc,
                      .IssueFullDsc = IssueFullDsc,
                      .Status = Status,
                      .DateCreated = DateCreated,
                      .DateExpected = DateExpected,
                      .DateResolved = DateResolved,
                      .DateRead = DateRead,
                      .Archive = Archive
                      }
      Await IssueKnownProxy.UpdateIssueKnownToSyncAsync(True, syncIssueKnown, False)
    ElseIf ItemModel.WasDeleted Then
      Await IssueKnownProxy.DeleteIssueKnownToSyncAsync(True, IssueKnown, False)
    End If
  End Function

#End Region

#Region "Get Lookup List"
  ''' <summary>
  ''' There are no lookup lists, so this only sets LookupsLoaded. Both GetItem and GetLookupItem
  ''' call it.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Always return True
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function
#End Region

End Class
