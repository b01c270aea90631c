' Wraps one EventDelegate_SelectForOfferModel row for a data-bound list. Each model field is
' exposed as a property, with companion _Label, _Visible and _ToolTip properties, plus _Formatted
' or _IsChecked for some fields. Reads go straight to ItemModel. Writes go through
' ChangePropertyValue, raise change notifications, and flag the model, this item and, when
' attached, the parent collection as modified, then report the old value through PropertyModified.
' Labels, tooltips, visibility and formatting first ask a user hook inherited from
' ListItemBaseViewModel, then fall back to XperiosLanguage text or built-in rules. The constructor
' links the item to its collection before InitialiseViewModel runs, so the parent is reachable
' during initialisation.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models


''' <summary>
''' List item view model for one row. ParentListCollection, ItemModelBase, Attached, Modified,
''' ViewMode, ItemTypeDsc and the User* hooks are inherited from ListItemBaseViewModel, and every
''' field property below reads and writes through ItemModel.
''' </summary>
Public Class EventDelegate_SelectForOfferViewModel
    Inherits ListItemBaseViewModel

''' <summary>
''' gets the parent collection
''' </summary> 
Public ReadOnly Property ParentCollection() As EventDelegate_SelectForOfferViewModelCollection
    Get
        ' Downcasts the inherited list reference with CType. It yields Nothing when no collection
        ' was set, as in design mode, and throws InvalidCastException if the base holds a
        ' collection of another type.
        Return CType(Me.ParentListCollection, EventDelegate_SelectForOfferViewModelCollection)
    End Get
End Property

''' <summary>
''' Gets or sets the EventDelegate_SelectForOfferModel Model
''' </summary>
Public Property ItemModel() As EventDelegate_SelectForOfferModel
    Get
        ' The same downcast on the stored base model. Every field property tests this for Nothing
        ' first, so an item with no model reads defaults and ignores writes.
        Return CType(Me.ItemModelBase, EventDelegate_SelectForOfferModel)
    End Get
    Set(ByVal value As EventDelegate_SelectForOfferModel)
        ' Stores the model in the inherited slot; this setter itself raises no property
        ' notifications and sets no modified flags.
        Me.ItemModelBase = value
    End Set
End Property

''' <summary>
''' Gets or sets the value of ActivityDsc on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "ActivityDsc", MaxLength:=100)>
Public Property ActivityDsc() As String
    Get
        ' In design mode the getter returns fixed text before ItemModel is touched, so a designer
        ' can render the field without any loaded data.
        If Bootstrapper.IsDesignMode Then Return "(EventDsc Value)"
        ' With no model the getter yields Nothing rather than throwing. Callers that compare the
        ' result with "" still behave, because VB string equality treats Nothing and an empty
        ' string as equal.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.ActivityDsc
    End Get
    Set(ByVal value As String)
        ' An assignment of Nothing is dropped with no notification and no modified flag, so this
        ' field cannot be cleared to Nothing through the setter; an empty string is accepted and
        ' does clear it.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        ' Captured before the change so PropertyModified can report the previous value once the
        ' model holds the new one.
        Dim OldValue As String = ItemModel.ActivityDsc

        ' PropertyChanged for ActivityDsc is raised only when ChangePropertyValue returns True.
        ' When it returns False, bound controls get no notification for this call.
        If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")

        ' The model, the collection and this item are flagged modified on every call that passes
        ' the guards, even when ChangePropertyValue reported no change. Re-entering the same text
        ' still marks the row dirty.
        ItemModel.MarkAsModified()
        ' Only attached items push the dirty flag up to the parent collection; a detached item
        ' keeps its modified state to itself.
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' Called last, after the model holds the new value and the flags are set, so the hook sees
        ' the updated row together with OldValue.
        PropertyModified("ActivityDsc", OldValue)
    End Set
End Property

''' <summary>
''' Caption for the field. A label supplied by UserGetLabelDsc wins when that call returns True;
''' otherwise the language table is asked for the "ActivityDsc" key, with "Activity" as the fallback
''' text.
''' </summary>
Public ReadOnly Property ActivityDsc_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("ActivityDsc", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "ActivityDsc"
''' <summary>
''' Visibility resolves in a fixed order. An explicit Hide or Show from UserCodeCheckVisibility
''' wins. Notspecified hides an empty value only in ViewMode and shows the field in any other mode.
''' Any other enum value hides it.
''' </summary>
Public ReadOnly Property ActivityDsc_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("ActivityDsc")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' Worked case: ActivityDsc of "" in ViewMode returns False, and the same "" in
                    ' edit mode returns True. A missing model also counts as empty here, because
                    ' its Nothing compares equal to "".
                    If Me.ActivityDsc = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' The user tooltip is looked up under "EventDsc" rather than the property's own name, while the
''' default text uses the "ActivityDsc_ToolTip" language key. An empty result, Nothing included,
''' falls back to the language string.
''' </summary>
Public ReadOnly Property ActivityDsc_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("EventDsc")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of ApplicantsRequireApproval on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "ApplicantsRequireApproval")>
Public Property ApplicantsRequireApproval() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        ' Return Nothing in a Boolean property yields False, so a row with no model reads as not
        ' requiring approval, the same as in design mode.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.ApplicantsRequireApproval
    End Get
    Set(ByVal value As Boolean)
        ' Boolean setters have no Nothing guard because a Boolean value cannot be Nothing; both
        ' True and False are written through.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Boolean = ItemModel.ApplicantsRequireApproval

        ' For a Boolean field, ChangePropertyValue returning True means the flag flipped.
        ' Assigning the current value again raises no notification, but the modified flags below
        ' are still set.
        If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then RaisePropertyChanged("ApplicantsRequireApproval")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("ApplicantsRequireApproval", OldValue)
    End Set
