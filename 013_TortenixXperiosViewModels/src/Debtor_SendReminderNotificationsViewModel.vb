' Wraps one model row of debtor, contact, sender and transaction fields as a bindable list item,
' exposing each model field as a property with label, visibility and tooltip companions, plus
' formatted text for money and dates. Setters write through ItemModel and raise change
' notification only when ChangePropertyValue reports a change. They then flag the model, the item
' and, if attached, the parent collection as modified, and pass the old value to PropertyModified.
' Label, visibility, tooltip and formatting each consult a user hook first and use built-in
' defaults only when it declines. The constructor must store the parent before anything reads
' ParentCollection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class Debtor_SendReminderNotificationsViewModel
  Inherits ListItemBaseViewModel
#Region "Instance Management"
  ''' <summary>
  ''' Links the item to its collection, then builds its scaffolding. Outside design mode the parent
  ''' is stored first, and the Attach flag decides whether the item joins the collection's VmList.
  ''' In design mode both steps are skipped, so no parent is assigned here and the Attached branches
  ''' in the setters have nothing to flag.
  ''' </summary>
  Sub New(ParentCollection As Debtor_SendReminderNotificationsViewModelCollection, Attach As Boolean)
    If Not Bootstrapper.IsDesignMode Then

      ' Must come before the VmList add below, because Me.ParentCollection only reads
      ' ParentListCollection.
      ParentListCollection = ParentCollection
      Attached = Attach

      ' With Attach False the item keeps a parent reference but is not listed in VmList, and its
      ' setters never mark the parent as modified.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' Set in both modes, so it is already in place when InitialiseViewModel and DefineMenuToolBar
    ' run.
    ItemTypeDsc = "Debtor_SendReminderNotificationss"

    ' InitialiseViewModel runs before DefineMenuToolBar, and both run after the parent, attach
    ' flag and type description have been set.
    Call InitialiseViewModel()
    Call DefineMenuToolBar()
  End Sub
  ''' <summary>
  ''' Supplies a sample instance for designers: a fresh collection, Attach True, and an empty typed
  ''' model. Outside design mode, reading this property would add the sample to that new
  ''' collection's VmList, because the constructor attaches whenever Attach is True there.
  ''' </summary>
  Shared ReadOnly Property Debtor_SendReminderNotificationsViewModel_DesignMode As Debtor_SendReminderNotificationsViewModel
    Get
      Dim Debtor_SendReminderNotificationsVM As New Debtor_SendReminderNotificationsViewModel(New Debtor_SendReminderNotificationsViewModelCollection, True)
      Dim Debtor_SendReminderNotificationsModel = New Models.Debtor_SendReminderNotificationsModel

      ' The model is assigned after construction, so InitialiseViewModel ran before this model was
      ' set; until then the field getters return Nothing.
      Debtor_SendReminderNotificationsVM.ItemModelBase = Debtor_SendReminderNotificationsModel

      Return Debtor_SendReminderNotificationsVM

    End Get
  End Property
  ''' <summary>
  ''' Typed view of the ParentListCollection value that the constructor stores. Every Attached
  ''' branch in the setters and both parent pass-through properties at the end read it.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As Debtor_SendReminderNotificationsViewModelCollection
    Get
      Return (ParentListCollection)
    End Get
  End Property

  ''' <summary>
  ''' Typed access to ItemModelBase, which every field property goes through. The getter relies on
  ''' VB's implicit conversion, so a base model of another type fails that conversion when read. The
  ''' setter stores the model directly.
  ''' </summary>
  Public Overloads Property ItemModel() As Models.Debtor_SendReminderNotificationsModel
    Get
      Return (ItemModelBase)
    End Get
    Set(value As Models.Debtor_SendReminderNotificationsModel)
      ItemModelBase = value
    End Set
  End Property

#End Region '----------------------------------------------------------- End of VM Instance Management
#Region "VM Properties linked to the Model Properties"


  ''' <summary>
  ''' BusinessName shows the pattern that each String field property in this class repeats: a
  ''' design-time placeholder, a model read that gives Nothing when no model is bound, and a guarded
  ''' write-through setter.
  ''' </summary>
  <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
  Public Property BusinessName As String
    Get
      ' Design mode returns before the model is touched, so designers see the placeholder even
      ' when no model exists.
      If IsDesignMode Then Return ("(BusinessName Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.BusinessName)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored completely: the model keeps its value and no modified flag is
      ' set, so a field can only be cleared by assigning an empty string. Writes made while no
      ' model is bound are dropped the same way.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        ' Captured before ChangePropertyValue runs, so PropertyModified receives the value from
        ' before the write.
        Dim PreviousValue = ItemModel.BusinessName

        ' The property's change notification is raised only when ChangePropertyValue returns True.
        ' The modified bookkeeping below does not depend on that result.
        If ChangePropertyValue(ItemModel.BusinessName, value, NameOf(BusinessName)) Then
          RaisePropertyChanged(NameOf(BusinessName))
        End If

        ' Runs even when the value did not change, so assigning the same text again still marks
        ' the model, this item and an attached parent as modified.
        Call ItemModel.MarkAsModified()
        ' Only attached items push the modified state up to the collection; a detached item keeps
        ' it on itself.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' Reports the property name and the value from before the change. The last argument is
        ' True in every call in this class.
        Call PropertyModified(Of String)(NameOf(BusinessName), PreviousValue, True)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Label text comes from a user hook first: UserGetLabelDsc is given the property name and
  ''' LabelString, and returns whether it handled the field. The language lookup runs only when it
  ''' returns False, keyed by the same name with the English caption as the default.
  ''' </summary>
  Public ReadOnly Property BusinessName_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(BusinessName), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(BusinessName), "Business Name")
      Return LabelString
    End Get
  End Property
  ''' <summary>
  ''' Visibility is decided in two stages. The user hook can force Hidden or Visible; only NotSet
  ''' falls through to the view-mode rule, where DisplaySelect hides an empty value and every other
  ''' mode shows the field.
  ''' </summary>
  Public ReadOnly Property BusinessName_Visible As Boolean
    Get
      ' The hook is queried by property name, so overrides must use that exact name.
      Select Case UserCodeCheckVisibility(NameOf(BusinessName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' VB's string = treats Nothing as equal to "", so a null field and an item with no
              ' bound model are both hidden in DisplaySelect.
              If BusinessName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      ' Reached only if the hook returns a value other than the three handled members; such a
      ' value hides the field.
      Return False
    End Get
  End Property
  ''' <summary>
  ''' A non-empty user tooltip wins. Otherwise a fixed English prompt is returned without any
  ''' language lookup, unlike the label.
  ''' </summary>
  Public ReadOnly Property BusinessName_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(BusinessName))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter BusinessName"
    End Get
  End Property


  ''' <summary>
  ''' The design placeholder, tooltip key and default tooltip of this telephone field use the
  ''' EnquiryTelNo name. The label, visibility and change notification use BusinessTelNo.
  ''' </summary>
  <VSEditor("tblConfiguration", "BusinessTelNo", MaxLength:=30)>
  Public Property BusinessTelNo As String
    Get
      If IsDesignMode Then Return ("(EnquiryTelNo Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.BusinessTelNo)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.BusinessTelNo

        If ChangePropertyValue(ItemModel.BusinessTelNo, value, NameOf(BusinessTelNo)) Then
          RaisePropertyChanged(NameOf(BusinessTelNo))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(BusinessTelNo), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property BusinessTelNo_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(BusinessTelNo), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(BusinessTelNo), "Business Tel No")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property BusinessTelNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(BusinessTelNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If BusinessTelNo = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property BusinessTelNo_ToolTip As String
    Get
      ' The tooltip hook is queried with "EnquiryTelNo" rather than the property name, so a user
      ' tooltip for this field must be registered under that key.
      Dim ToolTipString As String = UserDefinedToolTip("EnquiryTelNo")
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter EnquiryTelNo"
    End Get
  End Property


  ''' <summary>
  ''' ContactName, FirstName and LastName are independent model fields; none is derived from or
  ''' copied into the others here.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName As String
    Get
      If IsDesignMode Then Return ("(ContactName Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.ContactName)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.ContactName

        If ChangePropertyValue(ItemModel.ContactName, value, NameOf(ContactName)) Then
          RaisePropertyChanged(NameOf(ContactName))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(ContactName), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ContactName_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(ContactName), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(ContactName), "Contact Name")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ContactName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If ContactName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ContactName_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(ContactName))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter ContactName"
    End Get
  End Property


  ''' <summary>
  ''' The key is a value type, so the setter has no Nothing guard. Every assignment, including the
  ''' type's default, reaches ChangePropertyValue and marks the item modified.
  ''' </summary>
  <VSEditor("tblDebtor", "Debtor")>
  Public Property Debtor As Guid
    Get
      If IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If ItemModel IsNot Nothing Then
        Return (ItemModel.Debtor)
      Else
        ' In a Guid getter, Return Nothing yields the default Guid, not a null reference.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.Debtor

        If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) Then
          RaisePropertyChanged(NameOf(Debtor))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Guid)(NameOf(Debtor), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(Debtor), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
      Return LabelString
    End Get
  End Property
  ''' <summary>
  ''' Both view-mode branches return True, so under NotSet this field is always shown; only the user
  ''' hook can hide it.
  ''' </summary>
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(Debtor))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter Debtor"
    End Get
  End Property


  ''' <summary>
  ''' Nullable day count. Unlike the other value-type fields it can hold no value, and
  ''' DueDays_IsChecked uses that as its unchecked state.
  ''' </summary>
  <VSEditor("", "DueDays")>
  Public Property DueDays As Integer?
    Get
      If IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        ' The If passes the nullable through unchanged, so a model with no value yields Nothing,
        ' not zero.
        Return (If(ItemModel.DueDays.HasValue, ItemModel.DueDays, Nothing))
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer?)
      ' There is no Nothing guard, so assigning Nothing clears the model value; DueDays_IsChecked
      ' relies on this to clear the field.
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.DueDays

        If ChangePropertyValue(ItemModel.DueDays, value, NameOf(DueDays)) Then
          RaisePropertyChanged(NameOf(DueDays))
          ' In DisplaySelect mode DueDays_Visible depends on this value, so it is raised alongside
          ' the property itself.
          RaisePropertyChanged(NameOf(DueDays_Visible))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Integer?)(NameOf(DueDays), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property DueDays_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(DueDays), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(DueDays), "Due Days")
      Return LabelString
    End Get
  End Property
  ''' <summary>
  ''' Checkbox view of whether DueDays has a value. Writing it can only clear the value: True leaves
  ''' DueDays as it is, so a box ticked on an empty field keeps reading False until a number is
  ''' assigned.
  ''' </summary>
  Public Property DueDays_IsChecked As Boolean
    Get
      Return DueDays.HasValue
    End Get
    Set(value As Boolean)
            ' Taken before any clearing, so PropertyModified gets the checkbox state from before
            ' this write.
            Dim PreviousValue = DueDays.HasValue
            If Not value Then
                ' Goes through the DueDays setter, which raises its own notifications and marks
                ' the model, the item and an attached parent as modified.
                DueDays = Nothing
            End If
            ' Raised on every write, including True on a field that already has a value, so bound
            ' checkboxes and the field's visibility refresh.
            RaisePropertyChanged(NameOf(DueDays_IsChecked))
            RaisePropertyChanged(NameOf(DueDays_Visible))

            ' Only PropertyModified is called here. The modified flags are set by the DueDays
            ' setter when clearing, and not at all when value is True.
            Call PropertyModified(Of Boolean)(NameOf(DueDays_IsChecked), PreviousValue, True)
        End Set
  End Property


  Public ReadOnly Property DueDays_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DueDays))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' When DueDays is Nothing, comparing it with 0 yields a null Boolean, which If
              ' treats as False. An empty DueDays is therefore shown in DisplaySelect, and only an
              ' explicit 0 hides it.
              If DueDays = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DueDays_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(DueDays))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter DueDays"
    End Get
  End Property


  ''' <summary>
  ''' Email, FinanceEmail, FromEmail and ReplyEmail each have their own model field; no value is
  ''' copied between them in this class.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public Property Email As String
    Get
      If IsDesignMode Then Return ("(Email Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.Email)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.Email

        If ChangePropertyValue(ItemModel.Email, value, NameOf(Email)) Then
          RaisePropertyChanged(NameOf(Email))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(Email), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Email_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(Email), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Email))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' In DisplaySelect each email field checks only its own value, so Email can be
              ' hidden while FinanceEmail shows.
              If Email = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Email_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(Email))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter Email"
    End Get
  End Property


  ''' <summary>
  ''' Has its own visibility, label and tooltip keys, so hooks can treat it differently from Email.
  ''' </summary>
  <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
  Public Property FinanceEmail As String
    Get
      If IsDesignMode Then Return ("(FinanceEmail Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.FinanceEmail)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.FinanceEmail

        If ChangePropertyValue(ItemModel.FinanceEmail, value, NameOf(FinanceEmail)) Then
          RaisePropertyChanged(NameOf(FinanceEmail))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(FinanceEmail), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property FinanceEmail_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(FinanceEmail), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(FinanceEmail), "Finance Email")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property FinanceEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FinanceEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If FinanceEmail = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property FinanceEmail_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(FinanceEmail))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter FinanceEmail"
    End Get
  End Property


  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If IsDesignMode Then Return ("(FirstName Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.FirstName)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.FirstName

        If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then
          RaisePropertyChanged(NameOf(FirstName))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(FirstName), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property FirstName_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(FirstName), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FirstName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' FirstName and LastName are hidden independently, so a contact with only a last
              ' name shows LastName but not FirstName in DisplaySelect.
              If FirstName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(FirstName))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter FirstName"
    End Get
  End Property


  ''' <summary>
  ''' FromEmail, ReplyEmail, BusinessName and BusinessTelNo name tblConfiguration in their
  ''' attribute. Here they are still edited per item, and a change marks only this item's model and
  ''' its parent collection.
  ''' </summary>
  <VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
  Public Property FromEmail As String
    Get
      If IsDesignMode Then Return ("(FromEmail Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.FromEmail)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.FromEmail

        If ChangePropertyValue(ItemModel.FromEmail, value, NameOf(FromEmail)) Then
          RaisePropertyChanged(NameOf(FromEmail))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(FromEmail), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property FromEmail_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(FromEmail), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(FromEmail), "From Email")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property FromEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FromEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If FromEmail = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property FromEmail_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(FromEmail))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter FromEmail"
    End Get
  End Property


  ''' <summary>
  ''' A Boolean field with no Nothing guard. Reading it with no model bound gives False, the same as
  ''' an unset flag.
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public Property Individual As Boolean
    Get
      If IsDesignMode Then Return (False)
      If ItemModel IsNot Nothing Then
        Return (ItemModel.Individual)
      Else
        ' In a Boolean getter, Return Nothing yields False.
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.Individual

        If ChangePropertyValue(ItemModel.Individual, value, NameOf(Individual)) Then
          RaisePropertyChanged(NameOf(Individual))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Boolean)(NameOf(Individual), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Individual_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(Individual), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(Individual), "Individual")
      Return LabelString
    End Get
  End Property
  ''' <summary>
  ''' Both NotSet branches show the field. False is a real value here, so unlike the fields that
  ''' check for empty values it is never hidden in DisplaySelect.
  ''' </summary>
  Public ReadOnly Property Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Individual))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Individual_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(Individual))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter Individual"
    End Get
  End Property


  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If IsDesignMode Then Return ("(LastName Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.LastName)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.LastName

        If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then
          RaisePropertyChanged(NameOf(LastName))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(LastName), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property LastName_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(LastName), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LastName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If LastName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(LastName))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter LastName"
    End Get
  End Property


  ''' <summary>
  ''' The design placeholder and tooltip key of Narrative use the InvoiceHeading name, while its
  ''' label, visibility and notifications use Narrative.
  ''' </summary>
  <VSEditor("tblDLInvoice", "Narrative", MaxLength:=255)>
  Public Property Narrative As String
    Get
      If IsDesignMode Then Return ("(InvoiceHeading Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.Narrative)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.Narrative

        If ChangePropertyValue(ItemModel.Narrative, value, NameOf(Narrative)) Then
          RaisePropertyChanged(NameOf(Narrative))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(Narrative), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Narrative_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(Narrative), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(Narrative), "Narrative")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property Narrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Narrative))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If Narrative = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Narrative_ToolTip As String
    Get
      ' User tooltips for this field are looked up under "InvoiceHeading", not "Narrative".
      Dim ToolTipString As String = UserDefinedToolTip("InvoiceHeading")
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter InvoiceHeading"
    End Get
  End Property


  ''' <summary>
  ''' Display text for PaidValue. A user formatter gets the first chance; otherwise the value is
  ''' formatted as currency using the current culture, because no format provider is passed.
  ''' </summary>
  Public ReadOnly Property PaidValue_Formatted As String
    Get
      Dim ReturnString As String = ""
      Dim Done = UserGetFormattedValue(NameOf(PaidValue), ReturnString)
      If Done Then Return ReturnString
      ' Example: under an en-US culture, 1234.5 becomes "$1,234.50". With no model bound the value
      ' is 0, which gives that culture's zero amount.
      Return String.Format("{0:c}", PaidValue)
    End Get
  End Property

  <VSEditor("tblDLInvoice", "PaidValue")>
  Public Property PaidValue As Decimal
    Get
      If IsDesignMode Then Return (1)
      If ItemModel IsNot Nothing Then
        Return (ItemModel.PaidValue)
      Else
        ' In a Decimal getter, Return Nothing yields 0, which the DisplaySelect rule in
        ' PaidValue_Visible then hides.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.PaidValue

        If ChangePropertyValue(ItemModel.PaidValue, value, NameOf(PaidValue)) Then
          RaisePropertyChanged(NameOf(PaidValue))
          ' PaidValue_Formatted is computed from this value, so it is raised together with it.
          RaisePropertyChanged(NameOf(PaidValue_Formatted))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Decimal)(NameOf(PaidValue), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PaidValue_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(PaidValue), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(PaidValue), "Paid Value")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaidValue))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' Zero counts as empty: a paid value of 0 is hidden in DisplaySelect, and any other
              ' amount, including a negative one, is shown.
              If PaidValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property PaidValue_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(PaidValue))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter PaidValue"
    End Get
  End Property


  ''' <summary>
  ''' Reply address, independent of FromEmail. Its setter, label, visibility and tooltip follow the
  ''' String pattern described at BusinessName.
  ''' </summary>
  <VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
  Public Property ReplyEmail As String
    Get
      If IsDesignMode Then Return ("(ReplyEmail Value)")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.ReplyEmail)
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.ReplyEmail

        If ChangePropertyValue(ItemModel.ReplyEmail, value, NameOf(ReplyEmail)) Then
          RaisePropertyChanged(NameOf(ReplyEmail))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of String)(NameOf(ReplyEmail), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ReplyEmail_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(ReplyEmail), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(ReplyEmail), "Reply Email")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property ReplyEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ReplyEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              If ReplyEmail = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ReplyEmail_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(ReplyEmail))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter ReplyEmail"
    End Get
  End Property


  ''' <summary>
  ''' Date text. The user formatter goes first; otherwise the date becomes a two-digit day, an
  ''' abbreviated month name and a two-digit year. The month name comes from the current UI culture
  ''' rather than the current culture.
  ''' </summary>
  Public ReadOnly Property TransDate_Formatted As String
    Get
      Dim ReturnString As String = ""
      Dim Done = UserGetFormattedValue(NameOf(TransDate), ReturnString)
      If Done Then Return ReturnString
      Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransDate")>
  Public Property TransDate As DateTime
    Get
      ' VB's implicit conversion turns the string into a DateTime, parsing it with the current
      ' culture.
      If IsDesignMode Then Return ("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        Return (ItemModel.TransDate)
      Else
        ' In a DateTime getter, Return Nothing yields Date.MinValue, which TransDate_Visible
        ' treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As DateTime)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.TransDate

        If ChangePropertyValue(ItemModel.TransDate, value, NameOf(TransDate)) Then
          RaisePropertyChanged(NameOf(TransDate))
          ' TransDate_Formatted is derived from this value, so it is raised with it.
          RaisePropertyChanged(NameOf(TransDate_Formatted))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of DateTime)(NameOf(TransDate), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TransDate_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(TransDate), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(TransDate), "Trans Date")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TransDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' Date.MinValue marks an empty date. It is what the getter returns when no model is
              ' bound, so an item without a model hides its date in DisplaySelect.
              If TransDate = Date.MinValue Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransDate_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(TransDate))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter TransDate"
    End Get
  End Property


  ''' <summary>
  ''' Like Debtor, this transaction key is a value type, so every assignment is written through and
  ''' marked modified.
  ''' </summary>
  <VSEditor("tblDLInvoice", "TransID")>
  Public Property TransID As Guid
    Get
      If IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If ItemModel IsNot Nothing Then
        Return (ItemModel.TransID)
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.TransID

        If ChangePropertyValue(ItemModel.TransID, value, NameOf(TransID)) Then
          RaisePropertyChanged(NameOf(TransID))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Guid)(NameOf(TransID), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TransID_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(TransID), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(TransID), "Trans ID")
      Return LabelString
    End Get
  End Property
  ''' <summary>
  ''' Both NotSet branches show the field; only the user hook can hide it.
  ''' </summary>
  Public ReadOnly Property TransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TransID))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransID_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(TransID))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter TransID"
    End Get
  End Property


  ''' <summary>
  ''' Integer transaction number. With no model bound the getter's Return Nothing gives 0, which the
  ''' DisplaySelect rule hides.
  ''' </summary>
  <VSEditor("tblDLInvoice", "TransNo")>
  Public Property TransNo As Integer
    Get
      If IsDesignMode Then Return (1)
      If ItemModel IsNot Nothing Then
        Return (ItemModel.TransNo)
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.TransNo

        If ChangePropertyValue(ItemModel.TransNo, value, NameOf(TransNo)) Then
          RaisePropertyChanged(NameOf(TransNo))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Integer)(NameOf(TransNo), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TransNo_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(TransNo), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(TransNo), "Trans No")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TransNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' A TransNo of 0 is treated as absent in DisplaySelect.
              If TransNo = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransNo_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(TransNo))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter TransNo"
    End Get
  End Property


  ''' <summary>
  ''' Uses the same currency formatting as PaidValue_Formatted: the current culture, unless the user
  ''' formatter handles TransValue.
  ''' </summary>
  Public ReadOnly Property TransValue_Formatted As String
    Get
      Dim ReturnString As String = ""
      Dim Done = UserGetFormattedValue(NameOf(TransValue), ReturnString)
      If Done Then Return ReturnString
      Return String.Format("{0:c}", TransValue)
    End Get
  End Property

  <VSEditor("tblDLInvoice", "TransValue")>
  Public Property TransValue As Decimal
    Get
      If IsDesignMode Then Return (1)
      If ItemModel IsNot Nothing Then
        Return (ItemModel.TransValue)
      Else
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.TransValue

        If ChangePropertyValue(ItemModel.TransValue, value, NameOf(TransValue)) Then
          RaisePropertyChanged(NameOf(TransValue))
          ' Raised because the formatted text is derived from TransValue.
          RaisePropertyChanged(NameOf(TransValue_Formatted))
        End If

        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(Of Decimal)(NameOf(TransValue), PreviousValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TransValue_Label As String
    Get
      Dim LabelString As String
      Dim Done As Boolean

      LabelString = ""
      Done = UserGetLabelDsc(NameOf(TransValue), LabelString)

      If Not Done Then LabelString = XperiosLanguage.GetLanguageString(NameOf(TransValue), "Trans Value")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TransValue))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplaySelect
              ' Example: a TransValue of 0 is hidden in DisplaySelect, while 150 is shown and
              ' TransValue_Formatted renders it as currency.
              If TransValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property TransValue_ToolTip As String
    Get
      Dim ToolTipString As String = UserDefinedToolTip(NameOf(TransValue))
      If ToolTipString <> "" Then Return ToolTipString
      Return "Enter TransValue"
    End Get
  End Property

  ''' <summary>
  ''' Passes through to the collection's updateable parent. With no collection it returns Nothing
  ''' instead of throwing, so callers must check for Nothing.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property
  ''' <summary>
  ''' The same pass-through for the container parent, returning Nothing when no collection is set.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region
End Class
