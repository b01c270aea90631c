' Exposes one payment-schedule row to a bound view as a list item owned by a
' PaymentSchedule_SelectByInvoicePropertiesViewModelCollection. Each data property reads and
' writes through ItemModel, which is the base ItemModelBase viewed as a
' PaymentSchedule_SelectByInvoicePropertiesModel. Each data property also has _Label, _Visible and
' _ToolTip companions that ask the per-user hooks first and fall back to built-in defaults. Every
' write updates the model, raises change notification when the value changed, and flags the model,
' the item and, if attached, the parent collection as modified. The constructor links the item to
' its collection before initialisation, and a shared design-mode property builds a sample item
' around an empty model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class PaymentSchedule_SelectByInvoicePropertiesViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel


#Region " SubViewModels "
    ''' <summary>
    ''' Casts the base ParentListCollection to the concrete collection type. It is Nothing when the
    ''' item was built in design mode, because the constructor then skips setting
    ''' ParentListCollection.
    ''' </summary>
    Public ReadOnly Property ParentCollection As PaymentSchedule_SelectByInvoicePropertiesViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

#End Region

#Region " Model "
    ''' <summary>
    ''' The typed model is stored only in the base ItemModelBase, so assigning either one replaces
    ''' the data that every property below reads and writes.
    ''' </summary>
    Public Property ItemModel As PaymentSchedule_SelectByInvoicePropertiesModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As PaymentSchedule_SelectByInvoicePropertiesModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to the CardAttached column of tblPaymentSchedule.
    ''' Like every data property here, it returns a fixed value in design mode and otherwise returns
    ''' the model's value.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardAttached")>
    Public Property CardAttached As Boolean
        Get
            ' The design-mode check comes first so a designer never touches ItemModel, which has
            ' no model behind it there.
            If IsDesignMode Then
                Return False
            End If
            ' For a Boolean, VB converts Nothing to False, so an item without a model reads as not
            ' attached.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.CardAttached
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the write is dropped silently: no notification and no modified
            ' flags.
            If ItemModel IsNot Nothing Then
                ' The old value is taken before ChangePropertyValue runs, so PropertyModified
                ' receives the pre-change value.
                Dim oldValue = ItemModel.CardAttached
                ' PropertyChanged is raised only when ChangePropertyValue reports a change. The
                ' flag updates below run on every write, even one that repeats the current value.
                If ChangePropertyValue(ItemModel.CardAttached, value, "CardAttached") Then RaisePropertyChanged("CardAttached")
                ' The model, the item and the collection are each marked, so any level can tell
                ' that unsaved edits exist.
                ItemModel.MarkAsModified()
                ' A detached item is not in the collection's VmList, so its edits leave the
                ' collection's Modified flag alone.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Passes the field name, the old value and True to the PropertyModified hook. The
                ' same steps, in the same order, are repeated by every setter in this class.
                PropertyModified("CardAttached", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user label hook fills strLblDsc by reference. When it returns False, the language table
    ''' is asked for the key "CardAttached", with "Card Attached" as the fallback text.
    ''' </summary>
    Public ReadOnly Property CardAttached_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("CardAttached", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages. First an explicit Hidden or Visible from
    ''' UserCodeCheckVisibility is used as is; then Auto falls through to a view-mode rule, and any
    ''' other value hides the field.
    ''' </summary>
    Public ReadOnly Property CardAttached_Visible As Boolean
        Get
            ' The field name passed here must match the name used by the user-code visibility
            ' hook, or that hook's override does not apply.
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CardAttached")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Under Auto, this field shows in every view mode, read-only included, because
                ' both branches return True.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than Hidden, Visible or Auto hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. An empty result, or Nothing, since VB's = treats Nothing as
    ''' equal to "", falls back to "Enter " plus the field name.
    ''' </summary>
    Public ReadOnly Property CardAttached_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("CardAttached")
            If strToolTip = "" Then strToolTip = "Enter CardAttached"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 50 is declared on the attribute; the setter itself does not check the
    ''' length.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardType", MaxLength:=50)>
    Public Property CardType As String
        Get
            If IsDesignMode Then
                Return "(CardType Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.CardType
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so a bound control cannot clear the field to
            ' Nothing. An empty string still passes through and is stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.CardType
                If ChangePropertyValue(ItemModel.CardType, value, "CardType") Then RaisePropertyChanged("CardType")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("CardType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lookup order as the other labels: the user label first, then the language string
    ''' "CardType" with "Card Type" as the default.
    ''' </summary>
    Public ReadOnly Property CardType_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("CardType", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode under Auto, the field shows only when it has content. For example, "ABC"
    ''' shows and "" hides.
    ''' </summary>
    Public ReadOnly Property CardType_Visible As Boolean
        Get
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CardType")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' VB string = treats Nothing like "", so a missing model, which makes
                            ' CardType Nothing, also hides the field here.
                            If CardType = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter CardType" when the user hook returns no tooltip.
    ''' </summary>
    Public ReadOnly Property CardType_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("CardType")
            If strToolTip = "" Then strToolTip = "Enter CardType"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is 5 on the attribute only; the setter accepts any non-Nothing string.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Expires", MaxLength:=5)>
    Public Property Expires As String
        Get
            If IsDesignMode Then
                Return "(Expires Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Expires
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected before the model check, so neither the model nor the modified
            ' flags change.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Expires
                If ChangePropertyValue(ItemModel.Expires, value, "Expires") Then RaisePropertyChanged("Expires")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Expires", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Expires_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("Expires", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("Expires", "Expires")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible override. Under Auto in read-only mode, an empty or missing Expires hides
    ''' the field; in any other view mode it shows.
    ''' </summary>
    Public ReadOnly Property Expires_Visible As Boolean
        Get
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Expires")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Reads the Expires property, not the model, so in design mode the
                            ' placeholder text makes this return True.
                            If Expires = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Expires_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Expires")
            If strToolTip = "" Then strToolTip = "Enter Expires"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' The column holds at most one character, per MaxLength:=1 on the attribute; no length check
    ''' happens in the setter.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            If IsDesignMode Then
                Return "(InstallmentOption Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.InstallmentOption
            End If
        End Get
        Set(value As String)
            ' Ignores Nothing so that clearing a bound control does not overwrite the stored
            ' option.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.InstallmentOption
                If ChangePropertyValue(ItemModel.InstallmentOption, value, "InstallmentOption") Then RaisePropertyChanged("InstallmentOption")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("InstallmentOption", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("InstallmentOption", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage visibility rule: an explicit override first, then, under Auto, hidden in
    ''' read-only mode when InstallmentOption is empty.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("InstallmentOption")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An item whose InstallmentOption is "" or Nothing is hidden only in
                            ' read-only mode; editable views still show the empty field for input.
                            If InstallmentOption = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("InstallmentOption")
            If strToolTip = "" Then strToolTip = "Enter InstallmentOption"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4 is metadata for editors; values longer than four characters still reach the
    ''' model through the setter.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Last4Digits", MaxLength:=4)>
    Public Property Last4Digits As String
        Get
            If IsDesignMode Then
                Return "(Last4Digits Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Last4Digits
            End If
        End Get
        Set(value As String)
            ' Same Nothing guard as the other string setters, applied before the model is touched.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Last4Digits
                If ChangePropertyValue(ItemModel.Last4Digits, value, "Last4Digits") Then RaisePropertyChanged("Last4Digits")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Last4Digits", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Last4Digits_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("Last4Digits", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4Digits")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in read-only mode, "1234" shows the field and "" or Nothing hides it; every other
    ''' view mode shows it.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Visible As Boolean
        Get
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Last4Digits")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Goes through the Last4Digits getter, so the design-mode placeholder
                            ' and the missing-model case are both handled there.
                            If Last4Digits = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Last4Digits_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Last4Digits")
            If strToolTip = "" Then strToolTip = "Enter Last4Digits"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' A Guid-valued column. Being a value type, it has no Nothing guard in the setter, unlike the
    ''' string properties.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid
        Get
            ' Design mode returns a constant parsed GUID, so the designer never reads the model.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing here becomes the default Guid, because Guid is a structure.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.PaymentSchedule
            End If
        End Get
        Set(value As Guid)
            ' Every assignment, including the default Guid, is written to the model and flags the
            ' item as modified.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PaymentSchedule
                If ChangePropertyValue(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then RaisePropertyChanged("PaymentSchedule")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PaymentSchedule", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("PaymentSchedule", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' Like CardAttached, the GUID field has no emptiness test: under Auto it shows in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentSchedule")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Both view-mode branches return True, so ViewMode has no effect on
                            ' this field.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("PaymentSchedule")
            If strToolTip = "" Then strToolTip = "Enter PaymentSchedule"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' One-character status column, per MaxLength:=1 on the attribute; the setter does not enforce
    ''' the length.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If IsDesignMode Then
                Return "(Status Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Status
            End If
        End Get
        Set(value As String)
            ' A Nothing status is ignored; any other string, including "", is stored and marks the
            ' item modified.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then RaisePropertyChanged("Status")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Status", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim strLblDsc As String = ""
            If UserGetLabelDsc("Status", strLblDsc) = False Then strLblDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            Return strLblDsc
        End Get
    End Property

    ''' <summary>
    ''' Explicit Hidden and Visible win. Under Auto, read-only views hide an empty Status and other
    ''' views always show it.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Dim varVisibility As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status")
            Select Case varVisibility
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' VB's = makes both "" and Nothing count as empty here, so a missing
                            ' model hides the field in read-only mode.
                            If Status = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Status")
            If strToolTip = "" Then strToolTip = "Enter Status"
            Return strToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Delegates to the collection, so an item with no collection, such as one built in design
    ''' mode, returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel: Nothing when there is no parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach decides whether the item joins the collection's VmList and whether its edits later
    ''' set the collection's Modified flag.
    ''' </summary>
    Public Sub New(ParentCollection As PaymentSchedule_SelectByInvoicePropertiesViewModelCollection, Attach As Boolean)
        ' In design mode the passed collection and the Attach flag are ignored, so
        ' ParentCollection stays Nothing and Attached keeps its default.
        If IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Adding to VmList here means that constructing an attached item is enough to place it
            ' in the list; callers must not add it again.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, and so is the
        ' parent link above.
        Me.ItemTypeDsc = "PaymentSchedule_SelectByInvoicePropertiess"
        ' Initialisation runs after the parent link and attachment are in place, and before the
        ' menu and toolbar are defined.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a new sample item with a new, empty collection and attaches it with Attach
    ''' set to True.
    ''' </summary>
    Public Shared ReadOnly Property PaymentSchedule_SelectByInvoicePropertiesViewModel_DesignMode As PaymentSchedule_SelectByInvoicePropertiesViewModel
        Get
            Dim SampleVM As PaymentSchedule_SelectByInvoicePropertiesViewModel =
                New PaymentSchedule_SelectByInvoicePropertiesViewModel(
                    New PaymentSchedule_SelectByInvoicePropertiesViewModelCollection(), True)
            ' A fresh model with default field values backs the sample, so the getters have a
            ' non-Nothing ItemModel outside the design-mode shortcuts.
            Dim SampleModel As PaymentSchedule_SelectByInvoicePropertiesModel = New PaymentSchedule_SelectByInvoicePropertiesModel
            ' Assigns through ItemModelBase directly, which the ItemModel property also uses, so
            ' no setter side effects or modified flags are triggered.
            SampleVM.ItemModelBase = SampleModel
            Return SampleVM
        End Get
    End Property

End Class