End Property

Public ReadOnly Property ApplicantsRequireApproval_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("ApplicantsRequireApproval", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "ApplicantsRequireApproval"
''' <summary>
''' Under Notspecified both modes return True, so only Hide from user code, or an unrecognised enum
''' value, hides this field. False is a real answer here, not an empty one.
''' </summary>
Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("ApplicantsRequireApproval")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
    Get
        ' The tooltip falls back to the "ApplicantsRequireApproval_ToolTip" language key when user
        ' code returns an empty string or Nothing.
        Dim ToolTipDsc As String = UserDefinedToolTip("ApplicantsRequireApproval")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval_ToolTip", "Enter Applicants Require Approval")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of ApplicationRef on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
Public Property ApplicationRef() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.ApplicationRef
    End Get
    Set(ByVal value As String)
        ' As with the other string fields, Nothing is ignored. The MaxLength of 20 on the VSEditor
        ' attribute is metadata only; this setter performs no length check.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.ApplicationRef

        ' Only the ApplicationRef notification is raised; ApplicationRef_Visible is not
        ' re-notified here, so a bound visibility value updates when something else asks for it
        ' again.
        If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("ApplicationRef", OldValue)
    End Set
End Property

Public ReadOnly Property ApplicationRef_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("ApplicationRef", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEventDelegate", "ApplicationRef"
''' <summary>
''' In ViewMode the field is hidden while the reference is empty or Nothing. In any other mode it
''' stays visible so the user can fill it in.
''' </summary>
Public ReadOnly Property ApplicationRef_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("ApplicationRef")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    If Me.ApplicationRef = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property ApplicationRef_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("ApplicationRef")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of Bursary1Dsc on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("", "Bursary1Dsc", MaxLength:=50)>
Public Property Bursary1Dsc() As String
    Get
        ' The VSEditor attribute for this field names no table, unlike the tbl-prefixed fields,
        ' yet the property reads and writes the model exactly like them.
        If Bootstrapper.IsDesignMode Then Return "(Bursary1Dsc Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.Bursary1Dsc
    End Get
    Set(ByVal value As String)
        ' Nothing is rejected, but "" clears the text, which then hides the field in ViewMode
        ' through Bursary1Dsc_Visible.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.Bursary1Dsc

        If ChangePropertyValue(ItemModel.Bursary1Dsc, value, "Bursary1Dsc") Then RaisePropertyChanged("Bursary1Dsc")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Bursary1Dsc", OldValue)
    End Set
End Property

Public ReadOnly Property Bursary1Dsc_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Bursary1Dsc", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Bursary1Dsc", "Bursary 1")
        End If

        Return LabelDsc
    End Get
End Property    '  "", "Bursary1Dsc"
''' <summary>
''' Same rule as the other text fields: hide only an empty value in ViewMode, unless user code
''' forces Show or Hide.
''' </summary>
Public ReadOnly Property Bursary1Dsc_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Bursary1Dsc")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    If Me.Bursary1Dsc = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' The tooltip and label both fall back to the language table; the language keys differ only by the
''' "_ToolTip" suffix.
''' </summary>
Public ReadOnly Property Bursary1Dsc_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Bursary1Dsc")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Bursary1Dsc_ToolTip", "Enter Bursary 1")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of Bursary2Dsc on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("", "Bursary2Dsc", MaxLength:=50)>
Public Property Bursary2Dsc() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(Bursary2Dsc Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.Bursary2Dsc
    End Get
    Set(ByVal value As String)
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.Bursary2Dsc

        ' ChangePropertyValue decides whether Bursary2Dsc changed; the flags and PropertyModified
        ' below run either way.
        If ChangePropertyValue(ItemModel.Bursary2Dsc, value, "Bursary2Dsc") Then RaisePropertyChanged("Bursary2Dsc")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Bursary2Dsc", OldValue)
    End Set
End Property

Public ReadOnly Property Bursary2Dsc_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Bursary2Dsc", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Bursary2Dsc", "Bursary 2")
        End If

        Return LabelDsc
    End Get
