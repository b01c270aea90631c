' Presents one debtor ledger row to the screen. For each stored column it offers the value, a
' label, a visibility flag and a tooltip, plus formatted text for the dates and most amounts, and
' a check box for nullable values. Getters read a typed model held in ItemModelBase. They fall
' back to placeholders in design mode, or to defaults when no model is loaded. Setters write the
' model, mark the model, the item and, when attached, the parent collection as modified, and then
' call PropertyModified. With UseAs set to CreditEntry, an edit of any of the six amount fields
' yields a new GoodsValue, whose own setter then recomputes VATValue, TransValue and
' RequestedValue and flags the posting view. The parent collection and model must be in place
' before any setter runs, and PostTransactionViewModel must be set before credit-entry edits.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Models
Imports System.Threading

''' <summary>
''' Screen model for one debtor ledger line, wrapping a Debtor_SelectLedgerModel. Each field has a
''' value property plus _Label, _Visible and _ToolTip, and sometimes _Formatted and _IsChecked.
''' Getters cope with a missing model, but setters need one.
''' </summary>
Public Class Debtor_SelectLedgerViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' ParentCollection is public and can be reassigned after construction. Attached and the vmList
  ''' entry are fixed by the constructor, so a later reassignment does not add the item to the new
  ''' collection's vmList. With Attached True, the setters then flag the new collection as modified
  ''' instead of the old one.
  ''' </summary>
  Public Property ParentCollection As Debtor_SelectLedgerViewModelCollection
  ''' <summary>
  ''' Outside design mode the item stores its collection. When Attach is True it also adds itself
  ''' to the collection's vmList, so ParentCollection must not be Nothing then.
  ''' </summary>
  Public Sub New(ParentCollection As Debtor_SelectLedgerViewModelCollection, Attach As Boolean)
    ' In design mode ParentCollection stays Nothing and Attached stays False. Members that use
    ' the collection directly must not run in that mode.
    If Not isDesignMode Then
      ' The collection reference is stored even when Attach is False. An unattached item can
      ' therefore still reach ParentRecordCardViewModel and ParentContainerViewModel through it,
      ' and LoadInvoice can still build its invoice collection from them.
      Me.ParentCollection = ParentCollection
      ' Every field setter reads Attached to decide whether ParentCollection.Modified is raised.
      ' An unattached item records its changes on itself and its model only.
      Me.Attached = Attach
      ' The item is added only after ParentCollection and Attached are both set. The collection
      ' therefore never holds an item whose setters would skip flagging it.
      If Attach Then Me.ParentCollection.vmList.Add(Me)
    End If

    ' Initialisation is called last and in both modes, so the tab index and item type description
    ' are set even on designer instances.
    ViewModelInitialisation()
  End Sub
  Private Sub ViewModelInitialisation()
    ' Every item opens on its first tab, index 0, whatever tab was selected on a previous item.
    SelectedTabIndex = 0
    ItemTypeDsc = "Debtor_SelectLedgers" ' make sure the plural is last character
    ' The toolbar is only built at run time, so the designer never touches menu state.
    If Not isDesignMode Then DefineMenuToolBar()
  End Sub
  ''' <summary>
  ''' Builds a stand-alone instance with an empty model for the designer. Its getters return the
  ''' design-mode placeholders instead of model data.
  ''' </summary>
  Public Shared ReadOnly Property Debtor_SelectLedgerViewModel_DesignMode() As Debtor_SelectLedgerViewModel
    Get
      ' Outside design mode, the Attach argument of True adds the new instance to the fresh
      ' collection's vmList and sets Attached. Its setters then flag that throwaway collection. In
      ' design mode the constructor skips both steps.
      Dim _Debtor_SelectLedgerViewModel As New Debtor_SelectLedgerViewModel(New Debtor_SelectLedgerViewModelCollection, True)
      ' A new, empty model is used. Any getter reached at run time rather than design time
      ' therefore reads that model's default values instead of the placeholders.
      Dim _Debtor_SelectLedgerModel As New Debtor_SelectLedgerModel
      ' The model goes in through ItemModelBase, the same storage that ItemModel reads, so the
      ' typed and untyped views refer to one object.
      _Debtor_SelectLedgerViewModel.ItemModelBase = _Debtor_SelectLedgerModel
      Return _Debtor_SelectLedgerViewModel
    End Get
  End Property

#Region "ItemModel Property"
  ''' <summary>
  ''' This is a typed view over ItemModelBase. Every field property reads and writes through it.
  ''' </summary>
  Public Property ItemModel As Debtor_SelectLedgerModel
    Get
      ' ItemModelBase is handed back as the typed model. When no model has been assigned the
      ' result is Nothing, which is the case every field getter tests for.
      Return ItemModelBase
    End Get
    Set(value As Debtor_SelectLedgerModel)
      ' Assigning here replaces the model that every field getter and setter reads. This setter
      ' raises no property-changed notice for the individual fields.
      ItemModelBase = value
    End Set
  End Property
