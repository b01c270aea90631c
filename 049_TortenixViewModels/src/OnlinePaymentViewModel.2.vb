' Exposes one online-payment item to a list screen: editable card fields read from and written to
' ItemModel, plus read-only columns of a linked card schedule line. Each field has label,
' visibility and tooltip companions, and formatting companions where display text differs from the
' raw value. These companions ask the user-code hooks first and use a built-in default only when
' no override is given. The constructor fixes ParentCollection and Attached, and these decide
' whether an edit marks the collection or the item as modified. The schedule-line columns read a
' cached lookup view-model that the lookup getter refreshes in the background through
' CreateCardScheduleLine_CardScheduleLineLKAsync.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class OnlinePaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Properties "

  ''' <summary>
  ''' Visibility is resolved in two stages: an override from UserCodeCheckVisibility wins outright,
  ''' and only Visible_Default falls through to the built-in rule below.
  ''' </summary>
  Public ReadOnly Property Provider_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Provider")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          ' In View mode an empty field is hidden so read-only screens show no blank rows; in any
          ' other mode it is always shown so it can be filled in. VB treats Nothing = "" as True,
          ' so a Nothing Provider is hidden too.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code ---
            If Provider = "" Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      ' Reached only when the override returns a value other than the three handled cases, and the
      ' field is then hidden.
      Return False
    End Get
  End Property

  Public ReadOnly Property Provider_ToolTip As String
    Get
      Dim ToolTip As String
      '
      '            --- UserDefinedToolTip ---
      ToolTip = UserDefinedToolTip("Provider")
      ' An empty user tooltip falls back to the fixed prompt, and so does Nothing, because VB
      ' compares it equal to "".
      If ToolTip = "" Then
        '
        '            --- DefaultToolTip ---
        ToolTip = "Enter Provider"
        '            ----------------------
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' The attribute carries table tblOnlinePayment, column Last4Digits and a 4-character limit for
  ''' the editor. The getter and setter read and write the same column on ItemModel.
  ''' </summary>
  <VSEditor("tblOnlinePayment", "Last4Digits", MaxLength:=4)>
  Public Property Last4Digits As String
    Get
      ' In design mode a placeholder string is returned, so a designer surface shows text without
      ' any ItemModel loaded.
      If Bootstrapper.isDesignMode Then
        Return "(Last4Digits Value)"
      End If
      ' Returns Nothing instead of reading through an unbound model.
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.Last4Digits
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely: no model change, no modified flags and no
      ' PropertyModified call.
      If value Is Nothing Then
        Exit Property
      End If
      ' The old value is captured before the change so PropertyModified can report what the field
      ' held before this edit.
      Dim oldValue = ItemModel.Last4Digits
      ' PropertyChanged is raised only when ChangePropertyValue reports that the value was
      ' changed.
      If ChangePropertyValue(ItemModel.Last4Digits, value, "Last4Digits") Then
        RaisePropertyChanged("Last4Digits")
      End If
      ' From here on every non-null assignment runs these steps, even one equal to the current
      ' value. Re-assigning the same text therefore still marks the model and its owner modified.
      ItemModel.MarkAsModified()
      ' An attached item records the edit on its parent collection's Modified flag, and a detached
      ' item records it on its own. Attached is fixed by the constructor.
      If Attached Then
        ParentCollection.Modified = True
      Else
        Modified = True
      End If
      ' PropertyModified is called last, after the model and the flags are updated, and receives
      ' the value captured before the change.
      PropertyModified("Last4Digits", oldValue)
    End Set
  End Property

  Public ReadOnly Property Last4Digits_Label As String
    Get
      Dim Label As String = ""
      ' UserGetLabelDsc fills Label and returns True when user code supplies a label. Otherwise
      ' GetTextString looks up the text key, with the literal as its fallback.
      If Not UserGetLabelDsc("Last4Digits", Label) Then
        ' --- Calculated Default Label for Last4Digits property --
        Label = GetTextString("Last4Digits", "Last 4Digits")
        ' ---------------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property Last4Digits_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          ' Same two-stage rule as Provider_Visible, here testing Last4Digits itself, so a
          ' design-mode placeholder always counts as non-empty.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (Last4Digits)
            If Last4Digits = "" Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Last4Digits_ToolTip As String
    Get
      Dim ToolTip As String
      '
      '            --- UserDefinedToolTip ---
      ToolTip = UserDefinedToolTip("Last4Digits")
      ' The default prompt is built from the property name, not from the label text above.
      If ToolTip = "" Then
        '
        '            --- DefaultToolTip ---
        ToolTip = "Enter Last4Digits"
        '            ----------------------
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Up to 50 characters per its editor attribute. The getter and setter follow the same path and
  ''' flag handling as Last4Digits.
  ''' </summary>
  <VSEditor("tblOnlinePayment", "CardType", MaxLength:=50)>
  Public Property CardType As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardType Value)"
      End If
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.CardType
    End Get
    Set(value As String)
      ' As with Last4Digits, assigning Nothing leaves the card type and every modified flag
      ' untouched.
      If value Is Nothing Then
        Exit Property
      End If
      Dim oldValue = ItemModel.CardType
      If ChangePropertyValue(ItemModel.CardType, value, "CardType") Then
        RaisePropertyChanged("CardType")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      Else
        Modified = True
      End If
      PropertyModified("CardType", oldValue)
    End Set
  End Property

  Public ReadOnly Property CardType_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardType", Label) Then
        ' --- Calculated Default Label for CardType property --
        Label = GetTextString("CardType", "Card Type")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (CardType)
            If CardType = "" Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property CardType_ToolTip As String
    Get
      Dim ToolTip As String
      '
      '            --- UserDefinedToolTip ---
      ToolTip = UserDefinedToolTip("CardType")
      If ToolTip = "" Then
        '
        '            --- DefaultToolTip ---
        ToolTip = "Enter CardType"
        '            ----------------------
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Kept as free text of at most 5 characters. This property does no parsing or validation of the
  ''' value.
  ''' </summary>
  <VSEditor("tblOnlinePayment", "Expires", MaxLength:=5)>
  Public Property Expires As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Expires Value)"
      End If
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.Expires
    End Get
    Set(value As String)
      If value Is Nothing Then
        Exit Property
      End If
      Dim oldValue = ItemModel.Expires
      If ChangePropertyValue(ItemModel.Expires, value, "Expires") Then
        RaisePropertyChanged("Expires")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      Else
        Modified = True
      End If
      PropertyModified("Expires", oldValue)
    End Set
  End Property

  Public ReadOnly Property Expires_Label As String
    Get
      Dim Label As String = ""
      ' The text key and the fallback are both "Expires", so the label reads the same whether or
      ' not a translation exists.
      If Not UserGetLabelDsc("Expires", Label) Then
        ' --- Calculated Default Label for Expires property --
        Label = GetTextString("Expires", "Expires")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property Expires_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (Expires)
            If Expires = "" Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Expires_ToolTip As String
    Get
      Dim ToolTip As String
      '
      '            --- UserDefinedToolTip ---
      ToolTip = UserDefinedToolTip("Expires")
      If ToolTip = "" Then
        '
        '            --- DefaultToolTip ---
        ToolTip = "Enter Expires"
        '            ----------------------
      End If
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' A positive width from UserGetFormWidth overrides the default, while zero or a negative value
  ''' gives 800; for example a hook result of 0 yields 800. The hook is called once to test and
  ''' again to return.
  ''' </summary>
  Public ReadOnly Property FormWidth() As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same rule with a default of 300; a hook result of -1, for example, gives 300.
  ''' </summary>
  Public ReadOnly Property FormHeight() As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 300
      End If
    End Get
  End Property

  ''' <summary>
  ''' Both parent accessors return Nothing for an item built without a ParentCollection and
  ''' otherwise forward to the collection. The item holds no reference of its own to its record card
  ''' or container.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If

    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#End Region