End Property    '  "", "Bursary2Dsc"
''' <summary>
''' An empty Bursary2Dsc in ViewMode hides the field. A value of a single space is not equal to ""
''' and keeps it visible.
''' </summary>
Public ReadOnly Property Bursary2Dsc_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Bursary2Dsc")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    If Me.Bursary2Dsc = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property Bursary2Dsc_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Bursary2Dsc")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Bursary2Dsc_ToolTip", "Enter Bursary 2")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of Capacity on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "Capacity")>
Public Property Capacity() As Integer
    Get
        ' Design mode reads 1 rather than the 0 a missing model would give.
        If Bootstrapper.IsDesignMode Then Return 1
        ' Nothing converts to 0 for an Integer, which Capacity_Visible treats as empty in
        ' ViewMode.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.Capacity
    End Get
    Set(ByVal value As Integer)
        ' Integer setters skip the Nothing guard; any Integer, including 0 or a negative number,
        ' reaches ChangePropertyValue.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Integer = ItemModel.Capacity

        If ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then RaisePropertyChanged("Capacity")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Capacity", OldValue)
    End Set
End Property

Public ReadOnly Property Capacity_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Capacity", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "Capacity"
''' <summary>
''' Worked case for the numeric rule: Capacity 0 in ViewMode returns False, and Capacity 25 returns
''' True. A negative capacity is not 0 and is shown.
''' </summary>
Public ReadOnly Property Capacity_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Capacity")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    If Me.Capacity = 0 Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property Capacity_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Capacity")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Capacity_ToolTip", "Enter Capacity")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Unless UserGetFormattedValue returns True with its own text, the cost is formatted with the "c"
''' currency specifier of the current thread culture. For example, 1234.5 under en-GB becomes
''' "£1,234.50".
''' </summary>
Public ReadOnly Property Cost_Formatted() As String
    Get
        Dim Formattedvalue As String = ""
        If UserGetFormattedValue("Cost", Formattedvalue) = False Then Formattedvalue = String.Format("{0:c}", Me.Cost)
        Return Formattedvalue
    End Get
End Property
''' <summary>
''' Gets or sets the value of Cost on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "Cost")>
Public Property Cost() As Decimal
    Get
        ' Design mode reads 1, so the formatted currency has a non-zero amount to show in a
        ' designer.
        If Bootstrapper.IsDesignMode Then Return 1
        ' Nothing converts to a Decimal zero when there is no model.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.Cost
    End Get
    Set(ByVal value As Decimal)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Decimal = ItemModel.Cost

        ' The colon chains a second statement onto the single-line If. Cost_Formatted is therefore
        ' refreshed only when Cost changed, keeping the displayed currency text in step with the
        ' raw value.
        If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then Me.RaisePropertyChanged("Cost") : RaisePropertyChanged("Cost_Formatted")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Cost", OldValue)
    End Set
End Property

Public ReadOnly Property Cost_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Cost", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "Cost"
Public ReadOnly Property Cost_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Cost")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' The test is on the Decimal amount, so 0.00 hides in ViewMode while 0.01 is
                    ' shown.
                    If Me.Cost = 0 Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property Cost_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Cost")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of Debtor on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEventDelegate", "Debtor")>
Public Property Debtor() As Guid?
    Get
        ' Design mode returns a parsed Guid, so HasValue is True and Debtor_IsChecked reads
        ' checked in a designer.
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        If ItemModel Is Nothing Then Return Nothing
        ' A model Debtor with no value yields Nothing, which keeps HasValue False for
        ' Debtor_IsChecked and Debtor_Visible.
        If ItemModel.Debtor.HasValue = False Then Return Nothing
        Return ItemModel.Debtor
    End Get
    Set(ByVal value As Guid?)
        ' In this nullable setter, Nothing is a legal value that clears the debtor, unlike the
        ' string setters, which ignore Nothing.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Guid? = ItemModel.Debtor

        ' Debtor_Visible is re-notified together with Debtor, because in ViewMode its result
        ' depends on whether Debtor has a value.
        If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor") : RaisePropertyChanged("Debtor_Visible")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Debtor", OldValue)
    End Set
End Property

Public ReadOnly Property Debtor_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Debtor", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEventDelegate", "Debtor"
''' <summary>
''' Checkbox view of Debtor. The getter is True exactly when a Debtor Guid is present, whether that
''' comes from the model or from design mode.
''' </summary>
Public Property Debtor_IsChecked() As Boolean
    Get
        Return Me.Debtor.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' The old checked state is read before any assignment. Assigning through Me.Debtor runs
        ' the full Debtor setter, so its notifications, modified flags and
        ' PropertyModified("Debtor") fire before the checkbox notifications below.
        Dim OldValue As Boolean = Me.Debtor.HasValue

        If value = False Then
            Me.Debtor = Nothing
        Else
            Me.Debtor = Nothing
        End If
        ' Both the checkbox and Debtor_Visible are re-notified unconditionally, even if the Debtor
        ' setter found no change.
        Me.RaisePropertyChanged("Debtor_IsChecked") : Me.RaisePropertyChanged("Debtor_Visible")

        ' A second PropertyModified call follows for the checkbox itself, carrying the earlier
        ' HasValue as its old value.
        Me.PropertyModified("Debtor_IsChecked", OldValue)
    End Set
End Property


''' <summary>
''' In ViewMode the field is hidden when no debtor is set. In other modes it is always shown unless
''' user code decides otherwise.
''' </summary>
Public ReadOnly Property Debtor_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Debtor")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    If Me.Debtor.HasValue = False Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property Debtor_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Debtor")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Uses the same currency formatting as Cost_Formatted. A Deposit of 0 still formats, for example
''' as "£0.00" under en-GB, even though Deposit_Visible hides it in ViewMode.
''' </summary>
Public ReadOnly Property Deposit_Formatted() As String
    Get
        Dim Formattedvalue As String = ""
        If UserGetFormattedValue("Deposit", Formattedvalue) = False Then Formattedvalue = String.Format("{0:c}", Me.Deposit)
        Return Formattedvalue
    End Get
End Property
''' <summary>
''' Gets or sets the value of Deposit on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "Deposit")>
Public Property Deposit() As Decimal
    Get
        If Bootstrapper.IsDesignMode Then Return 1
        If ItemModel Is Nothing Then Return Nothing
        ' Reads the model's Decimal directly; with no model the previous line yields a Decimal
        ' zero.
        Return ItemModel.Deposit
    End Get
    Set(ByVal value As Decimal)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Decimal = ItemModel.Deposit

        ' Deposit_Formatted is refreshed only on a real change, mirroring Cost.
        If ChangePropertyValue(ItemModel.Deposit, value, "Deposit") Then Me.RaisePropertyChanged("Deposit") : RaisePropertyChanged("Deposit_Formatted")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Deposit", OldValue)
    End Set
End Property

Public ReadOnly Property Deposit_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Deposit", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "Deposit"
Public ReadOnly Property Deposit_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Deposit")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' A Deposit of exactly 0 counts as empty in ViewMode; any non-zero amount,
                    ' positive or negative, is shown.
                    If Me.Deposit = 0 Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property Deposit_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Deposit")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Deposit_ToolTip", "Enter Deposit")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of DiscountCode on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
Public Property DiscountCode() As String
    Get
        ' Design mode returns fixed text; at runtime a missing model yields Nothing, which
        ' DiscountCode_Visible treats as empty.
        If Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.DiscountCode
    End Get
    Set(ByVal value As String)
        ' Nothing is ignored; an empty string is the way to clear the code.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.DiscountCode

        ' DiscountCode_Visible is re-notified along with the value, because setting the code to ""
        ' or back to text flips its ViewMode visibility.
        If ChangePropertyValue(ItemModel.DiscountCode, value, "DiscountCode") Then RaisePropertyChanged("DiscountCode") : RaisePropertyChanged("DiscountCode_Visible")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("DiscountCode", OldValue)
    End Set
End Property

Public ReadOnly Property DiscountCode_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("DiscountCode", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblDiscountCode", "DiscountCode"
''' <summary>
''' Hidden in ViewMode when no discount code is set. In edit modes it is shown so a code can be
''' entered.
''' </summary>
Public ReadOnly Property DiscountCode_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("DiscountCode")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    If Me.DiscountCode = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property DiscountCode_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("DiscountCode")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("DiscountCode_ToolTip", "Enter Discount Code")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of DiscountCodeDsc on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("", "DiscountCodeDsc", MaxLength:=255)>
Public Property DiscountCodeDsc() As String
    Get
        ' Same read pattern as the other strings; the VSEditor metadata allows up to 255
        ' characters.
        If Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.DiscountCodeDsc
    End Get
    Set(ByVal value As String)
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.DiscountCodeDsc

        If ChangePropertyValue(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") Then RaisePropertyChanged("DiscountCodeDsc")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("DiscountCodeDsc", OldValue)
    End Set
End Property

''' <summary>
''' The fallback caption "Discount Code" is the same one DiscountCode uses, so the two fields share
''' a caption unless user code or the language table separates them.
''' </summary>
Public ReadOnly Property DiscountCodeDsc_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("DiscountCodeDsc", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
        End If

        Return LabelDsc
    End Get
End Property    '  "", "DiscountCodeDsc"
Public ReadOnly Property DiscountCodeDsc_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("DiscountCodeDsc")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' An empty description hides in ViewMode even when DiscountCode itself has a
                    ' value, because each field's visibility tests only its own value.
                    If Me.DiscountCodeDsc = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property DiscountCodeDsc_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("DiscountCodeDsc")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc_ToolTip", "Enter Discount Code")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of DiscountCodeID on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEventDelegate", "DiscountCodeID")>
Public Property DiscountCodeID() As Guid?
    Get
        ' Design mode yields a Guid with HasValue True, so DiscountCodeID_IsChecked reads checked.
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        If ItemModel Is Nothing Then Return Nothing
        ' No model value gives Nothing, which keeps DiscountCodeID_IsChecked False.
        If ItemModel.DiscountCodeID.HasValue = False Then Return Nothing
        Return ItemModel.DiscountCodeID
    End Get
    Set(ByVal value As Guid?)
        ' Nothing may be assigned and clears the ID on the model.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Guid? = ItemModel.DiscountCodeID

        ' DiscountCodeID_Visible is re-notified because its ViewMode result follows HasValue.
        If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then RaisePropertyChanged("DiscountCodeID") : RaisePropertyChanged("DiscountCodeID_Visible")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("DiscountCodeID", OldValue)
    End Set
End Property

Public ReadOnly Property DiscountCodeID_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("DiscountCodeID", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEventDelegate", "DiscountCodeID"
''' <summary>
''' Checkbox view of DiscountCodeID: True when an ID is present.
''' </summary>
Public Property DiscountCodeID_IsChecked() As Boolean
    Get
        Return Me.DiscountCodeID.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' Read before assignment. The assignment goes through the DiscountCodeID setter, so its
        ' modified flags and PropertyModified("DiscountCodeID") run before this property's own
        ' report.
        Dim OldValue As Boolean = Me.DiscountCodeID.HasValue

        If value = False Then
            Me.DiscountCodeID = Nothing
        Else
            Me.DiscountCodeID = Nothing
        End If
        ' Both notifications fire on every set, whether or not the ID changed.
        Me.RaisePropertyChanged("DiscountCodeID_IsChecked") : Me.RaisePropertyChanged("DiscountCodeID_Visible")

        ' The previous HasValue is reported as the old checkbox state.
        Me.PropertyModified("DiscountCodeID_IsChecked", OldValue)
    End Set
