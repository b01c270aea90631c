' Exposes the fields of an event delegate record as bindable view-model properties, each with a
' label and a tooltip, and for two fields a visibility flag. Getters return fixed sample values in
' design mode. Otherwise they read from ItemModel cast to EventDelegateModel, then fall back to
' reading LKEventDelegateViewModel by field name. Setters write only into ItemModel and raise
' change notifications for the property and any dependent display properties. They then flag the
' model, the parent collection when attached, and this view model as modified, and finally pass
' the old value to PropertyModified. Labels and tooltips prefer user-defined text and otherwise
' use XperiosLanguage strings keyed by the field name.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.XperiosModule
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Bootstrapper

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The value properties below repeat this getter and setter pattern, so the notes on
    ''' DelegateQty describe the others as well.
    ''' </summary>
    Public Overrides Property DelegateQty As Integer
        Get
            ' Values are resolved in this order: design mode, then the attached model, then the
            ' lookup view model read by the text "DelegateQty", then Nothing. For an Integer
            ' result the If operator turns Nothing into 0, so with no model and no lookup the
            ' getter returns 0.
            Return If(Bootstrapper.IsDesignMode, 1,
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).DelegateQty,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Integer)("DelegateQty"), Nothing)))
        End Get
        Set(value As Integer)
            ' With no ItemModel the assignment is dropped silently. The lookup view model that the
            ' getter can read from is never written, so a value set in that state does not read
            ' back.
            If Not ItemModel Is Nothing Then
                ' The previous value is captured before the change so that PropertyModified can
                ' report it at the end.
                Dim oldValue = CType(ItemModel, EventDelegateModel).DelegateQty
                ' The Boolean from ChangePropertyValue only gates the notification. The
                ' modified-flag steps below run whether or not it returned True, so assigning the
                ' current value still flags the record as modified.
                If ChangePropertyValue(Of Integer)(CType(ItemModel, EventDelegateModel).DelegateQty, value, "DelegateQty") Then
                    RaisePropertyChanged("DelegateQty")
                End If
                ' The model is flagged first, then the containing collection, then this view
                ' model, and all of this happens before PropertyModified is called.
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                ' Attached gates the cast of ParentCollection, so a detached item sets only its
                ' own flags.
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' The field name and old value are reported after every flag is set, so whatever
                ' reacts to this call already sees the record as modified.
                PropertyModified(Of Integer)("DelegateQty", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DelegateQty_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result through its second argument and returns whether user
            ' text exists. The language string, with key "DelegateQty" and default "Delegate Qty",
            ' is used only when it returns False. When it returns True, whatever it wrote is
            ' returned unchanged, even an empty string.
            If Not UserGetLabelDsc("DelegateQty", result) Then result = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DelegateQty_ToolTip As String
        Get
            ' A user-defined tooltip takes priority over the language text.
            Dim result As String = UserDefinedToolTip("DelegateQty")
            ' VB's = "" comparison is also True for a Nothing string, so both an empty and a
            ' Nothing user tooltip fall back to the key "DelegateQty_ToolTip".
            If result = "" Then result = XperiosLanguage.GetLanguageString("DelegateQty_ToolTip", "Enter Delegate Qty")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This property differs from DelegateQty only in the model member and the name strings. Those
    ''' strings must match the property name, because bindings and the lookup fallback locate the
    ''' field by that text.
    ''' </summary>
    Public Overrides Property DelegateType1Qty As Integer
        Get
            ' Design mode shows 1 here, as for every quantity field in this class.
            Return If(Bootstrapper.IsDesignMode, 1,
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).DelegateType1Qty,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType1Qty"), Nothing)))
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).DelegateType1Qty
                ' The name given to ChangePropertyValue and RaisePropertyChanged must stay
                ' "DelegateType1Qty" so that bound controls refresh this field.
                If ChangePropertyValue(Of Integer)(CType(ItemModel, EventDelegateModel).DelegateType1Qty, value, "DelegateType1Qty") Then
                    RaisePropertyChanged("DelegateType1Qty")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)("DelegateType1Qty", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DelegateType1Qty_Label As String
        Get
            Dim result As String = ""
            ' The label default "Delegate Type 1 Qty" is used only when no user label exists.
            If Not UserGetLabelDsc("DelegateType1Qty", result) Then result = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DelegateType1Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType1Qty")
            ' The tooltip falls back to the key "DelegateType1Qty_ToolTip" when the user text is
            ' empty or Nothing.
            If result = "" Then result = XperiosLanguage.GetLanguageString("DelegateType1Qty_ToolTip", "Enter Delegate Type 1 Qty")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This property follows the DelegateQty pattern for the second delegate type count.
    ''' </summary>
    Public Overrides Property DelegateType2Qty As Integer
        Get
            Return If(Bootstrapper.IsDesignMode, 1,
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).DelegateType2Qty,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType2Qty"), Nothing)))
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).DelegateType2Qty
                ' As with the other counts, an assignment that changes nothing still reaches the
                ' modified flags below.
                If ChangePropertyValue(Of Integer)(CType(ItemModel, EventDelegateModel).DelegateType2Qty, value, "DelegateType2Qty") Then
                    RaisePropertyChanged("DelegateType2Qty")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)("DelegateType2Qty", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DelegateType2Qty_Label As String
        Get
            Dim result As String = ""
            ' The language key matches the property name, and "Delegate Type 2 Qty" is only the
            ' default text.
            If Not UserGetLabelDsc("DelegateType2Qty", result) Then result = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DelegateType2Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType2Qty")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DelegateType2Qty_ToolTip", "Enter Delegate Type 2 Qty")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This property follows the DelegateQty pattern for the third delegate type count.
    ''' </summary>
    Public Overrides Property DelegateType3Qty As Integer
        Get
            Return If(Bootstrapper.IsDesignMode, 1,
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).DelegateType3Qty,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType3Qty"), Nothing)))
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).DelegateType3Qty
                ' Only the property's own name is notified; no formatted or visibility companion
                ' is raised for the quantity fields.
                If ChangePropertyValue(Of Integer)(CType(ItemModel, EventDelegateModel).DelegateType3Qty, value, "DelegateType3Qty") Then
                    RaisePropertyChanged("DelegateType3Qty")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)("DelegateType3Qty", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DelegateType3Qty_Label As String
        Get
            Dim result As String = ""
            ' The language key "DelegateType3Qty" is used only when UserGetLabelDsc finds no user
            ' label.
            If Not UserGetLabelDsc("DelegateType3Qty", result) Then result = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType3Qty")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DelegateType3Qty_ToolTip", "Enter Delegate Type 3 Qty")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This property follows the DelegateQty pattern for the fourth delegate type count.
    ''' </summary>
    Public Overrides Property DelegateType4Qty As Integer
        Get
            Return If(Bootstrapper.IsDesignMode, 1,
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).DelegateType4Qty,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType4Qty"), Nothing)))
        End Get
        Set(value As Integer)
            ' As elsewhere, a missing ItemModel makes the whole assignment a no-op.
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).DelegateType4Qty
                If ChangePropertyValue(Of Integer)(CType(ItemModel, EventDelegateModel).DelegateType4Qty, value, "DelegateType4Qty") Then
                    RaisePropertyChanged("DelegateType4Qty")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)("DelegateType4Qty", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim result As String = ""
            ' The label falls back to the key "DelegateType4Qty" with the default "Delegate Type 4
            ' Qty".
            If Not UserGetLabelDsc("DelegateType4Qty", result) Then result = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DelegateType4Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType4Qty")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DelegateType4Qty_ToolTip", "Enter Delegate Type 4 Qty")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid reference whose getter and setter keep the "no value" state.
    ''' </summary>
    Public Overrides Property DepositInvoiceTransID As Nullable(Of Guid)
        Get
            ' The model value is rewrapped: when HasValue is True a new Nullable holds the same
            ' Guid, otherwise the result is Nothing. The lookup is read as Guid?, so this path can
            ' also yield Nothing.
            Return If(Bootstrapper.IsDesignMode, New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000")),
            If(ItemModel IsNot Nothing, If(CType(ItemModel, EventDelegateModel).DepositInvoiceTransID.HasValue, New Nullable(Of Guid)(CType(ItemModel, EventDelegateModel).DepositInvoiceTransID.Value), Nothing),
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Guid?)("DepositInvoiceTransID"), Nothing)))
        End Get
        Set(value As Nullable(Of Guid))
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).DepositInvoiceTransID
                ' Unlike the String setters, Nothing passes through here, so the reference can be
                ' cleared.
                If ChangePropertyValue(Of Nullable(Of Guid))(CType(ItemModel, EventDelegateModel).DepositInvoiceTransID, value, "DepositInvoiceTransID") Then
                    RaisePropertyChanged("DepositInvoiceTransID")
                    ' The visibility and lookup-display properties for this field depend on the
                    ' stored ID, so both are notified together with the value.
                    RaisePropertyChanged("DepositInvoiceTransID_Visible")
                    RaisePropertyChanged("DepositInvoiceTransID_DepositInvoiceTransIDLK")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' The old value is reported as Nullable(Of Guid), so a previously empty reference
                ' is passed on as Nothing.
                PropertyModified(Of Nullable(Of Guid))("DepositInvoiceTransID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DepositInvoiceTransID_Label As String
        Get
            Dim result As String = ""
            ' The default text "Deposit Invoice Trans ID" is used only when there is no user
            ' label.
            If Not UserGetLabelDsc("DepositInvoiceTransID", result) Then result = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DepositInvoiceTransID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DepositInvoiceTransID")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DepositInvoiceTransID_ToolTip", "Enter Deposit Invoice Trans ID")
            Return result
        End Get
    End Property

    Public Overrides Property Discount As Decimal
        Get
            ' Design mode shows Decimal.One. With neither a model nor a lookup, Nothing becomes 0D
            ' because the result type is Decimal.
            Return If(Bootstrapper.IsDesignMode, Decimal.One,
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).Discount,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Decimal)("Discount"), Nothing)))
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).Discount
                If ChangePropertyValue(Of Decimal)(CType(ItemModel, EventDelegateModel).Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    ' The formatted companion is raised as well, so a bound display string
                    ' recomputes from the new amount.
                    RaisePropertyChanged("Discount_Formatted")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("Discount", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim result As String = ""
            ' The key and the default text are both "Discount"; the DiscountDsc label below uses
            ' the same default text under a different key.
            If Not UserGetLabelDsc("Discount", result) Then result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Discount")
            If result = "" Then result = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This property follows the DepositInvoiceTransID pattern for the discount code reference.
    ''' </summary>
    Public Overrides Property DiscountCodeID As Nullable(Of Guid)
        Get
            ' When the model's DiscountCodeID has no value the getter returns Nothing rather than
            ' a Guid.
            Return If(Bootstrapper.IsDesignMode, New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000")),
            If(ItemModel IsNot Nothing, If(CType(ItemModel, EventDelegateModel).DiscountCodeID.HasValue, New Nullable(Of Guid)(CType(ItemModel, EventDelegateModel).DiscountCodeID.Value), Nothing),
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Guid?)("DiscountCodeID"), Nothing)))
        End Get
        Set(value As Nullable(Of Guid))
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).DiscountCodeID
                If ChangePropertyValue(Of Nullable(Of Guid))(CType(ItemModel, EventDelegateModel).DiscountCodeID, value, "DiscountCodeID") Then
                    RaisePropertyChanged("DiscountCodeID")
                    ' The visibility and the lookup display for the discount code are notified,
                    ' since both follow the stored ID.
                    RaisePropertyChanged("DiscountCodeID_Visible")
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' The old reference, possibly Nothing, is reported after the flags are set.
                PropertyModified(Of Nullable(Of Guid))("DiscountCodeID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", result) Then result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeID")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            Return result
        End Get
    End Property

    Public Overrides Property DiscountDsc As String
        Get
            ' Design mode shows the placeholder text "(DiscountDsc Value)".
            Return If(Bootstrapper.IsDesignMode, "(DiscountDsc Value)",
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).DiscountDsc,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of String)("DiscountDsc"), Nothing)))
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely and no flags are set. The field can therefore be
            ' set to "" through this property but never cleared to Nothing.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue = CType(ItemModel, EventDelegateModel).DiscountDsc
                    If ChangePropertyValue(Of String)(CType(ItemModel, EventDelegateModel).DiscountDsc, value, "DiscountDsc") Then
                        RaisePropertyChanged("DiscountDsc")
                    End If
                    CType(ItemModel, EventDelegateModel).MarkAsModified()
                    If Attached Then
                        CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                    End If
                    Modified = True
                    ' The old string reported here can itself be Nothing if the model never held a
                    ' value.
                    PropertyModified(Of String)("DiscountDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            Dim result As String = ""
            ' The default text "Discount" is the same as the Discount label's, but the separate
            ' key "DiscountDsc" lets user labels and language strings tell the two apart.
            If Not UserGetLabelDsc("DiscountDsc", result) Then result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountDsc")
            ' The tooltip default likewise matches Discount's, while its key is
            ' "DiscountDsc_ToolTip".
            If result = "" Then result = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike most members here, this property is declared in this class rather than overriding a
    ''' base member, and it carries a VSEditor attribute naming "tblEventDelegate".
    ''' </summary>
    <VSEditor("tblEventDelegate", "EventDelegate")>
    Public Property EventDelegate As Guid
        Get
            ' The lookup fallback reads the field "ID" rather than "EventDelegate", so when there
            ' is no model the lookup's own identifier supplies this value.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"),
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).EventDelegate,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Guid)("ID"), Nothing)))
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).EventDelegate
                If ChangePropertyValue(Of Guid)(CType(ItemModel, EventDelegateModel).EventDelegate, value, "EventDelegate") Then
                    ' Only this property is notified; it has no lookup-display companion.
                    RaisePropertyChanged("EventDelegate")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("EventDelegate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim result As String = ""
            ' The label falls back to the key "EventDelegate" with the default "Event Delegate".
            If Not UserGetLabelDsc("EventDelegate", result) Then result = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            ' The result of user code decides visibility first. Hide returns False and Show
            ' returns True.
            Select Case UserCodeCheckVisibility("EventDelegate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified reaches this inner Select on ViewMode. It has only Case Else,
                    ' so every view mode shows the field and ViewMode has no effect on the
                    ' outcome.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any CheckVisibilityEnum value other than the three handled above hides the
                    ' field.
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("EventDelegate")
            ' User tooltip text wins; an empty or Nothing result falls back to
            ' "EventDelegate_ToolTip".
            If result = "" Then result = XperiosLanguage.GetLanguageString("EventDelegate_ToolTip", "Enter Event Delegate")
            Return result
        End Get
    End Property

    <VSEditor("tblEventDelegate", "EventID")>
    Public Property EventID As Guid
        Get
            ' The model's EventID is nullable and read with .Value, so when ItemModel is set this
            ' getter needs EventID to hold a value, because Nullable.Value throws
            ' InvalidOperationException otherwise.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"),
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).EventID.Value,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Guid)("EventID"), Nothing)))
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                ' Unlike the getter, an empty model EventID is read here as the default Guid,
                ' so an event can still be assigned to a new record.
                Dim oldValue = CType(ItemModel, EventDelegateModel).EventID.GetValueOrDefault()
                ' The Guid value is widened to Nullable(Of Guid) to match the model member, so
                ' assignments through this property always store a value, never Nothing.
                If ChangePropertyValue(Of Nullable(Of Guid))(CType(ItemModel, EventDelegateModel).EventID, value, "EventID") Then
                    RaisePropertyChanged("EventID")
                    ' The lookup display for the event is notified because it depends on the
                    ' stored EventID.
                    RaisePropertyChanged("EventID_EventIDLK")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' PropertyModified is called with Of Guid here, matching the non-nullable old
                ' value captured above, whereas the other nullable fields report Nullable(Of
                ' Guid).
                PropertyModified(Of Guid)("EventID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim result As String = ""
            ' The label falls back to the key "EventID" with the default "Event ID".
            If Not UserGetLabelDsc("EventID", result) Then result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property EventID_Visible As Boolean
        Get
            ' This follows the same Hide, Show and Notspecified mapping as EventDelegate_Visible,
            ' keyed by "EventID".
            Select Case UserCodeCheckVisibility("EventID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As for EventDelegate, ViewMode is evaluated but every mode leads to True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("EventID")
            ' The tooltip falls back to "EventID_ToolTip" when no user text is returned.
            If result = "" Then result = XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
            Return result
        End Get
    End Property

    Public Overrides Property Experience As String
        Get
            ' Design mode shows the placeholder "(Experience Value)". Without a model, the value
            ' comes from the lookup field "Experience", or is Nothing.
            Return If(Bootstrapper.IsDesignMode, "(Experience Value)",
            If(ItemModel IsNot Nothing, CType(ItemModel, EventDelegateModel).Experience,
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of String)("Experience"), Nothing)))
        End Get
        Set(value As String)
            ' As with DiscountDsc, assigning Nothing is ignored and no modified flags are set.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim oldValue = CType(ItemModel, EventDelegateModel).Experience
                    If ChangePropertyValue(Of String)(CType(ItemModel, EventDelegateModel).Experience, value, "Experience") Then
                        RaisePropertyChanged("Experience")
                    End If
                    CType(ItemModel, EventDelegateModel).MarkAsModified()
                    If Attached Then
                        CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                    End If
                    Modified = True
                    ' The old string is reported only after the model, collection and view-model
                    ' flags are all set.
                    PropertyModified(Of String)("Experience", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Experience_Label As String
        Get
            Dim result As String = ""
            ' The key and the default text are both "Experience".
            If Not UserGetLabelDsc("Experience", result) Then result = XperiosLanguage.GetLanguageString("Experience", "Experience")
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Experience_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Experience")
            ' The tooltip falls back to "Experience_ToolTip" when the user text is empty or
            ' Nothing.
            If result = "" Then result = XperiosLanguage.GetLanguageString("Experience_ToolTip", "Enter Experience")
            Return result
        End Get
    End Property

    Public Overrides Property FinishDate As Nullable(Of Date)
        Get
            ' Design mode shows a fixed sample date. Otherwise a model date is rewrapped when
            ' HasValue is True and becomes Nothing when it is False, and the lookup is read as
            ' Date? so it can also yield Nothing.
            Return If(Bootstrapper.IsDesignMode, New Nullable(Of Date)("01-Jan-2000"),
            If(ItemModel IsNot Nothing, If(CType(ItemModel, EventDelegateModel).FinishDate.HasValue, New Nullable(Of Date)(CType(ItemModel, EventDelegateModel).FinishDate.Value), Nothing),
            If(Not LKEventDelegateViewModel Is Nothing, LKEventDelegateViewModel.GetValue(Of Date?)("FinishDate"), Nothing)))
        End Get
        Set(value As Nullable(Of Date))
            If Not ItemModel Is Nothing Then
                Dim oldValue = CType(ItemModel, EventDelegateModel).FinishDate
                ' Nothing is accepted here, so the finish date can be cleared.
                If ChangePropertyValue(Of Nullable(Of Date))(CType(ItemModel, EventDelegateModel).FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    ' The formatted and visibility companions both depend on the date value, so
                    ' they are raised together with it.
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                CType(ItemModel, EventDelegateModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' The old date, possibly Nothing, is reported as Nullable(Of Date).
                PropertyModified(Of Nullable(Of Date))("FinishDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim result As String = ""
            ' The label falls back to the key "FinishDate" with the default "Finish Date" when no
            ' user label exists.
            If Not UserGetLabelDsc("FinishDate", result) Then result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return result
        End Get
    End Property

End Class