#Region " Constructors "

  ''' <summary>
  ''' ParentCollection is stored first because attachment and the setters' modified-flag routing
  ''' depend on it. With Attach True the item joins the collection's vmList; with False it stays
  ''' outside the list and later edits set its own Modified flag.
  ''' </summary>
  Public Sub New(ParentCollection As OnlinePaymentViewModelCollection, Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    ' Initialisation runs only after the parent and Attached are set.
    ViewModelInitialisation()

  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Starts on the first tab and sets the item type description. The menu toolbar is built only at
  ''' run time, never in design mode.
  ''' </summary>
  Private Sub ViewModelInitialisation()

    SelectedTabIndex = 0
    ItemTypeDsc = "OnlinePayments"
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If

  End Sub

  ''' <summary>
  ''' No linked tables are loaded here; the CardScheduleLine lookup is fetched on demand by its own
  ''' getter instead.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Returns the cached lookup immediately. When the cache is empty or holds an ID other than
  ''' CardScheduleLine, it also starts a background load without waiting for it. The first read
  ''' after the key changes therefore gets Nothing or the previous row, and the finished load raises
  ''' PropertyChanged so bindings read it again.
  ''' </summary>
  Public Property CardScheduleLine_CardScheduleLineLK As LKCardScheduleLineViewModel
    Get
      ' Without a key there is nothing to look up, and whatever is cached is returned unchanged.
      If CardScheduleLine.HasValue Then
        If (m_CardScheduleLine_CardScheduleLineLK Is Nothing OrElse
             m_CardScheduleLine_CardScheduleLineLK.ID <> CardScheduleLine) Then
          Task.Run(Function() CreateCardScheduleLine_CardScheduleLineLKAsync())
        End If
      End If
      Return m_CardScheduleLine_CardScheduleLineLK
    End Get
    Set(value As LKCardScheduleLineViewModel)
      ' Assigning a lookup caches it and copies its ID into CardScheduleLine when they differ,
      ' marking the item or its collection modified. Assigning Nothing clears only the cache and
      ' leaves CardScheduleLine as it is.
      m_CardScheduleLine_CardScheduleLineLK = value
      If (m_CardScheduleLine_CardScheduleLineLK IsNot Nothing) Then
        ' When CardScheduleLine is Nothing, the nullable comparison yields Nothing rather than
        ' True. The explicit Is Nothing test is what lets a first assignment set the key.
        If (CardScheduleLine <> m_CardScheduleLine_CardScheduleLineLK.ID OrElse
             CardScheduleLine Is Nothing) Then
          CardScheduleLine = m_CardScheduleLine_CardScheduleLineLK.ID
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' The null-conditional read gives Nothing while no lookup has been cached yet.
  ''' </summary>
  Public ReadOnly Property CardScheduleLine_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      Return CardScheduleLine_CardScheduleLineLK?.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' This and the following CardScheduleLine_* properties are read-only views of the linked
  ''' schedule line, taken from the cached lookup. Each one has a design-mode placeholder and its
  ''' own label and visibility companions.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "CardSchedule")>
  Public ReadOnly Property CardScheduleLine_CardSchedule As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return CardScheduleLine_CardScheduleLineLK?.CardSchedule
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardSchedule_Label As String
    Get
      Dim Label As String = ""
      ' The user-override key is the full property name, while the text lookup uses the bare
      ' column name "CardSchedule".
      If Not UserGetLabelDsc("CardScheduleLine_CardSchedule", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_CardSchedule property --
        Label = GetTextString("CardSchedule", "Card Schedule")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardSchedule_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardSchedule")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          ' In View mode and otherwise alike the default is visible, so only a user override can
          ' hide this field.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '                --- Default Visible Code --- (CardSchedule)
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "DueDate")>
  Public ReadOnly Property CardScheduleLine_DueDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      End If
      ' The value comes from whatever row the background load last stored, so it follows the
      ' lookup, not ItemModel.
      Return CardScheduleLine_CardScheduleLineLK?.DueDate
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_DueDate_Formatted As String
    Get
      Dim Formatted As String = ""
      ' UserGetFormattedValue can supply the text and returns True when it does. Only otherwise is
      ' the built-in format used.
      If Not UserGetFormattedValue("CardScheduleLine_DueDate", Formatted) Then
        ' Formats as two-digit day, abbreviated month name and two-digit year, taking month names
        ' from the current UI culture.
        Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardScheduleLine_DueDate)
      End If
      Return Formatted
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_DueDate_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_DueDate", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_DueDate property --
        Label = GetTextString("DueDate", "Due Date")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_DueDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_DueDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (DueDate)
            If CardScheduleLine_DueDate = Date.MinValue Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "ScheduleDate")>
  Public ReadOnly Property CardScheduleLine_ScheduleDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      End If
      Return CardScheduleLine_CardScheduleLineLK?.ScheduleDate
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_ScheduleDate_Formatted As String
    Get
      Dim Formatted As String = ""
      If Not UserGetFormattedValue("CardScheduleLine_ScheduleDate", Formatted) Then
        ' Same pattern and UI culture as the due date, so both dates on a line read alike.
        Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardScheduleLine_ScheduleDate)
      End If
      Return Formatted
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_ScheduleDate_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_ScheduleDate", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_ScheduleDate property --
        Label = GetTextString("ScheduleDate", "Schedule Date")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_ScheduleDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_ScheduleDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (ScheduleDate)
            If CardScheduleLine_ScheduleDate = Date.MinValue Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other dates this one is nullable, so the lookup can report no process date at all.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "ProcessDate")>
  Public ReadOnly Property CardScheduleLine_ProcessDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return CardScheduleLine_CardScheduleLineLK?.ProcessDate
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_ProcessDate_Formatted As String
    Get
      Dim Formatted As String = ""
      If Not UserGetFormattedValue("CardScheduleLine_ProcessDate", Formatted) Then
        ' A missing process date formats as an empty string instead of a default date.
        If CardScheduleLine_ProcessDate.HasValue Then
          Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardScheduleLine_ProcessDate)
        End If
      End If
      Return Formatted
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_ProcessDate_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_ProcessDate", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_ProcessDate property --
        Label = GetTextString("ProcessDate", "Process Date")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_ProcessDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_ProcessDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (ProcessDate)
            If CardScheduleLine_ProcessDate Is Nothing Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "Amount")>
  Public ReadOnly Property CardScheduleLine_Amount As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      Return CardScheduleLine_CardScheduleLineLK?.Amount
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Amount_Formatted As String
    Get
      Dim Formatted As String = ""
      If Not UserGetFormattedValue("CardScheduleLine_Amount", Formatted) Then
        ' Uses the "c" currency format with the current culture, not the UI culture used for the
        ' dates. For example, 12.5 shows with that culture's currency symbol and decimal digits.
        Formatted = String.Format("{0:c}", CardScheduleLine_Amount)
      End If
      Return Formatted
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Amount_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_Amount", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_Amount property --
        Label = GetTextString("Amount", "Amount")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Amount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_Amount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (Amount)
            If CardScheduleLine_Amount = 0 Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A single-character code, per the editor limit of 1; the Formatted companion turns it into
  ''' text.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "Status", MaxLength:=1)>
  Public ReadOnly Property CardScheduleLine_Status As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "E"
      End If
      Return CardScheduleLine_CardScheduleLineLK?.Status
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Status_Formatted As String
    Get
      Dim Formatted As String = ""
      ' A user formatter takes precedence. Otherwise each known one-letter code maps to fixed
      ' English text; for example "S" gives "Successful" and "E" gives "Card Expired".
      If Not UserGetFormattedValue("CardScheduleLine_Status", Formatted) Then
        If CardScheduleLine_Status Is Nothing Then
          Formatted = ""
        Else
          Select Case CardScheduleLine_Status
            Case "E"
              Formatted = "Card Expired"
            Case "F"
              Formatted = "Failed"
            Case "P"
              Formatted = "Pending"
            Case "Q"
              Formatted = "Queried"
            Case "S"
              Formatted = "Successful"
            Case "X"
              Formatted = "Error In Process"
            ' Any other code shows as an empty string, the same as Nothing.
            Case Else
              Formatted = ""
          End Select
        End If
      End If
      Return Formatted
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Status_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_Status", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_Status property --
        Label = GetTextString("Status", "Status")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (Status)
            If CardScheduleLine_Status = "" Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "Notes", MaxLength:=255)>
  Public ReadOnly Property CardScheduleLine_Notes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      End If
      Return CardScheduleLine_CardScheduleLineLK?.Notes
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Notes_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_Notes", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_Notes property --
        Label = GetTextString("Notes", "Notes")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '
            '                --- Default Visible Code --- (Notes)
            If CardScheduleLine_Notes = "" Then
              Return False
            Else
              Return True
            End If
            '                ----------------------------
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A Byte, so the count shown ranges from 0 to 255.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "Attempts")>
  Public ReadOnly Property CardScheduleLine_Attempts As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      End If
      Return CardScheduleLine_CardScheduleLineLK?.Attempts
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Attempts_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_Attempts", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_Attempts property --
        Label = GetTextString("Attempts", "Attempts")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_Attempts_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_Attempts")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          ' Always visible by default, so a line with zero attempts still shows its count in View
          ' mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '                --- Default Visible Code --- (Attempts)
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' CardTransaction1 and CardTransaction2 are nullable keys taken straight from the lookup.
  ''' </summary>
  <VSEditor("tblCardScheduleLine", "CardTransaction1")>
  Public ReadOnly Property CardScheduleLine_CardTransaction1 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return CardScheduleLine_CardScheduleLineLK?.CardTransaction1
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction1_Label As String
    Get
      Dim Label As String = ""
      If Not UserGetLabelDsc("CardScheduleLine_CardTransaction1", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_CardTransaction1 property --
        Label = GetTextString("CardTransaction1", "Card Transaction 1")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardScheduleLine_CardTransaction1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Default
          ' In View mode the field is shown only when a transaction key is present, and in other
          ' modes always.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            '                --- Default Visible Code --- (CardTransaction1)
            Return CardScheduleLine_CardTransaction1 IsNot Nothing
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblCardScheduleLine", "CardTransaction2")>
  Public ReadOnly Property CardScheduleLine_CardTransaction2 As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return CardScheduleLine_CardScheduleLineLK?.CardTransaction2
    End Get
  End Property

  Public ReadOnly Property CardScheduleLine_CardTransaction2_Label As String
    Get
      Dim Label As String = ""
      ' The override key is the full property name, and the text key is the bare column name.
      If Not UserGetLabelDsc("CardScheduleLine_CardTransaction2", Label) Then
        ' --- Calculated Default Label for CardScheduleLine_CardTransaction2 property --
        Label = GetTextString("CardTransaction2", "Card Transaction 2")
        ' -----------------------------------------------------
      End If
      Return Label
    End Get
  End Property


#End Region
  ''' <summary>
  ''' Loads the lookup row of CardScheduleLine into the cache, as the other lookups of the
  ''' payment do; a failed lookup is shown and the cache keeps its old value.
  ''' </summary>
  Private Async Function CreateCardScheduleLine_CardScheduleLineLKAsync() As Task
    ' The key is checked again because it may have been cleared between the getter starting this
    ' task and the task running.
    If Not CardScheduleLine.HasValue Then Return
    ' The proxy call is awaited, and reply.Success then decides between caching the returned model
    ' and reporting the error.
    Dim reply = Await New Tortenix.DataProxy.CardScheduleLineProxy().CardScheduleLineLookupItemAsync(CardScheduleLine.Value, False)
    If reply.Success Then
      ' The field is written directly instead of through the property setter. Loading therefore
      ' never changes CardScheduleLine or sets any Modified flag.
      m_CardScheduleLine_CardScheduleLineLK = New LKCardScheduleLineViewModel With {.LKCardScheduleLineModel = reply.Model}
      ' The cached ID now matches CardScheduleLine, so the next getter read returns this row
      ' without starting another load.
      RaisePropertyChanged(NameOf(CardScheduleLine_CardScheduleLineLK))
    Else
      ' The cache is left alone here, so its ID still differs from CardScheduleLine and a later
      ' read of the lookup property starts another attempt.
      DisplayErrorMessage("Lookup CardScheduleLine", reply.ErrorContext, Nothing)
    End If
  End Function

End Class