End Property


Public ReadOnly Property DiscountCodeID_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' In ViewMode the field is hidden when there is no ID; in other modes it is
                    ' shown unless user code hides it.
                    If Me.DiscountCodeID.HasValue = False Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property DiscountCodeID_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("DiscountCodeID")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of DiscountCodeType on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("", "DiscountCodeType", MaxLength:=1)>
Public Property DiscountCodeType() As String
    Get
        ' Design mode returns fixed text, which is longer than the one-character MaxLength on the
        ' VSEditor attribute; the getter does no length checking.
        If Bootstrapper.IsDesignMode Then Return "(DiscountCodeType Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.DiscountCodeType
    End Get
    Set(ByVal value As String)
        ' Nothing is ignored; "" clears the type and hides the field in ViewMode.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.DiscountCodeType

        If ChangePropertyValue(ItemModel.DiscountCodeType, value, "DiscountCodeType") Then RaisePropertyChanged("DiscountCodeType")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("DiscountCodeType", OldValue)
    End Set
End Property

Public ReadOnly Property DiscountCodeType_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("DiscountCodeType", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
        End If

        Return LabelDsc
    End Get
End Property    '  "", "DiscountCodeType"
Public ReadOnly Property DiscountCodeType_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("DiscountCodeType")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' The one-character type is treated as empty only when it equals "" or is
                    ' Nothing.
                    If Me.DiscountCodeType = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property DiscountCodeType_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("DiscountCodeType")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("DiscountCodeType_ToolTip", "Enter Discount Code Type")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Plain "{0}" formatting of a Single? under the current culture. No value yields an empty string,
''' and 12.5 yields "12.5", or "12,5" in a culture that uses a comma separator.
''' </summary>
Public ReadOnly Property DiscountCodeValue_Formatted() As String
    Get
        Dim Formattedvalue As String = ""
        If UserGetFormattedValue("DiscountCodeValue", Formattedvalue) = False Then Formattedvalue = String.Format("{0}", Me.DiscountCodeValue)
        Return Formattedvalue
    End Get
End Property
''' <summary>
''' Gets or sets the value of DiscountCodeValue on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblDiscountCode", "DiscountCodeValue")>
Public Property DiscountCodeValue() As Single?
    Get
        ' Design mode reads 1; the Integer literal widens to Single?.
        If Bootstrapper.IsDesignMode Then Return 1
        If ItemModel Is Nothing Then Return Nothing
        ' A model value with no number yields Nothing, so DiscountCodeValue_IsChecked and
        ' DiscountCodeValue_Formatted see an empty value.
        If ItemModel.DiscountCodeValue.HasValue = False Then Return Nothing
        Return ItemModel.DiscountCodeValue
    End Get
    Set(ByVal value As Single?)
        ' Nothing is allowed and clears the value on the model.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Single? = ItemModel.DiscountCodeValue

        ' Three notifications chain on a real change: the value, its formatted text and its
        ' visibility, all of which read DiscountCodeValue.
        If ChangePropertyValue(ItemModel.DiscountCodeValue, value, "DiscountCodeValue") Then Me.RaisePropertyChanged("DiscountCodeValue") : RaisePropertyChanged("DiscountCodeValue_Formatted") : RaisePropertyChanged("DiscountCodeValue_Visible")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("DiscountCodeValue", OldValue)
    End Set
End Property

Public ReadOnly Property DiscountCodeValue_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("DiscountCodeValue", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblDiscountCode", "DiscountCodeValue"
''' <summary>
''' Checkbox view: True only when a number is present.
''' </summary>
Public Property DiscountCodeValue_IsChecked() As Boolean
    Get
        Return Me.DiscountCodeValue.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' The old checked state is read before the possible clear below.
        Dim OldValue As Boolean = Me.DiscountCodeValue.HasValue

        ' Unchecking clears the value through the DiscountCodeValue setter. Checking leaves the
        ' value untouched, so a box checked while no value exists still reads False on the next
        ' get.
        If value = False Then
            Me.DiscountCodeValue = Nothing
        End If
        ' Both notifications are raised even when nothing was cleared.
        Me.RaisePropertyChanged("DiscountCodeValue_IsChecked") : Me.RaisePropertyChanged("DiscountCodeValue_Visible")

        ' The checkbox change is reported separately from any DiscountCodeValue change made above.
        Me.PropertyModified("DiscountCodeValue_IsChecked", OldValue)
    End Set
End Property


Public ReadOnly Property DiscountCodeValue_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("DiscountCodeValue")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' When there is no value, the lifted comparison with 0 yields Nothing, which
                    ' If treats as not True, so the field is shown. Only an actual 0 hides it in
                    ' ViewMode.
                    If Me.DiscountCodeValue = 0 Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property DiscountCodeValue_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("DiscountCodeValue")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("DiscountCodeValue_ToolTip", "Enter Discount Code Value")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of EntityID on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEventDelegate", "EntityID")>
Public Property EntityID() As Guid
    Get
        ' Design mode returns a parsed Guid instead of reading the model.
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' Nothing converts to the default Guid for this non-nullable type.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.EntityID
    End Get
    Set(ByVal value As Guid)
        ' A non-nullable Guid setter has no Nothing guard; every Guid reaches ChangePropertyValue.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Guid = ItemModel.EntityID

        If ChangePropertyValue(ItemModel.EntityID, value, "EntityID") Then RaisePropertyChanged("EntityID")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("EntityID", OldValue)
    End Set
End Property

Public ReadOnly Property EntityID_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("EntityID", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("EntityID", "Entity ID")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEventDelegate", "EntityID"
''' <summary>
''' Always shown under Notspecified in both modes, since this Guid field has no empty test; only
''' user code can hide it.
''' </summary>
Public ReadOnly Property EntityID_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("EntityID")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property EntityID_ToolTip() As String
    Get
        ' The user tooltip is looked up under "EventDelegate", not "EntityID"; the fallback uses
        ' the "EntityID_ToolTip" language key.
        Dim ToolTipDsc As String = UserDefinedToolTip("EventDelegate")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("EntityID_ToolTip", "Enter Entity ID")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of OfferDiscounts on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblServiceType", "OfferDiscounts")>
Public Property OfferDiscounts() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        ' A missing model reads False, the same as design mode.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.OfferDiscounts
    End Get
    Set(ByVal value As Boolean)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Boolean = ItemModel.OfferDiscounts

        ' Only OfferDiscounts is notified; no other property here reads it.
        If ChangePropertyValue(ItemModel.OfferDiscounts, value, "OfferDiscounts") Then RaisePropertyChanged("OfferDiscounts")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("OfferDiscounts", OldValue)
    End Set
End Property

Public ReadOnly Property OfferDiscounts_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("OfferDiscounts", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("OfferDiscounts", "Offer Discounts")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblServiceType", "OfferDiscounts"
''' <summary>
''' Under Notspecified the field is shown in both modes; False is a real value here, not an empty
''' one.
''' </summary>
Public ReadOnly Property OfferDiscounts_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("OfferDiscounts")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property OfferDiscounts_ToolTip() As String
    Get
        ' The user tooltip key is "OfferDiscountCodes", which differs from the property name and
        ' from the language key below.
        Dim ToolTipDsc As String = UserDefinedToolTip("OfferDiscountCodes")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("OfferDiscounts_ToolTip", "Enter Offer Discounts")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of OfferInstallments on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "OfferInstallments")>
Public Property OfferInstallments() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        ' A missing model reads False.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.OfferInstallments
    End Get
    Set(ByVal value As Boolean)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Boolean = ItemModel.OfferInstallments

        If ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then RaisePropertyChanged("OfferInstallments")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("OfferInstallments", OldValue)
    End Set
End Property

Public ReadOnly Property OfferInstallments_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("OfferInstallments", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "OfferInstallments"
''' <summary>
''' Visible in every mode unless user code returns Hide or an unrecognised enum value.
''' </summary>
Public ReadOnly Property OfferInstallments_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("OfferInstallments")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property OfferInstallments_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("OfferInstallments")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("OfferInstallments_ToolTip", "Enter Offer Installments")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of ParentID on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "ParentID")>
Public Property ParentID() As Guid
    Get
        ' Design mode returns a parsed Guid; at runtime the model's ParentID is read.
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' Nothing converts to the default Guid when there is no model.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.ParentID
    End Get
    Set(ByVal value As Guid)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Guid = ItemModel.ParentID

        ' Changing ParentID notifies only ParentID; the parent collection link set in the
        ' constructor is unaffected.
        If ChangePropertyValue(ItemModel.ParentID, value, "ParentID") Then RaisePropertyChanged("ParentID")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("ParentID", OldValue)
    End Set
End Property

Public ReadOnly Property ParentID_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("ParentID", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("ParentID", "Parent ID")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "ParentID"
''' <summary>
''' Visible in both modes unless user code hides it.
''' </summary>
Public ReadOnly Property ParentID_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("ParentID")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property ParentID_ToolTip() As String
    Get
        ' The user tooltip is looked up under "EventID"; the fallback uses the "ParentID_ToolTip"
        ' language key.
        Dim ToolTipDsc As String = UserDefinedToolTip("EventID")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("ParentID_ToolTip", "Enter Parent ID")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Formatted with the current UI culture, not the current culture used by the other _Formatted
''' properties. The pattern gives a two-digit day, the culture's abbreviated month name and a
''' two-digit year, separated by hyphens.
''' </summary>
Public ReadOnly Property PaymentDueBy_Formatted() As String
    Get
        Dim Formattedvalue As String = ""
        If UserGetFormattedValue("PaymentDueBy", Formattedvalue) = False Then Formattedvalue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDueBy)
        Return Formattedvalue
    End Get
End Property
''' <summary>
''' Gets or sets the value of PaymentDueBy on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "PaymentDueBy")>
Public Property PaymentDueBy() As Date
    Get
        ' CDate parses this text using the current culture.
        If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
        ' Nothing becomes Date.MinValue, which PaymentDueBy_Visible treats as no date.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.PaymentDueBy
    End Get
    Set(ByVal value As Date)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Date = ItemModel.PaymentDueBy

        ' PaymentDueBy_Formatted is refreshed only on a real change, keeping the displayed text in
        ' step with the date.
        If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then RaisePropertyChanged("PaymentDueBy") : RaisePropertyChanged("PaymentDueBy_Formatted")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("PaymentDueBy", OldValue)
    End Set