#End Region

  ''' <summary>
  ''' The attribute pairs the property with the view name vw_DebtorsLedger and the column name.
  ''' Fields such as TransType pass an empty view name instead, and string fields also carry a
  ''' MaxLength.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Debtor")>
  Public Property Debtor As Guid
    Get
      ' Design mode is tested before the model. The designer therefore never reads ItemModel, even
      ' when one is assigned, as the design-mode factory does.
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Debtor
      Else
        ' Guid is a value type, so Nothing here becomes the default Guid rather than a null. A
        ' caller cannot tell a missing model from an unset Debtor by this value alone.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' OldValue is captured before the change, so PropertyModified receives the previous value.
      ' This line reads ItemModel without a check, so setters need a loaded model even though
      ' the getter tolerates Nothing.
      Dim OldValue As Guid = ItemModel.Debtor
      ' The notification is raised only when ChangePropertyValue reports a change. The marking
      ' and PropertyModified below run on every assignment, even when the value is unchanged.
      If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
      ' The model is marked modified on every assignment, including one that writes back the value
      ' it already holds.
      ItemModel.MarkAsModified()
      ' The collection is flagged only when this item was attached to it at construction.
      If Attached Then ParentCollection.Modified = True
      ' The item's own Modified flag is set unconditionally, so rebinding a field with its current
      ' value still counts as an edit.
      Modified = True
      ' PropertyModified is overridden later in this class. Debtor is outside its recalculation
      ' lists, so only the base handling runs for it.
      PropertyModified(Of Guid)("Debtor", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
    Get
      ' Dsc starts as an empty string and is passed ByRef, so UserGetLabelDsc can fill it in
      ' whenever it answers True.
      Dim Dsc As String = ""
      ' A user override of the label wins. Otherwise the text is looked up by property name,
      ' with the English default as fallback.
      If Not UserGetLabelDsc("Debtor", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      ' SetFalse and SetTrue from UserCodeCheckVisibility override everything. Any other
      ' unexpected result hides the field.
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          ' Debtor is shown in every mode, even when empty.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      ' UserDefinedToolTip is asked first, with the property name as the key. Only an empty answer
      ' brings in the fixed fallback text below.
      Dim ToolTip As String = Me.UserDefinedToolTip("Debtor")
      ' UserDefinedToolTip returning either "" or Nothing passes this test, because VB treats
      ' Nothing as equal to "".
      If ToolTip = "" Then ToolTip = "Enter Debtor"
      ' Unlike the labels, the fallback tooltip is not passed through a language lookup. It stays
      ' the literal English text, and every other field's tooltip follows the same pattern.
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' TransType has no view name in its attribute. StatusDsc, Balance_Formatted, TransNoLineNo and
  ''' the Narrative1 label branch on it, and 110, 120 and 550 are the only values they test.
  ''' </summary>
  <VSEditor("", "TransType")>
  Public Property TransType As Integer
    Get
      If isDesignMode Then
        ' The design value 1 is non-zero, so in the designer the View-mode empty check does not
        ' hide the field.
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TransType
      Else
        ' With no model TransType reads as 0. TransType_Visible treats 0 as empty, and it falls
        ' into the Case Else branches of StatusDsc and Balance_Formatted.
        Return 0
      End If
    End Get
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.TransType
      ' Only TransType itself is announced. TransTypeDsc, TransTypeAbbrv, StatusDsc,
      ' Balance_Formatted, TransNoLineNo and Narrative1_Label all derive from it, but none of them
      ' is raised anywhere in this class.
      If ChangePropertyValue(Of Integer)(ItemModel.TransType, value, "TransType") Then RaisePropertyChanged("TransType")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' TransType is outside the recalculation lists in PropertyModified, so changing the type
      ' leaves every amount as it is.
      PropertyModified(Of Integer)("TransType", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransType_Label As String
    Get
      Dim Dsc As String = ""
      ' The first argument is the lookup key and the second is the text returned when the language
      ' table has no entry for that key.
      If Not UserGetLabelDsc("TransType", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransType", "Trans Type")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property TransType_Visible As Boolean
    Get
      ' For TransType the override below passes the name on to the base rule, and that rule's
      ' answer decides which branch runs.
      Select Case UserCodeCheckVisibility("TransType")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          ' Edit modes never hide this field for being empty. Only View mode applies the zero
          ' test.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a TransType of 0 counts as empty and hides the field. In edit modes
            ' it is always shown.
            If TransType = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransType")
      If ToolTip = "" Then ToolTip = "Enter TransType"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 3 is carried on the attribute only. The setter below stores a longer string
  ''' unchanged.
  ''' </summary>
  <VSEditor("", "TransTypeAbbr", MaxLength:=3)>
  Public Property TransTypeAbbr As String
    Get
      If isDesignMode Then
        ' The design placeholder is non-empty text, so the View-mode empty check keeps the field
        ' visible in the designer.
        Return "(TransTypeAbbr Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TransTypeAbbr
      Else
        ' With no model the text is Nothing, which the visibility test treats the same as an empty
        ' string.
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored, so a binding cannot clear this text to Nothing, though an empty
      ' string is stored. The other string fields follow the same rule.
      If value IsNot Nothing Then
        ' OldValue may itself be Nothing when the model's text was never set. It is passed to
        ' PropertyModified as it stands.
        Dim OldValue As String = ItemModel.TransTypeAbbr
        If ChangePropertyValue(Of String)(ItemModel.TransTypeAbbr, value, "TransTypeAbbr") Then RaisePropertyChanged("TransTypeAbbr")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' Text fields are outside the recalculation lists, so PropertyModified runs only its base
        ' handling for them.
        PropertyModified(Of String)("TransTypeAbbr", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property TransTypeAbbr_Label As String
    Get
      Dim Dsc As String = ""
      ' When no language entry exists, the fallback text splits the name into words, giving "Trans
      ' Type Abbr".
      If Not UserGetLabelDsc("TransTypeAbbr", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransTypeAbbr", "Trans Type Abbr")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property TransTypeAbbr_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransTypeAbbr")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, Nothing = "" is True, so both a missing and an empty abbreviation hide the
            ' field in View mode.
            If TransTypeAbbr = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransTypeAbbr_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransTypeAbbr")
      If ToolTip = "" Then ToolTip = "Enter TransTypeAbbr"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' TransID is the key LoadInvoice passes to GetLookupItem. Changing it after an invoice has been
  ''' loaded does not reload the invoice, because LoadInvoice returns early once its collection
  ''' exists.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "TransID")>
  Public Property TransID As Guid
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TransID
      Else
        ' A missing model yields the default Guid. LoadInvoice would look up that value if it ran
        ' at this point.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      Dim OldValue As Guid = ItemModel.TransID
      ' The notice is raised for TransID only. DLInvoiceViewModel keeps pointing at whatever
      ' invoice was loaded earlier.
      If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then RaisePropertyChanged("TransID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' TransID is outside the recalculation lists, so only the base handling runs.
      PropertyModified(Of Guid)("TransID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransID_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("TransID", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransID", "Trans ID")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property TransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransID")
      If ToolTip = "" Then ToolTip = "Enter TransID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' TransLineID is nullable. It therefore gets a check-box property whose state is derived from
  ''' whether a value is present.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "TransLineID")>
  Public Property TransLineID As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' Both branches hand back the model's nullable as it stands: a present value, or Nothing
        ' when HasValue is False.
        If ItemModel.TransLineID.HasValue Then Return ItemModel.TransLineID Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' OldValue keeps the nullable state as well as the Guid, so PropertyModified can see a
      ' change from Nothing to a value and back.
      Dim OldValue As Guid? = ItemModel.TransLineID
      If ChangePropertyValue(Of Guid?)(ItemModel.TransLineID, value, "TransLineID") Then RaisePropertyChanged("TransLineID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("TransLineID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransLineID_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("TransLineID", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransLineID", "Trans Line ID")
      Return Dsc
    End Get
  End Property
  Public Property TransLineID_IsChecked As Boolean
    Get
      ' True exactly when TransLineID holds a value. The check box and the field's View-mode
      ' visibility therefore agree.
      Return TransLineID.HasValue
    End Get
    Set(value As Boolean)
      ' OldValue captures presence, not the Guid, because the change reported for the check box is
      ' a Boolean.
      Dim OldValue As Boolean = TransLineID.HasValue
      If Not value Then
        TransLineID = Nothing
      Else
        TransLineID = Nothing
      End If
      ' Visible is re-raised because in View mode it depends on whether the field has a value.
      RaisePropertyChanged("TransLineID_IsChecked")
      RaisePropertyChanged("TransLineID_Visible")
      ' The TransLineID setter, run just above, has already reported its own change under
      ' "TransLineID". This call reports the check-box change separately under its own name.
      PropertyModified(Of Boolean)("TransLineID_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nullable fields are hidden in View mode only when they have no value, so an
            ' all-zero Guid that is present still shows.
            If Not TransLineID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransLineID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransLineID")
      If ToolTip = "" Then ToolTip = "Enter TransLineID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' The formatted text is worked out on each read. The TransDate setter raises it alongside
  ''' TransDate whenever the value actually changes.
  ''' </summary>
  Public ReadOnly Property TransDate_Formatted As String
    Get
      ' FormattedValue starts empty. It is filled either by the override or by the fixed pattern
      ' of a two-digit day, an abbreviated month name and a two-digit year.
      Dim FormattedValue As String = ""
      ' Dates are formatted with the UI culture, so month names follow the user's display
      ' language. The currency fields use the current culture instead.
      If Not UserGetFormattedValue("TransDate", FormattedValue) Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' TransDate is a plain Date, not nullable. It therefore has no check box and uses Date.MinValue
  ''' as its empty marker.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "TransDate")>
  Public Property TransDate As Date
    Get
      If isDesignMode Then
        ' The design date is produced by CDate, which parses the text by the rules of the current
        ' culture.
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TransDate
      Else
        ' Date.MinValue stands for "no model". TransDate_Visible treats it as empty in View
        ' mode.
        Return Date.MinValue
      End If
    End Get
    Set(value As Date)
      Dim OldValue As Date = ItemModel.TransDate
      ' The raw and the formatted notices are both sent only on a real change. A binding to
      ' TransDate_Formatted therefore refreshes whenever TransDate does.
      If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
        RaisePropertyChanged("TransDate")
        RaisePropertyChanged("TransDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' TransDate is outside the recalculation lists, so only the base handling runs.
      PropertyModified(Of Date)("TransDate", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransDate_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("TransDate", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Only Date.MinValue counts as an empty date. Any real date keeps the field visible.
            If TransDate = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransDate_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransDate")
      If ToolTip = "" Then ToolTip = "Enter TransDate"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' ServiceType follows the same nullable pattern as TransLineID: a value-or-Nothing getter, a
  ''' check box derived from HasValue, and a View-mode test on presence.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "ServiceType")>
  Public Property ServiceType As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ServiceType.HasValue Then Return ItemModel.ServiceType Else Return Nothing
      Else
        ' Without a model the result is Nothing. That unticks the check box and hides the field in
        ' View mode.
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.ServiceType
      If ChangePropertyValue(Of Guid?)(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("ServiceType", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ServiceType_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("ServiceType", Dsc) Then Dsc = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      Return Dsc
    End Get
  End Property
  Public Property ServiceType_IsChecked As Boolean
    Get
      ' The check box reads the live property, so it follows changes made through the ServiceType
      ' setter as well as through the box.
      Return ServiceType.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ServiceType.HasValue
      If Not value Then
        ServiceType = Nothing
      Else
        ServiceType = Nothing
      End If
      RaisePropertyChanged("ServiceType_IsChecked")
      ' ServiceType_Visible is re-raised because, in View mode, it hides the field once the value
      ' is gone.
      RaisePropertyChanged("ServiceType_Visible")
      PropertyModified(Of Boolean)("ServiceType_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not ServiceType.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ServiceType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("ServiceType")
      If ToolTip = "" Then ToolTip = "Enter ServiceType"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Cost_Formatted is recomputed on each read. The Cost setter announces it only when the stored
  ''' amount changes.
  ''' </summary>
  Public ReadOnly Property Cost_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' "{0:c}" uses the thread's current culture for the currency symbol and decimals. The
      ' other _Formatted amounts do the same.
      If Not UserGetFormattedValue("Cost", FormattedValue) Then FormattedValue = String.Format("{0:c}", Cost)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' Cost is one of the six terms added into GoodsValue when UseAs is CreditEntry. It is added with
  ''' its stored sign, like the reductions.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Cost")>
  Public Property Cost As Decimal
    Get
      If isDesignMode Then
        ' The design value 1 is non-zero. It keeps the amount visible under the designer's
        ' View-mode check and gives the formatted property something to show.
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Cost
      Else
        ' With no model the amount reads as 0. That hides it in View mode and adds nothing to the
        ' GoodsValue sum.
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.Cost
      If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
        RaisePropertyChanged("Cost")
        RaisePropertyChanged("Cost_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' In CreditEntry mode this call recalculates GoodsValue from Cost and the five reduction
      ' amounts.
      PropertyModified(Of Decimal)("Cost", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Cost_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Cost", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Cost", "Cost")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Decimal amounts of exactly 0 count as empty in View mode. Negative amounts are
            ' shown.
            If Cost = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Cost_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Cost")
      If ToolTip = "" Then ToolTip = "Enter Cost"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Bursary1 is paired by name with Bursary1Amt and BursaryDsc1. Each of the three is stored,
  ''' checked and shown on its own, and setting one leaves the others untouched.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Bursary1")>
  Public Property Bursary1 As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Bursary1.HasValue Then Return ItemModel.Bursary1 Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.Bursary1
      If ChangePropertyValue(Of Guid?)(ItemModel.Bursary1, value, "Bursary1") Then RaisePropertyChanged("Bursary1")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("Bursary1", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Bursary1_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Bursary1", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
      Return Dsc
    End Get
  End Property
  Public Property Bursary1_IsChecked As Boolean
    Get
      ' The box is checked exactly when a value is present, whatever that value is.
      Return Bursary1.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = Bursary1.HasValue
      If Not value Then
        Bursary1 = Nothing
      Else
        Bursary1 = Nothing
      End If
      RaisePropertyChanged("Bursary1_IsChecked")
      RaisePropertyChanged("Bursary1_Visible")
      PropertyModified(Of Boolean)("Bursary1_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Bursary1.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Bursary1_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Bursary1")
      If ToolTip = "" Then ToolTip = "Enter Bursary1"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' The amount is formatted with the current culture's currency pattern. A negative reduction
  ''' therefore appears in that culture's negative currency format, for example with brackets or a
  ''' minus sign.
  ''' </summary>
  Public ReadOnly Property Bursary1Amt_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("Bursary1Amt", FormattedValue) Then FormattedValue = String.Format("{0:c}", Bursary1Amt)
      Return FormattedValue
    End Get
  End Property
  <VSEditor("vw_DebtorsLedger", "Bursary1Amt")>
  Public Property Bursary1Amt As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Bursary1Amt
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.Bursary1Amt
      ' The amount and its formatted text are announced together, and only when the amount really
      ' changes.
      If ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
        RaisePropertyChanged("Bursary1Amt")
        RaisePropertyChanged("Bursary1Amt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Bursary1Amt is one of the six terms of the GoodsValue sum in CreditEntry mode.
      PropertyModified(Of Decimal)("Bursary1Amt", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Bursary1Amt_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Bursary1Amt", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A bursary amount of exactly 0 hides the field in View mode. A negative amount, the
            ' form in which a reduction lowers GoodsValue, stays visible.
            If Bursary1Amt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Bursary1Amt_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Bursary1Amt")
      If ToolTip = "" Then ToolTip = "Enter Bursary1Amt"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 50 travels on the attribute only. The setter stores whatever non-Nothing text it is
  ''' given.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "BursaryDsc1", MaxLength:=50)>
  Public Property BursaryDsc1 As String
    Get
      If isDesignMode Then
        Return "(BursaryDsc1 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.BursaryDsc1
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing from the binding is dropped silently. The old description stays in the model,
      ' and no change is reported or marked.
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.BursaryDsc1
        If ChangePropertyValue(Of String)(ItemModel.BursaryDsc1, value, "BursaryDsc1") Then RaisePropertyChanged("BursaryDsc1")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("BursaryDsc1", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property BursaryDsc1_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("BursaryDsc1", Dsc) Then Dsc = EnsembleViewModel.GetTextString("BursaryDsc1", "Bursary Dsc 1")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property BursaryDsc1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BursaryDsc1")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Both an empty string and Nothing hide the description in View mode, because of how
            ' VB compares Nothing with "".
            If BursaryDsc1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BursaryDsc1_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("BursaryDsc1")
      If ToolTip = "" Then ToolTip = "Enter BursaryDsc1"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Bursary2 works exactly like Bursary1 and is stored separately. Nothing in this class compares
  ''' the two or keeps them distinct.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Bursary2")>
  Public Property Bursary2 As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Bursary2.HasValue Then Return ItemModel.Bursary2 Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.Bursary2
      If ChangePropertyValue(Of Guid?)(ItemModel.Bursary2, value, "Bursary2") Then RaisePropertyChanged("Bursary2")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("Bursary2", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Bursary2_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Bursary2", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
      Return Dsc
    End Get
  End Property
  Public Property Bursary2_IsChecked As Boolean
    Get
      Return Bursary2.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = Bursary2.HasValue
      If Not value Then
        Bursary2 = Nothing
      Else
        Bursary2 = Nothing
      End If
      RaisePropertyChanged("Bursary2_IsChecked")
      RaisePropertyChanged("Bursary2_Visible")
      PropertyModified(Of Boolean)("Bursary2_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Bursary2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Bursary2.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Bursary2_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Bursary2")
      If ToolTip = "" Then ToolTip = "Enter Bursary2"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Bursary2Amt_Formatted uses the same current-culture currency format as the other amount texts.
  ''' </summary>
  Public ReadOnly Property Bursary2Amt_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("Bursary2Amt", FormattedValue) Then FormattedValue = String.Format("{0:c}", Bursary2Amt)
      Return FormattedValue
    End Get
  End Property
  <VSEditor("vw_DebtorsLedger", "Bursary2Amt")>
  Public Property Bursary2Amt As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Bursary2Amt
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.Bursary2Amt
      ' Bursary2Amt enters the GoodsValue sum with its stored sign, the same as Bursary1Amt.
      If ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
        RaisePropertyChanged("Bursary2Amt")
        RaisePropertyChanged("Bursary2Amt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Bursary2Amt is one of the six terms of the GoodsValue sum in CreditEntry mode.
      PropertyModified(Of Decimal)("Bursary2Amt", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Bursary2Amt_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Bursary2Amt", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Bursary2Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Bursary2Amt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Bursary2Amt_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Bursary2Amt")
      If ToolTip = "" Then ToolTip = "Enter Bursary2Amt"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' BursaryDsc2 carries the same MaxLength of 50 and the same Nothing-is-ignored rule as
  ''' BursaryDsc1.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "BursaryDsc2", MaxLength:=50)>
  Public Property BursaryDsc2 As String
    Get
      If isDesignMode Then
        Return "(BursaryDsc2 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.BursaryDsc2
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.BursaryDsc2
        If ChangePropertyValue(Of String)(ItemModel.BursaryDsc2, value, "BursaryDsc2") Then RaisePropertyChanged("BursaryDsc2")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("BursaryDsc2", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property BursaryDsc2_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("BursaryDsc2", Dsc) Then Dsc = EnsembleViewModel.GetTextString("BursaryDsc2", "Bursary Dsc 2")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property BursaryDsc2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BursaryDsc2")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If BursaryDsc2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BursaryDsc2_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("BursaryDsc2")
      If ToolTip = "" Then ToolTip = "Enter BursaryDsc2"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Remission is a nullable reference with its own check box. Its amount and description live in
  ''' RemissionAmt and RemissionDsc.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Remission")>
  Public Property Remission As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Remission.HasValue Then Return ItemModel.Remission Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.Remission
      If ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then RaisePropertyChanged("Remission")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("Remission", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Remission_Label As String
    Get
      Dim Dsc As String = ""
      ' Remission and RemissionDsc share the fallback label text "Remission". They are looked up
      ' under different keys, so a language entry can tell them apart.
      If Not UserGetLabelDsc("Remission", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Remission", "Remission")
      Return Dsc
    End Get
  End Property
  Public Property Remission_IsChecked As Boolean
    Get
      Return Remission.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = Remission.HasValue
      If Not value Then
        Remission = Nothing
      Else
        Remission = Nothing
      End If
      RaisePropertyChanged("Remission_IsChecked")
      RaisePropertyChanged("Remission_Visible")
      PropertyModified(Of Boolean)("Remission_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Remission_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Remission.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Remission_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Remission")
      If ToolTip = "" Then ToolTip = "Enter Remission"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' RemissionAmt_Formatted is announced by the RemissionAmt setter only when the amount changes.
  ''' </summary>
  Public ReadOnly Property RemissionAmt_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("RemissionAmt", FormattedValue) Then FormattedValue = String.Format("{0:c}", RemissionAmt)
      Return FormattedValue
    End Get
  End Property
  <VSEditor("vw_DebtorsLedger", "RemissionAmt")>
  Public Property RemissionAmt As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.RemissionAmt
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.RemissionAmt
      If ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, value, "RemissionAmt") Then
        RaisePropertyChanged("RemissionAmt")
        RaisePropertyChanged("RemissionAmt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' RemissionAmt is one of the six terms of the GoodsValue sum in CreditEntry mode.
      PropertyModified(Of Decimal)("RemissionAmt", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property RemissionAmt_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("RemissionAmt", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property RemissionAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RemissionAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If RemissionAmt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property RemissionAmt_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("RemissionAmt")
      If ToolTip = "" Then ToolTip = "Enter RemissionAmt"
      Return ToolTip
    End Get
  End Property

  <VSEditor("vw_DebtorsLedger", "RemissionDsc", MaxLength:=50)>
  Public Property RemissionDsc As String
    Get
      If isDesignMode Then
        Return "(RemissionDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.RemissionDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.RemissionDsc
        If ChangePropertyValue(Of String)(ItemModel.RemissionDsc, value, "RemissionDsc") Then RaisePropertyChanged("RemissionDsc")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("RemissionDsc", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property RemissionDsc_Label As String
    Get
      Dim Dsc As String = ""
      ' The fallback text is the same "Remission" as Remission_Label uses. Without a language
      ' entry, the reference and the description carry identical labels.
      If Not UserGetLabelDsc("RemissionDsc", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RemissionDsc", "Remission")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property RemissionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RemissionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If RemissionDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property RemissionDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("RemissionDsc")
      If ToolTip = "" Then ToolTip = "Enter RemissionDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' DiscountCodeID is nullable. Clearing it through the check box does not change DiscountCodeAmt
  ''' or DiscountCodeDsc.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "DiscountCodeID")>
  Public Property DiscountCodeID As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.DiscountCodeID.HasValue Then Return ItemModel.DiscountCodeID Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.DiscountCodeID
      If ChangePropertyValue(Of Guid?)(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then RaisePropertyChanged("DiscountCodeID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("DiscountCodeID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property DiscountCodeID_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("DiscountCodeID", Dsc) Then Dsc = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
      Return Dsc
    End Get
  End Property
  Public Property DiscountCodeID_IsChecked As Boolean
    Get
      Return DiscountCodeID.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = DiscountCodeID.HasValue
      If Not value Then
        DiscountCodeID = Nothing
      Else
        DiscountCodeID = Nothing
      End If
      RaisePropertyChanged("DiscountCodeID_IsChecked")
      RaisePropertyChanged("DiscountCodeID_Visible")
      PropertyModified(Of Boolean)("DiscountCodeID_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property DiscountCodeID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountCodeID")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not DiscountCodeID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("DiscountCodeID")
      If ToolTip = "" Then ToolTip = "Enter DiscountCodeID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' DiscountCodeAmt_Formatted uses the current culture's currency format, like the other amount
  ''' texts.
  ''' </summary>
  Public ReadOnly Property DiscountCodeAmt_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("DiscountCodeAmt", FormattedValue) Then FormattedValue = String.Format("{0:c}", DiscountCodeAmt)
      Return FormattedValue
    End Get
  End Property
  <VSEditor("vw_DebtorsLedger", "DiscountCodeAmt")>
  Public Property DiscountCodeAmt As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DiscountCodeAmt
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.DiscountCodeAmt
      If ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
        RaisePropertyChanged("DiscountCodeAmt")
        RaisePropertyChanged("DiscountCodeAmt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' DiscountCodeAmt is one of the six terms of the GoodsValue sum in CreditEntry mode.
      PropertyModified(Of Decimal)("DiscountCodeAmt", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property DiscountCodeAmt_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("DiscountCodeAmt", Dsc) Then Dsc = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountCodeAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If DiscountCodeAmt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property DiscountCodeAmt_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("DiscountCodeAmt")
      If ToolTip = "" Then ToolTip = "Enter DiscountCodeAmt"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 255 is carried on the attribute only. The setter does not shorten longer text.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "DiscountCodeDsc", MaxLength:=255)>
  Public Property DiscountCodeDsc As String
    Get
      If isDesignMode Then
        Return "(DiscountCodeDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DiscountCodeDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.DiscountCodeDsc
        If ChangePropertyValue(Of String)(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") Then RaisePropertyChanged("DiscountCodeDsc")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("DiscountCodeDsc", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property DiscountCodeDsc_Label As String
    Get
      Dim Dsc As String = ""
      ' The fallback label is "Discount Code", not the property name, so without a language entry
      ' it reads the same as a label for the code itself.
      If Not UserGetLabelDsc("DiscountCodeDsc", Dsc) Then Dsc = EnsembleViewModel.GetTextString("DiscountCodeDsc", "Discount Code")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If DiscountCodeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property DiscountCodeDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("DiscountCodeDsc")
      If ToolTip = "" Then ToolTip = "Enter DiscountCodeDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' DiscountDsc is a separate text from DiscountCodeDsc, with the same MaxLength of 255 and the
  ''' same Nothing-is-ignored setter.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "DiscountDsc", MaxLength:=255)>
  Public Property DiscountDsc As String
    Get
      If isDesignMode Then
        Return "(DiscountDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DiscountDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.DiscountDsc
        If ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then RaisePropertyChanged("DiscountDsc")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("DiscountDsc", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property DiscountDsc_Label As String
    Get
      Dim Dsc As String = ""
      ' The fallback text "Discount" is also the fallback for Discount_Label. Only the lookup keys
      ' differ.
      If Not UserGetLabelDsc("DiscountDsc", Dsc) Then Dsc = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property DiscountDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If DiscountDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property DiscountDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("DiscountDsc")
      If ToolTip = "" Then ToolTip = "Enter DiscountDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Discount_Formatted is recomputed on each read from the Discount getter.
  ''' </summary>
  Public ReadOnly Property Discount_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("Discount", FormattedValue) Then FormattedValue = String.Format("{0:c}", Discount)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' Discount is the sixth term of the GoodsValue sum and, like the others, is added with its
  ''' stored sign.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Discount")>
  Public Property Discount As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Discount
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.Discount
      If ChangePropertyValue(Of Decimal)(ItemModel.Discount, value, "Discount") Then
        RaisePropertyChanged("Discount")
        RaisePropertyChanged("Discount_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Discount is one of the six terms of the GoodsValue sum in CreditEntry mode.
      PropertyModified(Of Decimal)("Discount", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Discount_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Discount", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Discount", "Discount")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Discount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Discount = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Discount_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Discount")
      If ToolTip = "" Then ToolTip = "Enter Discount"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' GoodsValue_Formatted is announced by the GoodsValue setter on change, including when the
  ''' change comes from the sum computed in PropertyModified.
  ''' </summary>
  Public ReadOnly Property GoodsValue_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("GoodsValue", FormattedValue) Then FormattedValue = String.Format("{0:c}", GoodsValue)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' GoodsValue can be typed in directly as well as computed. In CreditEntry mode a typed value
  ''' still drives the VAT and total recalculation, and the next change to any of the six amounts
  ''' overwrites it with their sum.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "GoodsValue")>
  Public Property GoodsValue As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.GoodsValue
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.GoodsValue
      ' In CreditEntry mode the sum computed in PropertyModified arrives through this setter. Its
      ' notices reach the screen by the same path as a typed value.
      If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
        RaisePropertyChanged("GoodsValue")
        RaisePropertyChanged("GoodsValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' In CreditEntry mode this call recalculates VATValue, TransValue and RequestedValue, and
      ' notifies the posting view, on every assignment.
      PropertyModified(Of Decimal)("GoodsValue", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property GoodsValue_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("GoodsValue", Dsc) Then Dsc = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A GoodsValue of exactly 0, for example when the reductions cancel the cost, hides
            ' the field in View mode.
            If GoodsValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property GoodsValue_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("GoodsValue")
      If ToolTip = "" Then ToolTip = "Enter GoodsValue"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' VATCode is stored next to VATRate, but nothing in this class derives a rate from the code. The
  ''' rate has to be set on its own.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "VATCode")>
  Public Property VATCode As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.VATCode.HasValue Then Return ItemModel.VATCode Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.VATCode
      If ChangePropertyValue(Of Guid?)(ItemModel.VATCode, value, "VATCode") Then RaisePropertyChanged("VATCode")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("VATCode", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property VATCode_Label As String
    Get
      Dim Dsc As String = ""
      ' The fallback label is the property name without a space, "VATCode", unlike most other
      ' fields.
      If Not UserGetLabelDsc("VATCode", Dsc) Then Dsc = EnsembleViewModel.GetTextString("VATCode", "VATCode")
      Return Dsc
    End Get
  End Property
  Public Property VATCode_IsChecked As Boolean
    Get
      Return VATCode.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = VATCode.HasValue
      If Not value Then
        VATCode = Nothing
      Else
        VATCode = Nothing
      End If
      RaisePropertyChanged("VATCode_IsChecked")
      RaisePropertyChanged("VATCode_Visible")
      PropertyModified(Of Boolean)("VATCode_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not VATCode.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATCode_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("VATCode")
      If ToolTip = "" Then ToolTip = "Enter VATCode"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' VATRate is a Single, and the GoodsValue recalculation converts it to Decimal before use.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "VATRate")>
  Public Property VATRate As Single
    Get
      If isDesignMode Then
        Return 1.0F
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VATRate
      Else
        Return 0.0F
      End If
    End Get
    Set(value As Single)
      Dim OldValue As Single = ItemModel.VATRate
      If ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate") Then RaisePropertyChanged("VATRate")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' A new rate alone does not recalculate VAT. It takes effect the next time GoodsValue is
      ' assigned in CreditEntry mode.
      PropertyModified(Of Single)("VATRate", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property VATRate_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("VATRate", Dsc) Then Dsc = EnsembleViewModel.GetTextString("VATRate", "VATRate")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VATRate is a Single, so the zero test is a floating-point comparison with 0.
            If VATRate = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATRate_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("VATRate")
      If ToolTip = "" Then ToolTip = "Enter VATRate"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' VATValue_Formatted uses the current culture's currency format, like the other amount texts.
  ''' </summary>
  Public ReadOnly Property VATValue_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("VATValue", FormattedValue) Then FormattedValue = String.Format("{0:c}", VATValue)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' In CreditEntry mode VATValue is overwritten from GoodsValue and VATRate each time GoodsValue
  ''' is assigned. A typed VATValue lasts only until then.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "VATValue")>
  Public Property VATValue As Decimal
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VATValue
      Else
        Return 0D
      End If
    End Get
    Set(value As Decimal)
      Dim OldValue As Decimal = ItemModel.VATValue
      If ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
        RaisePropertyChanged("VATValue")
        RaisePropertyChanged("VATValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Assigning VATValue directly does not update TransValue or RequestedValue. Only a
      ' GoodsValue change recomputes them.
      PropertyModified(Of Decimal)("VATValue", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property VATValue_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("VATValue", Dsc) Then Dsc = EnsembleViewModel.GetTextString("VATValue", "VATValue")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If VATValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATValue_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("VATValue")
      If ToolTip = "" Then ToolTip = "Enter VATValue"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property TransValue_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("TransValue", FormattedValue) Then FormattedValue = String.Format("{0:c}", TransValue)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' TransValue is nullable and has no view name on its attribute. It can be absent, zero, positive
  ''' or negative, and its sign picks between the debit and credit columns.
  ''' </summary>
  <VSEditor("", "TransValue")>
  Public Property TransValue As Decimal?
    Get
      If isDesignMode Then
        ' The design value 1 becomes a present, positive nullable, so the designer shows it in the
        ' debit column.
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.TransValue.HasValue Then Return ItemModel.TransValue Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Decimal?)
      Dim OldValue As Decimal? = ItemModel.TransValue
      If ChangePropertyValue(Of Decimal?)(ItemModel.TransValue, value, "TransValue") Then
        RaisePropertyChanged("TransValue")
        RaisePropertyChanged("TransValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' TransValue is not in the recalculation lists, so assigning it from PropertyModified ends
      ' the chain there.
      PropertyModified(Of Decimal?)("TransValue", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransValue_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("TransValue", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      Return Dsc
    End Get
  End Property
  Public Property TransValue_IsChecked As Boolean
    Get
      ' The box is checked whenever an amount is present, so a present 0 still counts as checked.
      Return TransValue.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = TransValue.HasValue
      If Not value Then
        ' Unchecking clears the value. Checking leaves it as it is, so a value of Nothing stays
        ' Nothing until an amount is entered.
        TransValue = Nothing
      End If
      RaisePropertyChanged("TransValue_IsChecked")
      RaisePropertyChanged("TransValue_Visible")
      PropertyModified(Of Boolean)("TransValue_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The override of UserCodeCheckVisibility always returns SetTrue or SetFalse for
            ' this field, based on Status. A TransValue of Nothing makes this comparison
            ' Nothing, which also leads to True.
            If TransValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransValue_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransValue")
      If ToolTip = "" Then ToolTip = "Enter TransValue"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property RequestedValue_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("RequestedValue", FormattedValue) Then FormattedValue = String.Format("{0:c}", RequestedValue)
      Return FormattedValue
    End Get
  End Property
  ''' <summary>
  ''' RequestedValue is nullable and, like TransValue, outside the recalculation lists, so writing
  ''' it never starts another recalculation.
  ''' </summary>
  <VSEditor("", "RequestedValue")>
  Public Property RequestedValue As Decimal?
    Get
      If isDesignMode Then
        Return 1D
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.RequestedValue.HasValue Then Return ItemModel.RequestedValue Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Decimal?)
      Dim OldValue As Decimal? = ItemModel.RequestedValue
      If ChangePropertyValue(Of Decimal?)(ItemModel.RequestedValue, value, "RequestedValue") Then
        RaisePropertyChanged("RequestedValue")
        RaisePropertyChanged("RequestedValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Decimal?)("RequestedValue", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property RequestedValue_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("RequestedValue", Dsc) Then Dsc = EnsembleViewModel.GetTextString("RequestedValue", "Requested Value")
      Return Dsc
    End Get
  End Property
  Public Property RequestedValue_IsChecked As Boolean
    Get
      ' The box reads presence, so a RequestedValue of 0 written by the recalculation counts as
      ' checked.
      Return RequestedValue.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = RequestedValue.HasValue
      If Not value Then
        ' Unchecking clears the requested amount. Checking leaves it unchanged.
        RequestedValue = Nothing
      End If
      RaisePropertyChanged("RequestedValue_IsChecked")
      RaisePropertyChanged("RequestedValue_Visible")
      PropertyModified(Of Boolean)("RequestedValue_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property RequestedValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestedValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with TransValue, the override decides visibility from Status before this empty
            ' check is reached.
            If RequestedValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property RequestedValue_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("RequestedValue")
      If ToolTip = "" Then ToolTip = "Enter RequestedValue"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Status is a one-character code. StatusDsc reads it together with TransType, and the visibility
  ''' override and the recalculation both compare it with "P".
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Status", MaxLength:=1)>
  Public Property Status As String
    Get
      If isDesignMode Then
        Return "(Status Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Status
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Status
        ' The notice is raised for Status only. StatusDsc, TransValue_Visible and
        ' RequestedValue_Visible depend on Status but are not raised by this setter.
        If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then RaisePropertyChanged("Status")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' Status "P" drives the TransValue and RequestedValue visibility override and the
        ' zeroing of TransValue. Changing Status does not recalculate TransValue by itself; that
        ' happens on the next GoodsValue change in CreditEntry mode.
        PropertyModified(Of String)("Status", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Status_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Status", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Status", "Status")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Status_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Status")
      If ToolTip = "" Then ToolTip = "Enter Status"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' StatusDetail has an empty view name and a MaxLength of 15. Nothing in this class reads it
  ''' besides its own label, visibility and tooltip.
  ''' </summary>
  <VSEditor("", "StatusDetail", MaxLength:=15)>
  Public Property StatusDetail As String
    Get
      If isDesignMode Then
        Return "(StatusDetail Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.StatusDetail
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.StatusDetail
        If ChangePropertyValue(Of String)(ItemModel.StatusDetail, value, "StatusDetail") Then RaisePropertyChanged("StatusDetail")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("StatusDetail", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property StatusDetail_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("StatusDetail", Dsc) Then Dsc = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property StatusDetail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StatusDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If StatusDetail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property StatusDetail_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("StatusDetail")
      If ToolTip = "" Then ToolTip = "Enter StatusDetail"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Narrative1 has a MaxLength of 256 carried on the attribute. Its label is decided in
  ''' UserGetLabelDsc from TransType rather than by the fallback text below.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "Narrative1", MaxLength:=256)>
  Public Property Narrative1 As String
    Get
      If isDesignMode Then
        Return "(Narrative1 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Narrative1
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Narrative1
        If ChangePropertyValue(Of String)(ItemModel.Narrative1, value, "Narrative1") Then RaisePropertyChanged("Narrative1")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Narrative1", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Narrative1_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Narrative1", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Narrative1", "Narrative 1")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Narrative1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Narrative1")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Narrative1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Narrative1_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Narrative1")
      If ToolTip = "" Then ToolTip = "Enter Narrative1"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Narrative2 has an empty view name and a MaxLength of only 1, and it follows the same
  ''' Nothing-is-ignored setter rule.
  ''' </summary>
  <VSEditor("", "Narrative2", MaxLength:=1)>
  Public Property Narrative2 As String
    Get
      If isDesignMode Then
        Return "(Narrative2 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Narrative2
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Narrative2
        If ChangePropertyValue(Of String)(ItemModel.Narrative2, value, "Narrative2") Then RaisePropertyChanged("Narrative2")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Narrative2", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Narrative2_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Narrative2", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Narrative2", "Narrative 2")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Narrative2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Narrative2")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Narrative2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Narrative2_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Narrative2")
      If ToolTip = "" Then ToolTip = "Enter Narrative2"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' TransNo is the first half of TransNoLineNo. For types other than 110 and 120 it is the whole
  ''' of that text.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "TransNo")>
  Public Property TransNo As Integer
    Get
      If isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TransNo
      Else
        Return 0
      End If
    End Get
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.TransNo
      ' TransNoLineNo is built from this value but is not re-raised when it changes.
      If ChangePropertyValue(Of Integer)(ItemModel.TransNo, value, "TransNo") Then RaisePropertyChanged("TransNo")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Integer)("TransNo", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransNo_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("TransNo", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A TransNo of 0 counts as empty in View mode. TransNoLineNo still renders it as
            ' "0".
            If TransNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransNo_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransNo")
      If ToolTip = "" Then ToolTip = "Enter TransNo"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' TransLineNo appears on screen through TransNoLineNo only for TransType 110 and 120.
  ''' </summary>
  <VSEditor("", "TransLineNo")>
  Public Property TransLineNo As Integer
    Get
      If isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TransLineNo
      Else
        Return 0
      End If
    End Get
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.TransLineNo
      If ChangePropertyValue(Of Integer)(ItemModel.TransLineNo, value, "TransLineNo") Then RaisePropertyChanged("TransLineNo")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Integer)("TransLineNo", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property TransLineNo_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("TransLineNo", Dsc) Then Dsc = EnsembleViewModel.GetTextString("TransLineNo", "Trans Line No")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property TransLineNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransLineNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A line number of 0 hides this field in View mode, even though TransNoLineNo may
            ' still show it after the slash.
            If TransLineNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property TransLineNo_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("TransLineNo")
      If ToolTip = "" Then ToolTip = "Enter TransLineNo"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' PaidValue is an Integer with an empty view name. Amounts with fractions cannot be stored here,
  ''' so a paid value can only be held in whole units.
  ''' </summary>
  <VSEditor("", "PaidValue")>
  Public Property PaidValue As Integer
    Get
      If isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PaidValue
      Else
        Return 0
      End If
    End Get
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.PaidValue
      ' Balance_Formatted subtracts PaidValue, but it is not announced by this setter.
      If ChangePropertyValue(Of Integer)(ItemModel.PaidValue, value, "PaidValue") Then RaisePropertyChanged("PaidValue")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' PaidValue is an Integer. Balance_Formatted subtracts it from TransValue for TransType
      ' 110.
      PropertyModified(Of Integer)("PaidValue", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property PaidValue_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("PaidValue", Dsc) Then Dsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A PaidValue of 0 hides the field in View mode, while Balance_Formatted then shows
            ' the full TransValue for type 110.
            If PaidValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaidValue_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("PaidValue")
      If ToolTip = "" Then ToolTip = "Enter PaidValue"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' ParentInvoiceTransID is nullable, with a check box, and has an empty view name on its
  ''' attribute.
  ''' </summary>
  <VSEditor("", "ParentInvoiceTransID")>
  Public Property ParentInvoiceTransID As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ParentInvoiceTransID.HasValue Then Return ItemModel.ParentInvoiceTransID Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.ParentInvoiceTransID
      If ChangePropertyValue(Of Guid?)(ItemModel.ParentInvoiceTransID, value, "ParentInvoiceTransID") Then RaisePropertyChanged("ParentInvoiceTransID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("ParentInvoiceTransID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ParentInvoiceTransID_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("ParentInvoiceTransID", Dsc) Then Dsc = EnsembleViewModel.GetTextString("ParentInvoiceTransID", "Parent Invoice Trans ID")
      Return Dsc
    End Get
  End Property
  Public Property ParentInvoiceTransID_IsChecked As Boolean
    Get
      Return ParentInvoiceTransID.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ParentInvoiceTransID.HasValue
      If Not value Then
        ParentInvoiceTransID = Nothing
      Else
        ParentInvoiceTransID = Nothing
      End If
      RaisePropertyChanged("ParentInvoiceTransID_IsChecked")
      RaisePropertyChanged("ParentInvoiceTransID_Visible")
      PropertyModified(Of Boolean)("ParentInvoiceTransID_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ParentInvoiceTransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ParentInvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not ParentInvoiceTransID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ParentInvoiceTransID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("ParentInvoiceTransID")
      If ToolTip = "" Then ToolTip = "Enter ParentInvoiceTransID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' CreatedBy holds the key. The readable name comes from CreatedByName on the model, which is not
  ''' raised when this Guid changes.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "CreatedBy")>
  Public Property CreatedBy As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.CreatedBy.HasValue Then Return ItemModel.CreatedBy Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.CreatedBy
      If ChangePropertyValue(Of Guid?)(ItemModel.CreatedBy, value, "CreatedBy") Then RaisePropertyChanged("CreatedBy")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("CreatedBy", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property CreatedBy_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("CreatedBy", Dsc) Then Dsc = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
      Return Dsc
    End Get
  End Property
  Public Property CreatedBy_IsChecked As Boolean
    Get
      Return CreatedBy.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = CreatedBy.HasValue
      If Not value Then
        CreatedBy = Nothing
      Else
        CreatedBy = Nothing
      End If
      RaisePropertyChanged("CreatedBy_IsChecked")
      RaisePropertyChanged("CreatedBy_Visible")
      PropertyModified(Of Boolean)("CreatedBy_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property CreatedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not CreatedBy.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CreatedBy_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("CreatedBy")
      If ToolTip = "" Then ToolTip = "Enter CreatedBy"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' AuthorisedDate_Formatted reads through the nullable getter. When a value is present,
  ''' String.Format formats the underlying date.
  ''' </summary>
  Public ReadOnly Property AuthorisedDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("AuthorisedDate", FormattedValue) Then
        ' With no authorisation date, the formatted text is an empty string and not a formatted
        ' default date.
        If AuthorisedDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuthorisedDate)
      End If
      Return FormattedValue
    End Get
  End Property
  <VSEditor("vw_DebtorsLedger", "AuthorisedDate")>
  Public Property AuthorisedDate As Date?
    Get
      If isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AuthorisedDate.HasValue Then Return ItemModel.AuthorisedDate Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      Dim OldValue As Date? = ItemModel.AuthorisedDate
      If ChangePropertyValue(Of Date?)(ItemModel.AuthorisedDate, value, "AuthorisedDate") Then
        RaisePropertyChanged("AuthorisedDate")
        ' The formatted text is announced with the date, so clearing the date through the check
        ' box also blanks the formatted text on screen.
        RaisePropertyChanged("AuthorisedDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date?)("AuthorisedDate", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property AuthorisedDate_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("AuthorisedDate", Dsc) Then Dsc = EnsembleViewModel.GetTextString("AuthorisedDate", "Authorised Date")
      Return Dsc
    End Get
  End Property
  Public Property AuthorisedDate_IsChecked As Boolean
    Get
      Return AuthorisedDate.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = AuthorisedDate.HasValue
      If Not value Then
        AuthorisedDate = Nothing
      Else
        ' Checking the box stamps the local current date without a time part. Unchecking clears
        ' it.
        AuthorisedDate = Date.Now.Date
      End If
      RaisePropertyChanged("AuthorisedDate_IsChecked")
      RaisePropertyChanged("AuthorisedDate_Visible")
      PropertyModified(Of Boolean)("AuthorisedDate_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property AuthorisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuthorisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not AuthorisedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AuthorisedDate_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("AuthorisedDate")
      If ToolTip = "" Then ToolTip = "Enter AuthorisedDate"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' AuthorisedBy holds the key, and AuthorisedByName on the model supplies the name. Ticking the
  ''' check box does not fill this field.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "AuthorisedBy")>
  Public Property AuthorisedBy As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AuthorisedBy.HasValue Then Return ItemModel.AuthorisedBy Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.AuthorisedBy
      If ChangePropertyValue(Of Guid?)(ItemModel.AuthorisedBy, value, "AuthorisedBy") Then RaisePropertyChanged("AuthorisedBy")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("AuthorisedBy", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property AuthorisedBy_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("AuthorisedBy", Dsc) Then Dsc = EnsembleViewModel.GetTextString("AuthorisedBy", "Authorised By")
      Return Dsc
    End Get
  End Property
  Public Property AuthorisedBy_IsChecked As Boolean
    Get
      Return AuthorisedBy.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = AuthorisedBy.HasValue
      If Not value Then
        AuthorisedBy = Nothing
      Else
        AuthorisedBy = Nothing
      End If
      RaisePropertyChanged("AuthorisedBy_IsChecked")
      RaisePropertyChanged("AuthorisedBy_Visible")
      PropertyModified(Of Boolean)("AuthorisedBy_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property AuthorisedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuthorisedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not AuthorisedBy.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AuthorisedBy_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("AuthorisedBy")
      If ToolTip = "" Then ToolTip = "Enter AuthorisedBy"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' AdjReason allows up to 1000 characters by its attribute. The setter itself does not enforce
  ''' the limit.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "AdjReason", MaxLength:=1000)>
  Public Property AdjReason As String
    Get
      If isDesignMode Then
        Return "(AdjReason Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AdjReason
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.AdjReason
        If ChangePropertyValue(Of String)(ItemModel.AdjReason, value, "AdjReason") Then RaisePropertyChanged("AdjReason")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("AdjReason", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AdjReason_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("AdjReason", Dsc) Then Dsc = EnsembleViewModel.GetTextString("AdjReason", "Adj Reason")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property AdjReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdjReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If AdjReason = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AdjReason_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("AdjReason")
      If ToolTip = "" Then ToolTip = "Enter AdjReason"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' ReceiptType is an Integer with an empty view name. A value of 0 counts as empty in View mode.
  ''' </summary>
  <VSEditor("", "ReceiptType")>
  Public Property ReceiptType As Integer
    Get
      If isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ReceiptType
      Else
        Return 0
      End If
    End Get
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.ReceiptType
      If ChangePropertyValue(Of Integer)(ItemModel.ReceiptType, value, "ReceiptType") Then RaisePropertyChanged("ReceiptType")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Integer)("ReceiptType", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ReceiptType_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("ReceiptType", Dsc) Then Dsc = EnsembleViewModel.GetTextString("ReceiptType", "Receipt Type")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property ReceiptType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReceiptType")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ReceiptType = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ReceiptType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("ReceiptType")
      If ToolTip = "" Then ToolTip = "Enter ReceiptType"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' PaySlipNo is text, not a number, so leading zeros are kept. Its MaxLength of 16 is not
  ''' enforced by the setter.
  ''' </summary>
  <VSEditor("", "PaySlipNo", MaxLength:=16)>
  Public Property PaySlipNo As String
    Get
      If isDesignMode Then
        Return "(PaySlipNo Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PaySlipNo
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.PaySlipNo
        If ChangePropertyValue(Of String)(ItemModel.PaySlipNo, value, "PaySlipNo") Then RaisePropertyChanged("PaySlipNo")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("PaySlipNo", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PaySlipNo_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("PaySlipNo", Dsc) Then Dsc = EnsembleViewModel.GetTextString("PaySlipNo", "Pay Slip No")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property PaySlipNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaySlipNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PaySlipNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaySlipNo_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("PaySlipNo")
      If ToolTip = "" Then ToolTip = "Enter PaySlipNo"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' PaySlipDate_Formatted uses the UI culture and the same day-month-year pattern as the other
  ''' dates.
  ''' </summary>
  Public ReadOnly Property PaySlipDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("PaySlipDate", FormattedValue) Then
        ' With no pay slip date, the formatted text is empty.
        If PaySlipDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaySlipDate)
      End If
      Return FormattedValue
    End Get
  End Property
  <VSEditor("", "PaySlipDate")>
  Public Property PaySlipDate As Date?
    Get
      If isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.PaySlipDate.HasValue Then Return ItemModel.PaySlipDate Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      Dim OldValue As Date? = ItemModel.PaySlipDate
      If ChangePropertyValue(Of Date?)(ItemModel.PaySlipDate, value, "PaySlipDate") Then
        RaisePropertyChanged("PaySlipDate")
        RaisePropertyChanged("PaySlipDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date?)("PaySlipDate", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property PaySlipDate_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("PaySlipDate", Dsc) Then Dsc = EnsembleViewModel.GetTextString("PaySlipDate", "Pay Slip Date")
      Return Dsc
    End Get
  End Property
  Public Property PaySlipDate_IsChecked As Boolean
    Get
      Return PaySlipDate.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = PaySlipDate.HasValue
      If Not value Then
        PaySlipDate = Nothing
      Else
        ' Checking the box stamps the local current date without a time part. Unchecking clears
        ' it.
        PaySlipDate = Date.Now.Date
      End If
      RaisePropertyChanged("PaySlipDate_IsChecked")
      RaisePropertyChanged("PaySlipDate_Visible")
      PropertyModified(Of Boolean)("PaySlipDate_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property PaySlipDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaySlipDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PaySlipDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaySlipDate_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("PaySlipDate")
      If ToolTip = "" Then ToolTip = "Enter PaySlipDate"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Last4Digits is stored as text, so an empty string and Nothing both hide it in View mode.
  ''' </summary>
  <VSEditor("", "Last4Digits", MaxLength:=4)>
  Public Property Last4Digits As String
    Get
      If isDesignMode Then
        Return "(Last4Digits Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Last4Digits
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Last4Digits
        If ChangePropertyValue(Of String)(ItemModel.Last4Digits, value, "Last4Digits") Then RaisePropertyChanged("Last4Digits")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Last4Digits", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Last4Digits_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Last4Digits", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Last4Digits_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Last4Digits = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Last4Digits_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Last4Digits")
      If ToolTip = "" Then ToolTip = "Enter Last4Digits"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' CardType has a MaxLength of 50 on its attribute and the usual Nothing-is-ignored setter.
  ''' </summary>
  <VSEditor("", "CardType", MaxLength:=50)>
  Public Property CardType As String
    Get
      If isDesignMode Then
        Return "(CardType Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.CardType
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.CardType
        If ChangePropertyValue(Of String)(ItemModel.CardType, value, "CardType") Then RaisePropertyChanged("CardType")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("CardType", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property CardType_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("CardType", Dsc) Then Dsc = EnsembleViewModel.GetTextString("CardType", "Card Type")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property CardType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardType = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CardType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("CardType")
      If ToolTip = "" Then ToolTip = "Enter CardType"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Expires is a five-character string, not a date. It is never parsed or formatted, and it counts
  ''' as empty only when blank.
  ''' </summary>
  <VSEditor("", "Expires", MaxLength:=5)>
  Public Property Expires As String
    Get
      If isDesignMode Then
        Return "(Expires Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Expires
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.Expires
        If ChangePropertyValue(Of String)(ItemModel.Expires, value, "Expires") Then RaisePropertyChanged("Expires")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Expires", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Expires_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("Expires", Dsc) Then Dsc = EnsembleViewModel.GetTextString("Expires", "Expires")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property Expires_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Expires = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Expires_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Expires")
      If ToolTip = "" Then ToolTip = "Enter Expires"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' CardTransRef allows 100 characters by its attribute. Like the other texts, Nothing is ignored
  ''' on assignment.
  ''' </summary>
  <VSEditor("", "CardTransRef", MaxLength:=100)>
  Public Property CardTransRef As String
    Get
      If isDesignMode Then
        Return "(CardTransRef Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.CardTransRef
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.CardTransRef
        If ChangePropertyValue(Of String)(ItemModel.CardTransRef, value, "CardTransRef") Then RaisePropertyChanged("CardTransRef")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("CardTransRef", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property CardTransRef_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("CardTransRef", Dsc) Then Dsc = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property CardTransRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardTransRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CardTransRef_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("CardTransRef")
      If ToolTip = "" Then ToolTip = "Enter CardTransRef"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' LedgerCode is nullable with a check box. LedgerCodeDsc and LedgerCodeRef are separate texts
  ''' that this setter does not update.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "LedgerCode")>
  Public Property LedgerCode As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.LedgerCode.HasValue Then Return ItemModel.LedgerCode Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.LedgerCode
      If ChangePropertyValue(Of Guid?)(ItemModel.LedgerCode, value, "LedgerCode") Then RaisePropertyChanged("LedgerCode")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("LedgerCode", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property LedgerCode_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("LedgerCode", Dsc) Then Dsc = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
      Return Dsc
    End Get
  End Property
  Public Property LedgerCode_IsChecked As Boolean
    Get
      Return LedgerCode.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = LedgerCode.HasValue
      If Not value Then
        LedgerCode = Nothing
      Else
        LedgerCode = Nothing
      End If
      RaisePropertyChanged("LedgerCode_IsChecked")
      RaisePropertyChanged("LedgerCode_Visible")
      PropertyModified(Of Boolean)("LedgerCode_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not LedgerCode.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property LedgerCode_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("LedgerCode")
      If ToolTip = "" Then ToolTip = "Enter LedgerCode"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' LedgerCodeDsc is stored independently of LedgerCode, so the description can disagree with the
  ''' code.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "LedgerCodeDsc", MaxLength:=50)>
  Public Property LedgerCodeDsc As String
    Get
      If isDesignMode Then
        Return "(LedgerCodeDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.LedgerCodeDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.LedgerCodeDsc
        If ChangePropertyValue(Of String)(ItemModel.LedgerCodeDsc, value, "LedgerCodeDsc") Then RaisePropertyChanged("LedgerCodeDsc")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("LedgerCodeDsc", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property LedgerCodeDsc_Label As String
    Get
      Dim Dsc As String = ""
      ' The fallback text "Ledger Code" is the same as LedgerCode_Label's, so without a language
      ' entry both fields show the same label.
      If Not UserGetLabelDsc("LedgerCodeDsc", Dsc) Then Dsc = EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property LedgerCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If LedgerCodeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property LedgerCodeDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("LedgerCodeDsc")
      If ToolTip = "" Then ToolTip = "Enter LedgerCodeDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' LedgerCodeRef is a separate 50-character reference. It is not derived from LedgerCode in this
  ''' class.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "LedgerCodeRef", MaxLength:=50)>
  Public Property LedgerCodeRef As String
    Get
      If isDesignMode Then
        Return "(LedgerCodeRef Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.LedgerCodeRef
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.LedgerCodeRef
        If ChangePropertyValue(Of String)(ItemModel.LedgerCodeRef, value, "LedgerCodeRef") Then RaisePropertyChanged("LedgerCodeRef")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("LedgerCodeRef", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property LedgerCodeRef_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("LedgerCodeRef", Dsc) Then Dsc = EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property LedgerCodeRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If LedgerCodeRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property LedgerCodeRef_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("LedgerCodeRef")
      If ToolTip = "" Then ToolTip = "Enter LedgerCodeRef"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' SourceType is an Integer with an empty view name. It is set on its own and is not tied to
  ''' SourceID here.
  ''' </summary>
  <VSEditor("", "SourceType")>
  Public Property SourceType As Integer
    Get
      If isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SourceType
      Else
        Return 0
      End If
    End Get
    Set(value As Integer)
      Dim OldValue As Integer = ItemModel.SourceType
      If ChangePropertyValue(Of Integer)(ItemModel.SourceType, value, "SourceType") Then RaisePropertyChanged("SourceType")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Integer)("SourceType", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property SourceType_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("SourceType", Dsc) Then Dsc = EnsembleViewModel.GetTextString("SourceType", "Source Type")
      Return Dsc
    End Get
  End Property
  Public ReadOnly Property SourceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If SourceType = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("SourceType")
      If ToolTip = "" Then ToolTip = "Enter SourceType"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' SourceID is nullable with a check box. Clearing it leaves SourceType unchanged.
  ''' </summary>
  <VSEditor("vw_DebtorsLedger", "SourceID")>
  Public Property SourceID As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.SourceID.HasValue Then Return ItemModel.SourceID Else Return Nothing
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim OldValue As Guid? = ItemModel.SourceID
      If ChangePropertyValue(Of Guid?)(ItemModel.SourceID, value, "SourceID") Then RaisePropertyChanged("SourceID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("SourceID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property SourceID_Label As String
    Get
      Dim Dsc As String = ""
      If Not UserGetLabelDsc("SourceID", Dsc) Then Dsc = EnsembleViewModel.GetTextString("SourceID", "Source ID")
      Return Dsc
    End Get
  End Property
  Public Property SourceID_IsChecked As Boolean
    Get
      Return SourceID.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = SourceID.HasValue
      If Not value Then
        SourceID = Nothing
      Else
        SourceID = Nothing
      End If
      RaisePropertyChanged("SourceID_IsChecked")
      RaisePropertyChanged("SourceID_Visible")
      PropertyModified(Of Boolean)("SourceID_IsChecked", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.SetFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.SetTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not SourceID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("SourceID")
      If ToolTip = "" Then ToolTip = "Enter SourceID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' When the user override returns 0 or less, the default of 800 wide by 300 high is used. The
  ''' override is called twice when it returns a positive value.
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
  ''' The same rule as FormWidth applies: a positive override wins, otherwise 300 is used, and the
  ''' override is called a second time to produce the returned value.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 300
      End If
    End Get
  End Property

  ''' <summary>
  ''' This is Nothing when the item was built in design mode, because ParentCollection is never
  ''' assigned there.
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

  ''' <summary>
  ''' Like ParentRecordCardViewModel, this is Nothing for a design-mode item and otherwise whatever
  ''' the collection currently holds.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#Region "List Item Properties and Methods"
  ''' <summary>
  ''' View is 0 and is therefore the default for m_UseAs. Only CreditEntry turns on the amount
  ''' recalculation in PropertyModified.
  ''' </summary>
  Public Enum UseAsEnum
    ''' <summary>
    ''' In View mode the amount setters only record edits and never compute derived amounts.
    ''' </summary>
    View
    CreditEntry
  End Enum
  Private m_UseAs As UseAsEnum
  ''' <summary>
  ''' Switching UseAs to CreditEntry does not recompute existing amounts. The first recalculation
  ''' waits for the next amount or GoodsValue edit.
  ''' </summary>
  Property UseAs As UseAsEnum
    Get
      Return m_UseAs
    End Get
    Set(value As UseAsEnum)
      ' No property name is passed to ChangePropertyValue, so the change is announced explicitly
      ' on the next line.
      If ChangePropertyValue(Of UseAsEnum)(m_UseAs, value, "") Then
        RaisePropertyChanged("UseAs")
      End If
    End Set
  End Property
  ''' <summary>
  ''' TransTypeDsc and TransTypeAbbrv are looked up in DebtorsManager on each read and are not
  ''' stored on the model.
  ''' </summary>
  Public ReadOnly Property TransTypeDsc As String
    Get
      ' The second argument is True only for a positive TransValue. Zero and negative values
      ' pass False.
      Return DebtorsManager.TransTypeDsc(TransType, TransValue > 0)
    End Get
  End Property

  ''' <summary>
  ''' This looked-up abbreviation is separate from the stored TransTypeAbbr field. The two are not
  ''' kept in step in this class.
  ''' </summary>
  Public ReadOnly Property TransTypeAbbrv As String
    Get
      Return DebtorsManager.TransTypeAbbrv(TransType)
    End Get
  End Property

  Public ReadOnly Property DebitTransValue_Formatted As String
    Get
      ' Zero counts as a debit, so a zero value appears in the debit column and not the credit
      ' column. A TransValue of Nothing fails the comparison and shows nothing here.
      If TransValue >= 0 Then
        ' Reaching this line means the comparison gave True, so TransValue holds a value here.
        Return String.Format("{0:c}", TransValue)
      Else
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property CreditTransValue_Formatted As String
    Get
      ' The sign is flipped so the credit column shows a positive amount. Example: a TransValue
      ' of -25 is shown here as 25.00 in the current culture's currency format.
      If TransValue < 0 Then
        ' Negating a present nullable keeps it present, so the credit column always shows a
        ' formatted amount on this branch.
        Return String.Format("{0:c}", -TransValue)
      Else
        Return ""
      End If
    End Get
  End Property

  ''' <summary>
  ''' Only TransType 110 shows a balance; every other type shows zero in currency format.
  ''' PaidValue is an Integer, so only whole units are subtracted. Example: TransValue 150.50 and
  ''' PaidValue 100 give 50.50.
  ''' </summary>
  Public ReadOnly Property Balance_Formatted As String
    Get
      Select Case TransType
        Case 110
          ' With a TransValue of Nothing the subtraction gives Nothing, and String.Format
          ' renders that as an empty string.
          Return String.Format("{0:c}", TransValue - PaidValue)
        Case Else
          Return String.Format("{0:c}", 0)
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The status codes mean different things per TransType. "R" is Review for 110 but Rejected for
  ''' 120. Unlisted codes give "Normal" for 110 and an empty string for 120.
  ''' </summary>
  Public ReadOnly Property StatusDsc As String
    Get
      Select Case TransType
        Case 110
          Select Case [Status]
            Case "D"
              Return "Disputed"
            Case "R"
              Return "Review"
            ' Any other code, including Nothing or an empty string, is shown as "Normal" for type
            ' 110.
            Case Else
              Return "Normal"
          End Select
        Case 120
          Select Case [Status]
            Case "A"
              Return "Authorised"
            Case "P"
              Return "Pending"
            Case "R"
              Return "Rejected"
            Case "F"
              Return "Refund Required"
            Case Else
              Return ""
          End Select
        ' Types other than 110 and 120 get no status text, whatever their Status code.
        Case Else
          Return ""
      End Select
    End Get
  End Property

  Public ReadOnly Property CreatedByName As String
    Get
      ' Unlike the field getters, this reads ItemModel without a null check, so a model must be
      ' loaded first.
      Return ItemModel.CreatedByName
    End Get
  End Property

  Public ReadOnly Property AuthorisedByName As String
    Get
      ' This also needs a loaded ItemModel.
      Return ItemModel.AuthorisedByName
    End Get
  End Property

  ''' <summary>
  ''' When LoadInvoice finds this already set, it does no loading. Assigning it from outside
  ''' therefore replaces the invoice fetch.
  ''' </summary>
  Public Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection

  ''' <summary>
  ''' This is Nothing until LoadInvoice has created the collection. It also follows whatever the
  ''' collection's current item is.
  ''' </summary>
  Public ReadOnly Property DLInvoiceViewModel As DLInvoiceViewModel
    Get
      If DLInvoiceViewModelCollection Is Nothing Then Return Nothing
      Return DLInvoiceViewModelCollection.CurrentListViewModel
    End Get
  End Property

  ''' <summary>
  ''' Unlike the field labels, these two labels read Language.GetLanguageString directly and skip
  ''' the UserGetLabelDsc step.
  ''' </summary>
  Public ReadOnly Property InvoiceAmount_Label As String
    Get
      ' The key is the property name, through NameOf, so renaming this property changes which
      ' language entry is looked up.
      Return Language.GetLanguageString(NameOf(InvoiceAmount_Label), "Invoice Amount")
    End Get
  End Property

  Public ReadOnly Property CreditValue_Label As String
    Get
      ' The key here is the literal "CreditValue", not this property's name, so renaming the
      ' property does not change it.
      Return Language.GetLanguageString("CreditValue", "Adj Amount")
    End Get
  End Property
  Public ReadOnly Property TransNoLineNo As String
    Get
      ' Types 110 and 120 show the line number as well, for example 12/3. All other types show
      ' only the transaction number.
      If TransType = TransTypeEnum.DebtorLedgerInvoice Or TransType = TransTypeEnum.DebtorLedgerAdjustment Then
        Return TransNo & "/" & TransLineNo
      Else
        ' With no model TransType reads 0, so this branch applies and the text is "0".
        Return CStr(TransNo)
      End If
    End Get
  End Property

  ''' <summary>
  ''' These two results take precedence over the View-mode empty checks in TransValue_Visible and
  ''' RequestedValue_Visible. For these two fields, visibility depends only on Status.
  ''' </summary>
  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      Case NameOf(TransValue)
        ' While Status is "P" the credit recalculation forces TransValue to 0, so the amount
        ' shown is the requested value instead. A Status of Nothing is not "P", so TransValue is
        ' shown.
        If Status = "P" Then Return TortenixCoreEnums.CheckVisibilityEnum.SetFalse Else Return TortenixCoreEnums.CheckVisibilityEnum.SetTrue
      Case NameOf(RequestedValue)
        ' This is the exact opposite of the TransValue rule, so exactly one of the two amounts
        ' is visible at any time.
        If Status = "P" Then Return TortenixCoreEnums.CheckVisibilityEnum.SetTrue Else Return TortenixCoreEnums.CheckVisibilityEnum.SetFalse
      Case Else
        ' All other fields fall through to the base rule, and the _Visible getters treat its
        ' NotSet result with their own empty checks.
        Return MyBase.UserCodeCheckVisibility(PropertyName)
    End Select
  End Function

  ''' <summary>
  ''' The empty Select always returns False, so every _Formatted property uses its own built-in
  ''' format.
  ''' </summary>
  Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
    ' FormattedValue is left untouched, so each _Formatted getter goes on to apply its own default
    ' format.
    Select Case propertyName
    End Select
    Return False
  End Function

  ''' <summary>
  ''' A True result makes the _Label getter use FormattedValue and skip the language lookup. A
  ''' False result falls back to EnsembleViewModel.GetTextString.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case PropertyName
      ' Narrative1 always returns True, so its language text "Narrative 1" is never used.
      Case NameOf(Narrative1)
        Select Case TransType
          ' The label depends on TransType, and the Narrative1_Label getter is not re-raised
          ' when TransType changes.
          Case 550
            FormattedValue = "Customer Ref"
            Return True
          Case Else
            FormattedValue = "Narrative"
            Return True
        End Select

    End Select
    Return False
  End Function

  ''' <summary>
  ''' This needs ParentCollection and its ParentRecordCardViewModel to be set. The item's own
  ''' toolbar is refreshed first, then the record card's.
  ''' </summary>
  Public Overrides Sub RefreshToolBar()
    MyBase.RefreshToolBar()
    ' The record card is reached through ParentCollection directly here, not through the
    ' null-checked ParentRecordCardViewModel property of this item.
    ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
  End Sub
  Public Overrides Sub ItemClicked()
    ' The panel state is assigned only when it differs, so clicking an item that already has
    ' focus does not set it again.
    If ParentCollection.LedgerSummaryEnabled <> TortenixCoreEnums.PanelItemEnabledEnum.HasFocus Then
      ' LedgerSummaryEnabled belongs to the collection, so a click on any of its lines sets the
      ' shared state to HasFocus.
      ParentCollection.LedgerSummaryEnabled = TortenixCoreEnums.PanelItemEnabledEnum.HasFocus
    End If
    ' Without a parent record card, as in design mode, the click only updates the panel state.
    If ParentRecordCardViewModel IsNot Nothing Then
      ' The record card's focused item is set before its toolbar is refreshed, so the toolbar is
      ' built for this line.
      ParentRecordCardViewModel.FocusedViewModel = Me
      ' This refreshes only the record card's toolbar. The item's own RefreshToolBar override is
      ' not called by a click.
      Me.ParentRecordCardViewModel.RefreshToolBar()
    End If
  End Sub

  ''' <summary>
  ''' In CreditEntry mode this override chains recalculations. Assigning GoodsValue below runs its
  ''' setter, which calls PropertyModified again with "GoodsValue" and so reaches the second case.
  ''' Changing any of the six amount fields therefore updates GoodsValue, then VATValue,
  ''' TransValue and RequestedValue, all in one assignment.
  ''' </summary>
  Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    ' The base handling runs first, so it sees the changed field before any of the derived
    ' amounts below are touched.
    MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
    ' m_UseAs starts as View, the first enum member. Nothing is recalculated until the owner
    ' sets UseAs to CreditEntry.
    If Me.UseAs = UseAsEnum.CreditEntry Then
      Select Case PropertyName
        ' VATRate, VATValue, TransValue and RequestedValue are not in these lists. Changing them
        ' directly does not recalculate anything, and assigning TransValue or RequestedValue
        ' below cannot loop back into this Select.
        Case NameOf(DiscountCodeAmt), NameOf(Bursary1Amt), NameOf(Bursary2Amt), NameOf(RemissionAmt), NameOf(Discount), NameOf(Cost)
          ' The six amounts are added exactly as stored. A reduction only lowers GoodsValue if
          ' it is held as a negative value. Example: Cost 200, DiscountCodeAmt -20, Bursary1Amt
          ' -50 and the rest 0 give GoodsValue 130.
          GoodsValue = Cost + DiscountCodeAmt + Bursary1Amt + Bursary2Amt + RemissionAmt + Discount

        ' The GoodsValue setter always calls PropertyModified, even when the sum has not
        ' changed. So every amount edit also recomputes VAT and both totals.
        Case NameOf(GoodsValue)
          ' VATRate is a Single and is converted to Decimal before Percent is applied, with 2
          ' passed as the second argument.
          VATValue = GoodsValue.Percent(CDec(VATRate), 2)
          ' Status "P" zeroes TransValue but still fills RequestedValue. Example: GoodsValue 130
          ' and VATValue 26 give TransValue 0 and RequestedValue 156 when pending, or 156 and
          ' 156 otherwise.
          If Status = "P" Then
            TransValue = 0
          Else
            ' GoodsValue + VATValue reads the VATValue assigned just above, so VAT must be
            ' recomputed before either total.
            TransValue = GoodsValue + VATValue
          End If
          RequestedValue = GoodsValue + VATValue
          ' PostTransactionViewModel is used without a null check here. The owner must assign it
          ' before putting this item in CreditEntry mode and editing amounts.
          Me.PostTransactionViewModel.Modified = True
          ' The posting view is told to re-read RequiredRefund and its formatted form, because
          ' both depend on the totals just recalculated.
          Me.PostTransactionViewModel.RaisePropertyChanged("RequiredRefund")
          Me.PostTransactionViewModel.RaisePropertyChanged("RequiredRefund_Formatted")

      End Select
    End If


  End Sub

  ''' <summary>
  ''' The owner sets this. It must not be Nothing while UseAs is CreditEntry, because amount edits
  ''' then write to it.
  ''' </summary>
  Public PostTransactionViewModel As PostTransactionViewModel


  ''' <summary>
  ''' This is an Async Sub, so the caller cannot await it or catch its exceptions. Failures that
  ''' come back in the reply are shown to the user instead.
  ''' </summary>
  Public Async Sub LoadInvoice()
    ' rc is read only inside the branch below. When a collection already exists, the method ends
    ' without looking at it.
    Dim rc As New ServerReplyContext

    ' The invoice is fetched only once per item. When a collection already exists, whether
    ' created here earlier or assigned from outside, nothing is loaded.
    If DLInvoiceViewModelCollection Is Nothing Then
      ' The collection is assigned before the fetch. If the fetch fails, the property stays set,
      ' and a later call will not try again.
      DLInvoiceViewModelCollection = New DLInvoiceViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel, Me, False)
      ' The linked invoice is looked up by this ledger line's TransID, so TransID must be set
      ' before this runs.
      rc = Await DLInvoiceViewModelCollection.GetLookupItem(Me.TransID, True)

      ' On failure the method returns before ShowDebtor is set and before DLInvoiceViewModel is
      ' announced.
      If Not rc.Success Then
        ' The reply's error context is shown under the title "Load Invoice", and the partly filled
        ' collection is left in place.
        DisplayErrorMessage("Load Invoice", rc.ErrorContext, Nothing)
        Exit Sub
      End If
      ' The debtor is already the subject of this screen, so the invoice view is told not to
      ' show it again.
      DLInvoiceViewModelCollection.CurrentListViewModel.ShowDebtor = False


      ' DLInvoiceViewModel is a computed property with no setter notification of its own.
      ' Bindings only pick up the loaded invoice through this explicit raise.
      RaisePropertyChanged("DLInvoiceViewModel")
    End If

  End Sub


#End Region

End Class
