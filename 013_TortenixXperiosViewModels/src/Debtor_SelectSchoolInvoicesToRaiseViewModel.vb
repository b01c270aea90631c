' Wraps one Debtor_SelectSchoolInvoicesToRaiseModel record for data binding. Each field of the
' record becomes a property, and each has companion _Label, _Visible and _ToolTip properties; Cost
' and VATRate also have a _Formatted property. Getters return fixed placeholders when
' Bootstrapper.IsDesignMode is true, read ItemModel when one is assigned, and otherwise return the
' type's default. Every setter runs the same sequence: capture the old value, let
' ChangePropertyValue apply the new one, and raise notification only when it returns True. It then
' marks the model and this item modified, flags the parent collection if Attached, and finally
' hands the old value to PropertyModified. The parent collection is the shared state: the
' constructor links the item to it and can register it in VmList, and the two parent view model
' properties reach higher up through it.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

''' <summary>
''' List item view model for one row. The constructor here assigns no model, so until ItemModel is
''' set, non-design getters return defaults and every setter silently does nothing.
''' </summary>
Public Class Debtor_SelectSchoolInvoicesToRaiseViewModel
  Inherits ListItemBaseViewModel

#Region " Constructors & Destructors "

  ''' <summary>
  ''' In design mode the collection and Attach arguments are ignored, so the item is neither linked
  ''' to a parent nor added to any VmList.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As Debtor_SelectSchoolInvoicesToRaiseViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()

    If Not Bootstrapper.IsDesignMode Then
      ' ParentListCollection must be assigned before the VmList line below, because
      ' ParentCollection reads it through a cast and the add reaches the list through that
      ' property.
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      ' With Attach False the item keeps its parent link but is not added to VmList, and its
      ' setters never set ParentCollection.Modified; a Nothing collection with Attach True would
      ' fail here on VmList.
      If Attach = True Then Me.ParentCollection.VmList.Add(Me)
    End If

    ' ItemTypeDsc and the parent link are both set before InitialiseViewModel runs, so that call
    ' sees them.
    Me.ItemTypeDsc = "Debtor_SelectSchoolInvoicesToRaises"

    Me.InitialiseViewModel()

  End Sub

#End Region

#Region " Visual Studio Designer Support Properties "

  ''' <summary>
  ''' Builds a sample item with a fresh collection and an empty model. When IsDesignMode is true the
  ''' constructor ignores the collection, so passing True does not put the item in its VmList;
  ''' outside design mode the same call would attach the item to that new, otherwise unused
  ''' collection.
  ''' </summary>
  Public Shared ReadOnly Property Debtor_SelectSchoolInvoicesToRaiseViewModel_DesignMode As Debtor_SelectSchoolInvoicesToRaiseViewModel
    Get
      Dim ViewModel As New Debtor_SelectSchoolInvoicesToRaiseViewModel(New Debtor_SelectSchoolInvoicesToRaiseViewModelCollection, True)

      Dim Model As New Debtor_SelectSchoolInvoicesToRaiseModel

      ViewModel.ItemModelBase = Model

      Return ViewModel
    End Get
  End Property

#End Region

#Region " Parent & Model Properties "

  ''' <summary>
  ''' DirectCast throws InvalidCastException if ParentListCollection holds another type, and yields
  ''' Nothing if it is unset, which the parent view model properties at the end guard against.
  ''' </summary>
  Public ReadOnly Property ParentCollection As Debtor_SelectSchoolInvoicesToRaiseViewModelCollection
    Get
      Return DirectCast(MyBase.ParentListCollection, Debtor_SelectSchoolInvoicesToRaiseViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Typed view of ItemModelBase with the same cast rule; all field properties below read and write
  ''' through it and treat Nothing as having no data.
  ''' </summary>
  Public Property ItemModel As Debtor_SelectSchoolInvoicesToRaiseModel
    Get
      Return DirectCast(Me.ItemModelBase, Debtor_SelectSchoolInvoicesToRaiseModel)
    End Get
    Set(ByVal value As Debtor_SelectSchoolInvoicesToRaiseModel)
      Me.ItemModelBase = value
    End Set
  End Property

#End Region

#Region " Standard ViewModel properties "

  ''' <summary>
  ''' Each bound field carries VSEditorAttribute with a table name, a field name and, for strings, a
  ''' MaxLength. The getter and setter pattern below repeats for every field, so a change to one
  ''' usually belongs in all of them.
  ''' </summary>
  <VSEditorAttribute("tblActivityRate", "ActivityRate")>
  Public Property ActivityRate As Guid
    Get
      ' Design mode is tested before ItemModel, so the designer always gets a placeholder even if
      ' a model is present; with no model, Return Nothing gives the structure's default rather
      ' than a null reference.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ActivityRate
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      ' Without a model the assignment is dropped: no notification, no modified flags, no
      ' PropertyModified call.
      If Me.ItemModel Is Nothing Then Exit Property

      ' Captured before ChangePropertyValue so that PropertyModified below receives the previous
      ' value, not the new one.
      Dim OldVal As Guid = Me.ItemModel.ActivityRate

      ' Notification depends on ChangePropertyValue returning True, but the marking below runs on
      ' every call, so assigning the current value again still marks the model, this item and an
      ' attached parent as modified.
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ActivityRate, value, NameOf(ActivityRate)) Then
        Me.RaisePropertyChanged(NameOf(ActivityRate))
      End If

      Me.ItemModel.MarkAsModified()

      ' Only attached items flag the parent collection; a detached item records the change on
      ' itself alone.
      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      ' Called last, after the model and both Modified flags are updated, so whatever it triggers
      ' sees the new value in place.
      Me.PropertyModified(Of Guid)(NameOf(ActivityRate), OldVal, True)
    End Set
  End Property
  ''' <summary>
  ''' A user-defined label wins when UserGetLabelDsc returns True, and Dsc is then returned as it
  ''' stands after that call; otherwise the language lookup runs with the English text as its
  ''' default.
  ''' </summary>
  Public ReadOnly Property ActivityRate_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("ActivityRate", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(ActivityRate), "Activity Rate")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property ActivityRate_Visible As Boolean
    Get
      ' The user rule is read on every evaluation, so DoNotshow or Show overrides all the view
      ' mode logic below.
      Select Case UserCodeCheckVisibility(NameOf(ActivityRate))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          ' ViewMode only matters when the user rule is BasedOnSystemValue; for ActivityRate both
          ' branches return True, so it shows in every mode.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        ' Any enum value other than the three handled hides the field rather than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ActivityRate_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(ActivityRate))
      ' In VB this comparison is True for Nothing as well as "", so a Nothing result from
      ' UserDefinedToolTip comes back as an empty string; any other text passes through unchanged.
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ContactName
      Else
        ' For string fields the no-model result is a real Nothing, which the Visible and ToolTip
        ' checks treat the same as an empty string.
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is rejected before the model check, so a binding that pushes Nothing leaves the
      ' old text in place, while an empty string is accepted and stored.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim OldVal As String = Me.ItemModel.ContactName

      If Me.ChangePropertyValue(Of String)(Me.ItemModel.ContactName, value, NameOf(ContactName)) Then
        Me.RaisePropertyChanged(NameOf(ContactName))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(ContactName), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property ContactName_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("ContactName", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(ContactName), "Contact Name")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ContactName))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' String equality treats Nothing as "", so in ViewItem mode the field hides for both
              ' a missing and an empty name, e.g. "" gives False and "A" gives True; other modes
              ' always show it.
              If ContactName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ContactName_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(ContactName))
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  ''' <summary>
  ''' A user-supplied format wins; otherwise the c specifier uses the current culture's currency
  ''' symbol and decimals, e.g. 1234.5 under en-GB gives "£1,234.50".
  ''' </summary>
  Public ReadOnly Property Cost_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If UserGetFormattedValue("Cost", FormattedValue) = False Then
        FormattedValue = $"{Cost:c}"
      End If
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' Decimal amount; the designer placeholder is 1 and a missing model gives 0, which Cost_Visible
  ''' treats as nothing to show.
  ''' </summary>
  <VSEditorAttribute("tblActivityPlanYear", "Cost")>
  Public Property Cost As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Cost
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Decimal)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Decimal = Me.ItemModel.Cost

      If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Cost, value, NameOf(Cost)) Then
        Me.RaisePropertyChanged(NameOf(Cost))
        ' Cost_Formatted is computed from Cost and stores nothing, so bindings to it only refresh
        ' when it is raised here alongside Cost.
        Me.RaisePropertyChanged(NameOf(Cost_Formatted))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Decimal)(NameOf(Cost), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property Cost_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("Cost", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(Cost), "Cost")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Cost))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' In ViewItem mode a zero cost hides the field: 0 gives False, 0.01 gives True, and
              ' negative amounts also show.
              If Cost = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Cost_ToolTip As String
    Get
      ' The user tooltip is looked up under the key "Term1Cost", not NameOf(Cost), so renaming
      ' Cost does not change which tooltip applies.
      Dim Tooltip As String = Me.UserDefinedToolTip("Term1Cost")
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblContact", "Debtor")>
  Public Property Debtor As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Debtor
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Guid = Me.ItemModel.Debtor

      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.Debtor, value, NameOf(Debtor)) Then
        Me.RaisePropertyChanged(NameOf(Debtor))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(Debtor), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("Debtor", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          ' Debtor always shows under BasedOnSystemValue, even when the model holds no debtor.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      ' Keyed on "ContactID" rather than the property name; changing either string separately
      ' changes which tooltip is found.
      Dim Tooltip As String = Me.UserDefinedToolTip("ContactID")
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblContact", "Email", MaxLength:=100)>
  Public Property Email As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Email
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Same Nothing guard as ContactName: only non-Nothing strings reach the model.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim OldVal As String = Me.ItemModel.Email

      If Me.ChangePropertyValue(Of String)(Me.ItemModel.Email, value, NameOf(Email)) Then
        Me.RaisePropertyChanged(NameOf(Email))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(Email), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property Email_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("Email", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Email))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' Same emptiness rule as ContactName: a missing or empty address hides the field in
              ' ViewItem mode only.
              If Email = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Email_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(Email))
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblContact", "FinanceEmail", MaxLength:=100)>
  Public Property FinanceEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FinanceEmail Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.FinanceEmail
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored here too, so clearing the finance address must be done with an empty
      ' string.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim OldVal As String = Me.ItemModel.FinanceEmail

      If Me.ChangePropertyValue(Of String)(Me.ItemModel.FinanceEmail, value, NameOf(FinanceEmail)) Then
        Me.RaisePropertyChanged(NameOf(FinanceEmail))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(FinanceEmail), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property FinanceEmail_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("FinanceEmail", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(FinanceEmail), "Finance Email")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property FinanceEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FinanceEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              If FinanceEmail = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property FinanceEmail_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(FinanceEmail))
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 1 is declared only in the attribute; the setter itself stores a string of any
  ''' length.
  ''' </summary>
  <VSEditorAttribute("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
  Public Property InvoiceFrequency As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(InvoiceFrequency Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.InvoiceFrequency
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim OldVal As String = Me.ItemModel.InvoiceFrequency

      If Me.ChangePropertyValue(Of String)(Me.ItemModel.InvoiceFrequency, value, NameOf(InvoiceFrequency)) Then
        Me.RaisePropertyChanged(NameOf(InvoiceFrequency))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(InvoiceFrequency), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property InvoiceFrequency_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("InvoiceFrequency", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(InvoiceFrequency), "Invoice Frequency")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property InvoiceFrequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceFrequency))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' A one-character code is visible in ViewItem mode, while an unset or empty
              ' frequency hides it.
              If InvoiceFrequency = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property InvoiceFrequency_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(InvoiceFrequency))
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblActivityPlan", "LedgerCode")>
  Public Property LedgerCode As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.LedgerCode
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      ' Guid fields have no Nothing guard because a structure cannot be Nothing; only the model
      ' check applies.
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Guid = Me.ItemModel.LedgerCode

      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.LedgerCode, value, NameOf(LedgerCode)) Then
        Me.RaisePropertyChanged(NameOf(LedgerCode))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(LedgerCode), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property LedgerCode_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("LedgerCode", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(LedgerCode), "Ledger Code")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LedgerCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          ' LedgerCode shows in every view mode under BasedOnSystemValue, whatever its value.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property LedgerCode_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip("LedgerCode")
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  ''' <summary>
  ''' The attribute names no table, unlike most fields here, and allows up to 4000 characters; the
  ''' setter checks no length.
  ''' </summary>
  <VSEditorAttribute("", "Narrative", MaxLength:=4000)>
  Public Property Narrative As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Narrative Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Narrative
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim OldVal As String = Me.ItemModel.Narrative

      If Me.ChangePropertyValue(Of String)(Me.ItemModel.Narrative, value, NameOf(Narrative)) Then
        Me.RaisePropertyChanged(NameOf(Narrative))
        ' Narrative_Visible depends on whether the text is empty in ViewItem mode, so it is raised
        ' here to refresh the binding, e.g. changing "" to "note" turns it from hidden to shown.
        Me.RaisePropertyChanged(NameOf(Narrative_Visible))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(Narrative), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property Narrative_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("Narrative", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(Narrative), "Narrative")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Narrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Narrative))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              If Narrative = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Narrative_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip("Narrative")
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblSLA", "PONumber", MaxLength:=100)>
  Public Property PONumber As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PONumber Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.PONumber
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored; an empty string clears the PO number and, in ViewItem mode, hides the
      ' field.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      Dim OldVal As String = Me.ItemModel.PONumber

      If Me.ChangePropertyValue(Of String)(Me.ItemModel.PONumber, value, NameOf(PONumber)) Then
        Me.RaisePropertyChanged(NameOf(PONumber))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(PONumber), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property PONumber_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("PONumber", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(PONumber), "PONumber")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property PONumber_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PONumber))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' An unset or empty PO number hides the field in ViewItem mode; any text, even a
              ' single space, shows it.
              If PONumber = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PONumber_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(PONumber))
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblServiceType", "ServiceType")>
  Public Property ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ServiceType
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Guid = Me.ItemModel.ServiceType

      ' ServiceType_Visible does not read the value, so only ServiceType itself needs notification
      ' here.
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ServiceType, value, NameOf(ServiceType)) Then
        Me.RaisePropertyChanged(NameOf(ServiceType))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(ServiceType), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property ServiceType_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("ServiceType", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ServiceType))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ServiceType_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(ServiceType))
      If Tooltip = "" Then
        ' Unlike most tooltips here, an empty user tooltip falls back to a language string under
        ' "ServiceType_ToolTip" whose default is empty, so with no entry the result is still "".
        Tooltip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")
      End If
      Return Tooltip
    End Get
  End Property

  ''' <summary>
  ''' Byte, so only 0 to 255 can be held; a wider value outside that range fails when converted,
  ''' before the setter body runs.
  ''' </summary>
  <VSEditorAttribute("tblServiceType", "ServiceTypeCategory")>
  Public Property ServiceTypeCategory As Byte
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ServiceTypeCategory
      Else
        ' Nothing for a Byte is 0, so a missing model and a stored category of 0 read the same.
        Return Nothing
      End If
    End Get
    Set(ByVal value As Byte)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Byte = Me.ItemModel.ServiceTypeCategory

      If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.ServiceTypeCategory, value, NameOf(ServiceTypeCategory)) Then
        Me.RaisePropertyChanged(NameOf(ServiceTypeCategory))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Byte)(NameOf(ServiceTypeCategory), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property ServiceTypeCategory_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("ServiceTypeCategory", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(ServiceTypeCategory), "Service Type Category")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ServiceTypeCategory))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ServiceTypeCategory_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(ServiceTypeCategory))
      If Tooltip = "" Then
        ' Same language fallback as ServiceType, keyed "ServiceTypeCategory_ToolTip".
        Tooltip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "")
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblActivityPlanYear", "SourceID")>
  Public Property SourceID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.SourceID
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Guid = Me.ItemModel.SourceID

      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.SourceID, value, NameOf(SourceID)) Then
        Me.RaisePropertyChanged(NameOf(SourceID))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(SourceID), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property SourceID_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("SourceID", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(SourceID), "Source ID")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(SourceID))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceID_ToolTip As String
    Get
      ' Keyed on "ActivityPlanYear" rather than the property name.
      Dim Tooltip As String = Me.UserDefinedToolTip("ActivityPlanYear")
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  ''' <summary>
  ''' Another field whose attribute names no table.
  ''' </summary>
  <VSEditorAttribute("", "SourceType")>
  Public Property SourceType As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.SourceType
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Integer)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Integer = Me.ItemModel.SourceType

      If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.SourceType, value, NameOf(SourceType)) Then
        Me.RaisePropertyChanged(NameOf(SourceType))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Integer)(NameOf(SourceType), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property SourceType_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("SourceType", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(SourceType), "Source Type")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property SourceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(SourceType))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' Comparing an Integer with Nothing compares it with 0, so a zero SourceType hides
              ' the field in ViewItem mode: 0 gives False, 2 or -1 gives True.
              If SourceType = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip("SourceType")
      If Tooltip = "" Then
        ' Same language fallback as ServiceType, keyed "SourceType_ToolTip".
        Tooltip = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "")
      End If
      Return Tooltip
    End Get
  End Property

  <VSEditorAttribute("tblVATCode", "VATCode")>
  Public Property VATCode As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.VATCode
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Guid = Me.ItemModel.VATCode

      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VATCode, value, NameOf(VATCode)) Then
        Me.RaisePropertyChanged(NameOf(VATCode))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(VATCode), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property VATCode_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("VATCode", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(VATCode), "VATCode")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(VATCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          ' VATCode shows in every view mode under BasedOnSystemValue, whatever its value.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATCode_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip(NameOf(VATCode))
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

  Public ReadOnly Property VATRate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If UserGetFormattedValue("VATRate", FormattedValue) = False Then
        ' No format specifier, so the culture's default Single text is used, e.g. 17.5 gives
        ' "17.5" under en-GB and "17,5" under de-DE; a user-defined format takes precedence.
        FormattedValue = $"{VATRate}"
      End If
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' Single, unlike the Decimal Cost, so the rate is held in binary floating point.
  ''' </summary>
  <VSEditorAttribute("tblVATCode", "VATRate")>
  Public Property VATRate As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.VATRate
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Single)
      If Me.ItemModel Is Nothing Then Exit Property

      Dim OldVal As Single = Me.ItemModel.VATRate

      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.VATRate, value, NameOf(VATRate)) Then
        Me.RaisePropertyChanged(NameOf(VATRate))
        ' VATRate_Formatted is derived from VATRate and raised with it so its binding refreshes.
        Me.RaisePropertyChanged(NameOf(VATRate_Formatted))
      End If

      Me.ItemModel.MarkAsModified()

      If Attached = True Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Single)(NameOf(VATRate), OldVal, True)
    End Set
  End Property
  Public ReadOnly Property VATRate_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("VATRate", Dsc) = False Then
        Dsc = XperiosLanguage.GetLanguageString(NameOf(VATRate), "VATRate")
      End If
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(VATRate))
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotshow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnSystemValue
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ViewItem
              ' Nothing here means 0.0, so a zero rate hides the field in ViewItem mode: 0 gives
              ' False, 20 gives True.
              If VATRate = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATRate_ToolTip As String
    Get
      Dim Tooltip As String = Me.UserDefinedToolTip("VATRate")
      If Tooltip = "" Then
        Tooltip = ""
      End If
      Return Tooltip
    End Get
  End Property

#End Region

#Region " User Defined Functions (Do not modify anything in this region.) "

  ''' <summary>
  ''' Returns Nothing when no parent collection is linked; otherwise forwards the collection's own
  ''' ParentUpdateableViewModel.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return Me.ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  ''' <summary>
  ''' Same guard and forwarding as ParentUpdateableViewModel, for the container view model.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return Me.ParentCollection.ParentContainerViewModel
    End Get
  End Property


#End Region

End Class