End Property

Public ReadOnly Property PaymentDueBy_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("PaymentDueBy", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "PaymentDueBy"
Public ReadOnly Property PaymentDueBy_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("PaymentDueBy")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' In ViewMode, Date.MinValue counts as unset and hides the field; any other
                    ' date, including one in the past, is shown.
                    If Me.PaymentDueBy = Date.MinValue Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property PaymentDueBy_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("PaymentDueBy")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("PaymentDueBy_ToolTip", "Enter Payment Due By")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of PupilName on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("", "PupilName", MaxLength:=61)>
Public Property PupilName() As String
    Get
        ' Design mode returns fixed text; otherwise the model's PupilName is read, or Nothing when
        ' there is no model.
        If Bootstrapper.IsDesignMode Then Return "(PupilName Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.PupilName
    End Get
    Set(ByVal value As String)
        ' Nothing is ignored. The VSEditor MaxLength of 61 is metadata only and is not checked
        ' here.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.PupilName

        If ChangePropertyValue(ItemModel.PupilName, value, "PupilName") Then RaisePropertyChanged("PupilName")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("PupilName", OldValue)
    End Set
End Property

Public ReadOnly Property PupilName_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("PupilName", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("PupilName", "Pupil Name")
        End If

        Return LabelDsc
    End Get
End Property    '  "", "PupilName"
Public ReadOnly Property PupilName_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("PupilName")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' An empty name hides the field in ViewMode; edit modes always show it so it
                    ' can be filled in.
                    If Me.PupilName = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property PupilName_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("PupilName")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("PupilName_ToolTip", "Enter Pupil Name")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of Status on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
Public Property Status() As String
    Get
        ' Design mode text is longer than the one-character MaxLength on the VSEditor attribute;
        ' the getter does no length checking.
        If Bootstrapper.IsDesignMode Then Return "(Status Value)"
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.Status
    End Get
    Set(ByVal value As String)
        ' Nothing is ignored; "" clears the status and hides it in ViewMode.
        If value Is Nothing Then Return
        If ItemModel Is Nothing Then Return

        Dim OldValue As String = ItemModel.Status

        If ChangePropertyValue(ItemModel.Status, value, "Status") Then RaisePropertyChanged("Status")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("Status", OldValue)
    End Set
End Property

Public ReadOnly Property Status_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("Status", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEventDelegate", "Status"
Public ReadOnly Property Status_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Status")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' Only "" or Nothing counts as empty; any status character is shown in
                    ' ViewMode.
                    If Me.Status = "" Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property Status_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("Status")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Gets or sets the value of VATCode on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblEvent", "VATCode")>
Public Property VATCode() As Guid
    Get
        ' Design mode returns a parsed Guid instead of reading the model.
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' Nothing becomes the default Guid for this non-nullable type.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.VATCode
    End Get
    Set(ByVal value As Guid)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Guid = ItemModel.VATCode

        ' VATRate is a separate model field and is not notified when VATCode changes.
        If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then RaisePropertyChanged("VATCode")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("VATCode", OldValue)
    End Set
End Property

Public ReadOnly Property VATCode_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("VATCode", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblEvent", "VATCode"
''' <summary>
''' Visible in both modes unless user code hides it; this Guid has no empty test.
''' </summary>
Public ReadOnly Property VATCode_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("VATCode")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property VATCode_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("VATCode")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Plain "{0}" formatting of the Single under the current culture, so 20 gives "20" and 17.5 gives
''' "17.5", unless UserGetFormattedValue returns True with its own text.
''' </summary>
Public ReadOnly Property VATRate_Formatted() As String
    Get
        Dim Formattedvalue As String = ""
        If UserGetFormattedValue("VATRate", Formattedvalue) = False Then Formattedvalue = String.Format("{0}", Me.VATRate)
        Return Formattedvalue
    End Get
End Property
''' <summary>
''' Gets or sets the value of VATRate on the underlying EventDelegate_SelectForOfferModel ItemModel
''' </summary>
<VSEditor("tblVATCode", "VATRate")>
Public Property VATRate() As Single
    Get
        ' Design mode reads 1; the Integer literal widens to Single.
        If Bootstrapper.IsDesignMode Then Return 1
        ' Nothing converts to 0 for a Single, which VATRate_Visible hides in ViewMode.
        If ItemModel Is Nothing Then Return Nothing
        Return ItemModel.VATRate
    End Get
    Set(ByVal value As Single)
        If ItemModel Is Nothing Then Return

        Dim OldValue As Single = ItemModel.VATRate

        ' VATRate_Formatted is re-notified with the raw rate so the displayed text follows it.
        If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then RaisePropertyChanged("VATRate") : RaisePropertyChanged("VATRate_Formatted")

        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified("VATRate", OldValue)
    End Set
End Property

Public ReadOnly Property VATRate_Label() As String
    Get
        Dim LabelDsc As String = ""

        If UserGetLabelDsc("VATRate", LabelDsc) = False Then
            'Get Default
            LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End If

        Return LabelDsc
    End Get
End Property    '  "tblVATCode", "VATRate"
Public ReadOnly Property VATRate_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("VATRate")
            Case CheckVisibilityEnum.Hide
                Return False
            Case CheckVisibilityEnum.Show
                Return True
            Case CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditModeEnum.ViewMode Then
                    ' A rate of exactly 0 hides the field in ViewMode; any non-zero rate is shown.
                    If Me.VATRate = 0 Then Return False Else Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property
Public ReadOnly Property VATRate_ToolTip() As String
    Get
        Dim ToolTipDsc As String = UserDefinedToolTip("VATRate")
        If ToolTipDsc = "" Then
            ToolTipDsc = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
        End If
        Return ToolTipDsc
    End Get
End Property
''' <summary>
''' Builds one row view model. ParentCollection is the owning list, and Attach decides whether the
''' row is added to that list and propagates its modified flag to it.
''' </summary>
Public Sub New(ByVal ParentCollection As EventDelegate_SelectForOfferViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()
    ' Design mode skips the collection link entirely, leaving ParentListCollection and Attached at
    ' their inherited defaults, so ParentCollection and RootViewModel yield Nothing there.
    If Not Bootstrapper.IsDesignMode Then
        ' The link is set before the Add below, so ParentCollection already resolves to this
        ' collection when the item is added to its VmList.
        Me.ParentListCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            ' Attached items register themselves in the collection's VmList. Passing False still
            ' links the row to the collection, but it is not listed there and its setters leave
            ' the collection's Modified flag alone.
            Me.ParentCollection.VmList.Add(Me)
        End If
    End If
' The item type text is set in every mode, design mode included, before initialisation runs.
Me.ItemTypeDsc = "EventDelegate_SelectForOffers"
    ' Runs last, after the parent link and item type are in place.
    InitialiseViewModel()
End Sub

''' <summary>
''' Returns the Root model for data collections that have multi-level parents. All parents roll up to one root parent
''' </summary>
Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' With no parent collection, as in design mode or when constructed with Nothing, there
            ' is no root. Otherwise the collection's own RootViewModel is returned, so every row
            ' of one collection reports the same root.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
End Class
