' Wraps one refund line record for binding and editing: its linked card transaction ID, manual
' reference, refund type, transaction and line IDs, and value. Each of the six editable field
' getters reads the loaded item model first and falls back to the lookup view model when no item
' model is present. Setters write only to the item model and then flag the item, and the parent
' collection when attached, as modified. Each field has label, tooltip and visibility companions
' that user code can override, and read-only properties show details of the linked card
' transaction from a cached lookup. Loading goes through GetItemAsync, which fetches by line ID
' and runs its hooks in order; SaveDataAsync writes the model and then mirrors the change into the
' sync tables.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLRefundLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "View Model Framework Partials"

    ''' <summary>
    ''' Cached lookup for the linked card transaction.
    ''' EnsureCardTransaction_CardTransactionLKLoadedAsync fills it and keeps it while its ID equals
    ''' CardTransaction. The CardTransaction setter raises a change for the lookup's name so bound
    ''' fields read it again.
    ''' </summary>
    Private m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel

#End Region

#Region "Refund Type Enums"

    ''' <summary>
    ''' Refund type pairs from GetEnumList, ordered by display text rather than by key, so a picker
    ''' lists them in text order. The list is rebuilt and sorted again on every read.
    ''' </summary>
    Public ReadOnly Property RefundTypeEnums As IEnumerable(Of KeyValuePair(Of DLRefundLineModel.RefundTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of DLRefundLineModel.RefundTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Finds the pair whose key equals the current RefundType. When no key matches, FirstOrDefault
    ''' returns a default pair, so callers must not assume the text is present.
    ''' </summary>
    Public ReadOnly Property SelectedRefundType As KeyValuePair(Of DLRefundLineModel.RefundTypeEnum, String)
        Get
            Return RefundTypeEnums.Where(Function(x As KeyValuePair(Of DLRefundLineModel.RefundTypeEnum, String)) x.Key = RefundType).FirstOrDefault()
        End Get
    End Property

#End Region


#Region "View Model Properties for all fields in the model"

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing for a line built without a
    ''' collection. RootViewModel checks for that, and the setters touch it only when Attached is
    ''' True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As DLRefundLineViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base item model. When it is Nothing the line is backed only by its
    ''' lookup view model: getters read from the lookup and every setter does nothing.
    ''' </summary>
    Public Property ItemModel() As DLRefundLineModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As DLRefundLineModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Field Properties: CardTransaction"

    <VSEditor("tblDLRefundLine", "CardTransaction")>
    Public Property CardTransaction() As Guid?
        Get
            ' In design mode each getter returns a fixed sample, so the designer never reaches a
            ' model or lookup.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                ' A null ID on the model is returned as Nothing rather than falling through to the
                ' lookup, so a loaded model always wins over lookup data.
                If ItemModel.CardTransaction.HasValue Then Return ItemModel.CardTransaction
                Return Nothing
            End If
            ' Without an item model the value is read from the lookup view model by column name.
            ' With neither, the getter returns Nothing.
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.GetValue(Of Guid?)("CardTransaction")
            Return Nothing
        End Get
        Set(ByVal value As Guid?)

            ' Assignments are ignored while no item model is loaded, so a line backed only by its
            ' lookup cannot be edited through this property.
            If Not ItemModel Is Nothing Then
                ' The old value is captured before ChangePropertyValue replaces the model field,
                ' so PropertyModified can report what it was.
                Dim PropertyOldValue = ItemModel.CardTransaction
                ' Notifications go out only when ChangePropertyValue reports a change. The
                ' visibility and lookup names are raised too, because in Edit mode visibility
                ' depends on whether an ID is present, and the card transaction details depend on
                ' which ID is set.
                If ChangePropertyValue(Of Guid?)(ItemModel.CardTransaction, value, "CardTransaction") Then
                    RaisePropertyChanged("CardTransaction")
                    RaisePropertyChanged("CardTransaction_Visible")
                    RaisePropertyChanged("CardTransaction_CardTransactionLK")
                End If
                ' These steps run even when the value did not change, so assigning the same ID
                ' still marks the item, and its collection when attached, as modified.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("CardTransaction", PropertyOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code may supply the label. When UserGetLabelDsc returns False, the localised
            ' string is looked up by field name with the English text as the default. The other
            ' _Label properties follow this pattern.
            If UserGetLabelDsc("CardTransaction", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the link: it reads True exactly when CardTransaction has a value.
    ''' </summary>
    Public Property CardTransaction_IsChecked As Boolean
        Get
            Return CardTransaction.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            Dim RecValue As Guid? = CardTransaction
            OldValue = RecValue.HasValue
            ' Clearing the box sets CardTransaction to Nothing through its setter, which does the
            ' modified bookkeeping. Ticking it changes no data, since there is no ID to pick here;
            ' it only raises the notifications and records the event.
            If value = False Then
                RecValue = Nothing
                CardTransaction = RecValue
            End If
            RaisePropertyChanged("CardTransaction_IsChecked")
            RaisePropertyChanged("CardTransaction_Visible")
            ' Records the checkbox state from before the assignment, worked out from the ID as it
            ' was then.
            PropertyModified(Of Boolean)("CardTransaction_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            ' Visibility rule used by most field companions. User code can force Hide or Show.
            ' When it returns Notspecified, Edit mode shows the field only if it holds a value,
            ' and every other view mode shows it. Any other enum value hides it. For example, in
            ' Edit mode with no card transaction linked this returns False.
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        Return CardTransaction.HasValue
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ToolTip As String
        Get
            ' A tooltip from user code wins unless it is empty; an empty one falls back to the
            ' localised default keyed on the field name plus _ToolTip.
            Dim s = UserDefinedToolTip("CardTransaction")
            If s = "" Then s = XperiosLanguage.GetLanguageString("CardTransaction_ToolTip", "Enter Card Transaction")
            Return s
        End Get
    End Property

#End Region

#Region "Field Properties: ManualRef"

    ''' <summary>
    ''' The editor attribute carries a maximum length of 50 for the table column. The setter itself
    ''' does not trim the text or check its length.
    ''' </summary>
    <VSEditor("tblDLRefundLine", "ManualRef", MaxLength:=50)>
    Public Property ManualRef() As String
        Get
            If IsDesignMode Then Return "(ManualRef Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.ManualRef
            End If
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.GetValue(Of String)("ManualRef")
            Return Nothing
        End Get
        Set(ByVal value As String)

            ' A Nothing assignment is ignored, so ManualRef can be emptied only by assigning an
            ' empty string. The rest mirrors the CardTransaction setter, including marking the
            ' item modified when the text is unchanged.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim PropertyOldValue = ItemModel.ManualRef
                    If ChangePropertyValue(Of String)(ItemModel.ManualRef, value, "ManualRef") Then
                        RaisePropertyChanged("ManualRef")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("ManualRef", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ManualRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ManualRef", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ManualRef", "Manual Ref")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ManualRef_Visible As Boolean
        Get
            ' For ManualRef, Notspecified in Edit mode tests the text rather than a HasValue flag.
            Select Case UserCodeCheckVisibility("ManualRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' VB string comparison treats Nothing as equal to an empty string, so both
                        ' a missing and an empty reference hide the field in Edit mode.
                        Return ManualRef <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ManualRef_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("ManualRef")
            If s = "" Then s = XperiosLanguage.GetLanguageString("ManualRef_ToolTip", "Enter Manual Ref")
            Return s
        End Get
    End Property

#End Region

#Region "Field Properties: RefundType"

    ''' <summary>
    ''' Maps the stored byte to display text: 0 None, 1 Card, 2 Other, 3 Failed. User code can
    ''' replace the text through UserGetFormattedValue. A value outside 0 to 3 formats as an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property RefundType_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("RefundType", FormattedValue) = True Then Return FormattedValue
            Select Case RefundType
                Case 0
                    Return "None"
                Case 1
                    Return "Card"
                Case 2
                    Return "Other"
                Case 3
                    Return "Failed"
            End Select
            Return ""
        End Get
    End Property

    <VSEditor("tblDLRefundLine", "RefundType")>
    Public Property RefundType() As Byte?
        Get
            If IsDesignMode Then Return CType(0, Byte)
            If Not ItemModel Is Nothing Then
                Return ItemModel.RefundType
            End If
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.GetValue(Of Byte?)("RefundType")
            Return Nothing
        End Get
        Set(ByVal value As Byte?)

            ' A Nothing assignment is ignored, so the refund type cannot be cleared through this
            ' property once it is set.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim PropertyOldValue = ItemModel.RefundType
                    ' RefundType_Formatted is raised with RefundType because its text is derived
                    ' from this value.
                    If ChangePropertyValue(Of Byte)(ItemModel.RefundType, value, "RefundType") Then
                        RaisePropertyChanged("RefundType")
                        RaisePropertyChanged("RefundType_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of Byte?)("RefundType", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RefundType_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The label falls back to the localised Refund Type text unless user code supplies
            ' one.
            If UserGetLabelDsc("RefundType", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("RefundType", "Refund Type")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RefundType_Visible As Boolean
        Get
            ' Unlike most fields here, Notspecified shows the refund type in every view mode, even
            ' in Edit mode when no type is set.
            Select Case UserCodeCheckVisibility("RefundType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundType_None_Visible As Boolean
        Get
            ' Per-option visibility for the refund type choices. The key is the field name plus
            ' the option name, so user code can hide a single option; the option is shown unless
            ' user code says Hide or returns an unlisted value.
            Select Case UserCodeCheckVisibility("RefundType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundType_Card_Visible As Boolean
        Get
            ' Same per-option rule for the Card choice.
            Select Case UserCodeCheckVisibility("RefundType_Card")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundType_Other_Visible As Boolean
        Get
            ' Same per-option rule for the Other choice.
            Select Case UserCodeCheckVisibility("RefundType_Other")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundType_Failed_Visible As Boolean
        Get
            ' Same per-option rule for the Failed choice.
            Select Case UserCodeCheckVisibility("RefundType_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundType_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("RefundType")
            ' Falls back to the localised Enter Refund Type text when user code gives no tooltip.
            If s = "" Then s = XperiosLanguage.GetLanguageString("RefundType_ToolTip", "Enter Refund Type")
            Return s
        End Get
    End Property

#End Region

#Region "Field Properties: TransID"

    <VSEditor("tblDLRefundLine", "TransID")>
    Public Property TransID() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransID
            End If
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.GetValue(Of Guid)("TransID")
            ' For a value-type field, Return Nothing gives the type's default value, not a null.
            ' Callers cannot tell "no data" from that default.
            Return Nothing
        End Get
        Set(ByVal value As Guid)

            ' TransID is edited only on a loaded model, like the other fields. It has no IsChecked
            ' companion because it is not nullable.
            If Not ItemModel Is Nothing Then
                Dim PropertyOldValue = ItemModel.TransID
                If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")
                    ' The TransID_TransIDLK name is raised as well, so anything bound to a lookup
                    ' keyed on this ID reads it again.
                    RaisePropertyChanged("TransID_TransIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("TransID", PropertyOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TransID", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so TransID is shown whenever user code leaves its
                    ' visibility unspecified.
                    If ViewMode = ViewModeEnums.Edit Then
                        Return True
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("TransID")
            If s = "" Then s = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
            Return s
        End Get
    End Property

#End Region

#Region "Field Properties: TransLineID"

    <VSEditor("tblDLRefundLine", "TransLineID")>
    Public Property TransLineID() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransLineID
            End If
            ' Without an item model the line ID is read from the lookup's ID column, not from a
            ' TransLineID column. GetItemAsync called with no ID relies on this to know which line
            ' to fetch.
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)

            If Not ItemModel Is Nothing Then
                Dim PropertyOldValue = ItemModel.TransLineID
                ' Only TransLineID is raised; nothing else in this class derives from it.
                If ChangePropertyValue(Of Guid)(ItemModel.TransLineID, value, "TransLineID") Then
                    RaisePropertyChanged("TransLineID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("TransLineID", PropertyOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransLineID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TransLineID", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with TransID, both branches return True, so the line ID is shown unless
                    ' user code hides it.
                    If ViewMode = ViewModeEnums.Edit Then
                        Return True
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransLineID_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("TransLineID")
            If s = "" Then s = XperiosLanguage.GetLanguageString("TransLineID_ToolTip", "Enter Trans Line ID")
            Return s
        End Get
    End Property

#End Region

#Region "Field Properties: TransValue"

    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("TransValue", FormattedValue) = True Then Return FormattedValue
            ' Unless user code formats it, the value uses the current culture's currency format.
            ' For example, 12.5 under en-GB gives £12.50.
            Return String.Format("{0:c}", TransValue)
        End Get
    End Property

    <VSEditor("tblDLRefundLine", "TransValue")>
    Public Property TransValue() As Decimal
        Get
            If IsDesignMode Then Return CType(1, Decimal)
            If Not ItemModel Is Nothing Then
                Return ItemModel.TransValue
            End If
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.GetValue(Of Decimal)("TransValue")
            Return Nothing
        End Get
        Set(ByVal value As Decimal)

            If Not ItemModel Is Nothing Then
                Dim PropertyOldValue = ItemModel.TransValue
                ' TransValue_Formatted is raised with TransValue because its text is derived from
                ' this number.
                If ChangePropertyValue(Of Decimal)(ItemModel.TransValue, value, "TransValue") Then
                    RaisePropertyChanged("TransValue")
                    RaisePropertyChanged("TransValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("TransValue", PropertyOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TransValue", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' In Edit mode a zero value hides the field, while any non-zero amount,
                        ' including a negative one, shows it.
                        Return TransValue <> 0
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("TransValue")
            If s = "" Then s = XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Enter Trans Value")
            Return s
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Typed view of the base LKViewModel. The constructor or InitLookupViewModel supplies it, and
    ''' getters read it only when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKDLRefundLineViewModel As LKDLRefundLineViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' The root comes from the parent collection, so a standalone line has no root and returns
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "ViewModel Initialisation"

    ''' <summary>
    ''' Builds a line around an existing model and optional lookup. ParentCollection may be Nothing,
    ''' and ParentViewModel then stays Nothing through the null-conditional. Attach True needs a
    ''' collection, because the line is added to its VmList and setters flag the collection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As DLRefundLineViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        MyBase.New()

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attaching adds the line to the collection's list before initialisation, so the
        ' collection already holds it when InitialiseViewModel runs.
        If Attach Then Me.ParentCollection.VmList.Add(Me)

        ' Description of the item type used by the base class for this record kind.
        Me.ItemTypeDsc = "DLRefundLines"

        ' Initialisation runs last, after the model, lookup, parent and flags are all assigned.
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a new lookup view model over a fresh empty lookup model, so lookup
    ''' reads start from a blank object rather than Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim l As New LKDLRefundLineViewModel With {
            .LKDLRefundLineModel = New Models.LKDLRefundLineModel()
        }
        LKViewModel = l
    End Sub

#End Region

#Region "View Model Navigation Properties"

    ''' <summary>
    ''' Full card transaction view model that GetCardTransaction loads on demand for TransactionRef.
    ''' It is separate from the lighter lookup cached in m_CardTransaction_CardTransactionLK.
    ''' </summary>
    Private _CardTransactionViewModel As CardTransactionViewModel

#Region "Lookup Field Properties: CardTransaction_CardTransactionLK"

    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction_TransDate() As Date
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' The lookup is read once into a local and reused for the check and the return. With
            ' no lookup, Return Nothing on a Date gives Date.MinValue.
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("CardTransaction_TransDate", FormattedValue) = True Then Return FormattedValue
            ' Formats with the current UI culture as two-digit day, abbreviated month name and
            ' two-digit year. Without a lookup, the Date.MinValue default is formatted instead of
            ' an empty string.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked with the prefixed key CardTransaction_TransDate, but the
            ' localised text uses the bare column name, so it is shared with any other TransDate
            ' label.
            If UserGetLabelDsc("CardTransaction_TransDate", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Date.MinValue is what the getter yields without a lookup, so in Edit
                        ' mode a missing card transaction hides this field.
                        Return CardTransaction_TransDate <> Date.MinValue
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction_TransValue() As Decimal
        Get
            If IsDesignMode Then Return CType(1, Decimal)
            ' Same single read of the lookup. Without one, the Decimal default of 0 is returned.
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("CardTransaction_TransValue", FormattedValue) = True Then Return FormattedValue
            ' Currency text in the current culture, so a missing lookup shows a formatted zero
            ' rather than blank.
            Return String.Format("{0:c}", CardTransaction_TransValue)
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The localised key TransValue is the same one the line's own TransValue label uses,
            ' so both show the same default text; user code tells them apart by the prefixed key.
            If UserGetLabelDsc("CardTransaction_TransValue", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' A zero amount, which is also what a missing lookup yields, hides the
                        ' field in Edit mode.
                        Return CardTransaction_TransValue <> 0
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction_InvoiceTransID() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' A nullable Guid is passed through, so both a missing lookup and a lookup with no
                ' invoice give Nothing.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_InvoiceTransID", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' In Edit mode the field shows only when the card transaction points at an
                        ' invoice transaction.
                        Return CardTransaction_InvoiceTransID.HasValue
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "PaymentScheduleLine")>
    Public ReadOnly Property CardTransaction_PaymentScheduleLine() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Nothing here means either that no lookup is loaded or that the lookup has no
                ' schedule line.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.PaymentScheduleLine
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_PaymentScheduleLine", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Shown in Edit mode only when a schedule line is linked.
                        Return CardTransaction_PaymentScheduleLine.HasValue
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction_CardTransRef() As String
        Get
            If IsDesignMode Then Return "(CardTransRef Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Strings from the lookup pass through unchanged; the editor attribute gives the
                ' column length of 100.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.CardTransRef
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_CardTransRef", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Nothing and empty both hide the reference in Edit mode, by VB string
                        ' comparison.
                        Return CardTransaction_CardTransRef <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_AuthorisationCode() As String
        Get
            If IsDesignMode Then Return "(AuthorisationCode Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through unchanged from the lookup, or Nothing when none is loaded.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.AuthorisationCode
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_AuthorisationCode", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when no authorisation code is present.
                        Return CardTransaction_AuthorisationCode <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_SecurityKey() As String
        Get
            If IsDesignMode Then Return "(SecurityKey Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through unchanged from the lookup, or Nothing when none is loaded.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.SecurityKey
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_SecurityKey", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when the lookup has no value for it.
                        Return CardTransaction_SecurityKey <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CustomerRef() As String
        Get
            If IsDesignMode Then Return "(CustomerRef Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through unchanged from the lookup, or Nothing when none is loaded.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.CustomerRef
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_CustomerRef", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when no customer reference is present.
                        Return CardTransaction_CustomerRef <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardTransaction_Last4Digits() As String
        Get
            If IsDesignMode Then Return "(Last4Digits Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through as stored; the editor attribute gives a column length of 4.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.Last4Digits
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_Last4Digits", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when the lookup has no digits.
                        Return CardTransaction_Last4Digits <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_CardType() As String
        Get
            If IsDesignMode Then Return "(CardType Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through unchanged from the lookup, or Nothing when none is loaded.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.CardType
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_CardType", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when no card type is present.
                        Return CardTransaction_CardType <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardTransaction_Expires() As String
        Get
            If IsDesignMode Then Return "(Expires Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through as stored text; the editor attribute gives a column length of 5.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.Expires
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_Expires", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Expires", "Expires")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when no expiry text is present.
                        Return CardTransaction_Expires <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property CardTransaction_Status() As String
        Get
            ' The design-mode sample is the code that CardTransaction_Status_Formatted shows as
            ' Creating.
            If IsDesignMode Then Return "C"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.Status
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("CardTransaction_Status", FormattedValue) = True Then Return FormattedValue
            ' Nothing is handled before Select Case, so a missing status gives an empty string.
            ' The codes C, F and S map to Creating, Failed and Success, and any other code gives
            ' an empty string.
            If CardTransaction_Status Is Nothing Then Return ""
            Select Case CardTransaction_Status
                Case "C"
                    Return "Creating"
                Case "F"
                    Return "Failed"
                Case "S"
                    Return "Success"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_Status", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' In Edit mode the raw status code, not its formatted text, decides
                        ' visibility; Nothing or empty hides it.
                        Return CardTransaction_Status <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Creating_Visible As Boolean
        Get
            ' Per-option visibility for the status values, keyed as the status field name plus the
            ' option name; shown unless user code hides it.
            Select Case UserCodeCheckVisibility("CardTransaction_Status_Creating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Failed_Visible As Boolean
        Get
            ' Same per-option rule for the Failed status.
            Select Case UserCodeCheckVisibility("CardTransaction_Status_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Success_Visible As Boolean
        Get
            ' Same per-option rule for the Success status.
            Select Case UserCodeCheckVisibility("CardTransaction_Status_Success")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property CardTransaction_StatusDetail() As String
        Get
            If IsDesignMode Then Return "(StatusDetail Value)"
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Passed through unchanged; the editor attribute gives a column length of 250.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.StatusDetail
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_StatusDetail", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' Hidden in Edit mode when there is no detail text.
                        Return CardTransaction_StatusDetail <> ""
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction_ParentCardTransaction() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' Nothing both when no lookup is loaded and when the card transaction has no
                ' parent.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.ParentCardTransaction
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_ParentCardTransaction", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' In Edit mode shown only when a parent card transaction is linked.
                        Return CardTransaction_ParentCardTransaction.HasValue
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue() As Decimal
        Get
            If IsDesignMode Then Return CType(1, Decimal)
            Dim _CardTransaction_CardTransactionLK = Me.CardTransaction_CardTransactionLK
            If _CardTransaction_CardTransactionLK Is Nothing Then
                ' The Decimal default of 0 stands in when no lookup is loaded.
                Return Nothing
            Else : Return _CardTransaction_CardTransactionLK.RefundedValue
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("CardTransaction_RefundedValue", FormattedValue) = True Then Return FormattedValue
            ' Currency text in the current culture, following the same override rule as the other
            ' formatted values.
            Return String.Format("{0:c}", CardTransaction_RefundedValue)
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CardTransaction_RefundedValue", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnums.Edit Then
                        ' A zero refunded amount hides the field in Edit mode, the same as a
                        ' missing lookup.
                        Return CardTransaction_RefundedValue <> 0
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' GetCardTransaction sets it before its load starts and resets it to Nothing when the load
    ''' fails. It is plain storage and raises no change notification.
    ''' </summary>
    Public Property CardTransactionViewModel() As CardTransactionViewModel
        Get
            Return _CardTransactionViewModel
        End Get
        Set(ByVal value As CardTransactionViewModel)
            _CardTransactionViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Reference shown for the refund. When RefundType is 1, which RefundType_Formatted shows as
    ''' Card, it is the card transaction's reference; for any other type it is ManualRef. A Nothing
    ''' RefundType makes the comparison false, so it also yields ManualRef.
    ''' </summary>
    Public ReadOnly Property TransactionRef As String
        Get
            If RefundType = 1 Then
                ' The first read with no card view model starts a background load and returns
                ' Nothing. When the load succeeds it raises TransactionRef, and the next read
                ' returns CardTransRef from the loaded view model.
                If CardTransactionViewModel Is Nothing Then
                    GetCardTransaction()
                    Return Nothing
                Else
                    Return CardTransactionViewModel.CardTransRef
                End If
            Else
                Return ManualRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Load of the full card transaction, started from the TransactionRef getter without being
    ''' awaited. The caller learns that it finished only through the TransactionRef change
    ''' notification.
    ''' </summary>
    Private Async Sub GetCardTransaction()

        ' With no linked ID nothing is created, so every later TransactionRef read calls this
        ' again and keeps returning Nothing.
        If Not CardTransaction.HasValue Then Return

        ' The view model is assigned before the await, so a TransactionRef read during the load
        ' finds it set and does not start a second load.
        CardTransactionViewModel = New CardTransactionViewModel(Nothing, False, Nothing, Nothing, False)

        ' CardTransaction must hold a value here. Calling .Value on an empty Guid? throws
        ' InvalidOperationException, so a line with no linked card transaction returns above
        ' before any load starts.
        Dim SR = Await CardTransactionViewModel.GetItemAsync(CardTransaction.Value, 0)

        ' On failure the error is shown and TransactionRef is not raised again; the next read
        ' tries the load again.
        If SR.Success = False Then
            BaseViewModel.DisplayErrorMessage("LoadAsync Card Transaction", SR.ErrorContext, True, Nothing)
            CardTransactionViewModel = Nothing
        Else
            ' Raising TransactionRef makes bindings read it again, and that read now returns the
            ' loaded CardTransRef.
            RaisePropertyChanged("TransactionRef")
        End If

    End Sub

#End Region

#End Region

#Region "View Model Methods"

    ''' <summary>
    ''' Fetches the line only when no item model is present. Otherwise it returns a new reply
    ''' context at once without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Not Me.ItemModel Is Nothing Then Return New ServerReplyContext

        ' With no item model, the no-argument overload uses TransLineID, which then comes from the
        ' lookup's ID column.
        Return Await GetItemAsync(0)

    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Loads by the line's own ID, passing the dependants mask through.
        Return Await GetItemAsync(TransLineID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before anything else, so the hooks and later steps
        ' can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no update is needed, a new reply context is
        ' returned and the current model is kept.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Lookups load here only for a standalone line; a line inside a collection skips this
        ' step.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        Dim result = Await New DLRefundLineProxy(UseMaster, False).GetDLRefundLineModelAsync(ID)

        ' A failed fetch skips the block below, and its reply is returned unchanged with ItemModel
        ' untouched.
        If result.Success Then

            'Check whether item found
            If result.Model Is Nothing Then
                ' A successful call that finds no record becomes a failure with a not-found error
                ' naming the ID, so callers handle it like any other failure.
                result.ResultInformation = ""
                result.Success = False

                result.ErrorContext = New ErrorContext($"DLRefundLine with ID {ID} not found", "", "")

                Return result.ToServerReplyContext
            End If

            ' The model is replaced before the linked tables and the after-get hook run. If either
            ' fails, the method returns early with the new model in place and Modified not
            ' cleared.
            Me.ItemModel = result.Model

            ' Linked tables load only after the model is set, since they may depend on its values.
            Dim lltResult = Await LoadLinkedTablesAsync()
            If Not lltResult.Success Then Return lltResult

            ' The after-get hook runs last, so it sees the model and any linked tables already
            ' loaded.
            Dim agiResult = Await AfterGetItemAsync()
            If Not agiResult.Success Then Return agiResult

            ' Freshly loaded data counts as unmodified. This line is reached only when every
            ' earlier step succeeded.
            Modified = False

        End If

        Return result.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Completes at once with a new reply context; no linked tables are fetched for this line.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext) 'This is used to load linked tables
    End Function

    ''' <summary>
    ''' Returns a completed new reply context, so the linked-table step in GetItemAsync never fails
    ''' for this line.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext) 'This is used to load linked tables
    End Function

    ''' <summary>
    ''' Saves through the before hook, the proxy update and the after hook in that order, stopping
    ''' at the first failure. Modified is cleared and the sync tables are updated only after all
    ''' three succeed.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' User code can block the save. A failing reply from it is returned before anything is
        ' written.
        Dim SRC = Await BeforeUpdateUserCodeAsync()
        If Not SRC.Success Then Return SRC

        ' One proxy instance serves both the update and the sync step below.
        Dim dlp As New DLRefundLineProxy(UseMaster, False)

        ' ItemModel must be loaded here; the whole model is sent, not just the changed fields.
        SRC = Await dlp.UpdateDLRefundLineModelAsync(ItemModel)
        If Not SRC.Success Then Return SRC

        ' The after hook runs only once the update has succeeded. If it fails, the method returns
        ' before Modified is cleared, although the record is already written.
        SRC = Await AfterUpdateUserCodeAsync()
        If Not SRC.Success Then Return SRC

        'Reset all modified flags for all of the items in the collection
        Modified = False

        'Update LK Tables with the latest data
        Await UpdateLKDataAsync(dlp)

        ' The reply returned is the after hook's; the outcome of the sync step is not part of it.
        Return SRC

    End Function

    ''' <summary>
    ''' Mirrors the saved change into the sync tables. An added or modified model is sent as a new
    ''' model carrying the six field values, read through this view model's properties; a deleted
    ''' one is removed by TransLineID. A model with neither flag produces no call. ItemModel must be
    ''' present, since its flags are read first.
    ''' </summary>
    Public Overloads Async Function UpdateLKDataAsync(ByVal DLRefundLineProxy As DLRefundLineProxy) As Task

        ' WasAddedOrModified is checked first, so a model with both flags set is sent as an update
        ' and not deleted.
        If (ItemModel.WasAddedOrModified) Then
            Await DLRefundLineProxy.UpdateDLRefundLineToSyncAsync(True,
              New DLRefundLineModel() With {
               .TransLineID = TransLineID,
              .TransID = TransID,
              .RefundType = RefundType,
              .CardTransaction = CardTransaction,
              .ManualRef = ManualRef,
              .TransValue = TransValue
              })
        ElseIf (ItemModel.WasDeleted) Then
            ' Deletion needs only the line ID; no other field is sent.
            Await DLRefundLineProxy.DeleteDLRefundLineToSyncAsync(True, TransLineID)
        End If

    End Function

    ''' <summary>
    ''' This line has no lookups to fetch. It marks them loaded and reports True, so the standalone
    ''' path in GetItemAsync always succeeds here.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Async Function EnsureCardTransaction_CardTransactionLKLoadedAsync() As Task
        ' The lookup is fetched only while a card transaction is set and nothing matching it is
        ' cached. A failure is shown to the user rather than returned, so callers cannot tell
        ' whether the load worked; the cached lookup then stays as it was.
        If CardTransaction Is Nothing Then Return
        ' For example, if the cached lookup's ID equals CardTransaction nothing is fetched. After
        ' CardTransaction changes to another ID the two differ, and the lookup is fetched again.
        If m_CardTransaction_CardTransactionLK IsNot Nothing AndAlso m_CardTransaction_CardTransactionLK.ID = CardTransaction.Value Then Return
        ' The lookup is fetched by card transaction ID through the card transaction proxy, using
        ' the same UseMaster setting as the line's own loads.
        Dim SR = Await New CardTransactionProxy(UseMaster, False).CardTransactionLookupItemAsync(CardTransaction.Value)

        If Not SR.Success Then
            DisplayErrorMessage("LoadLookupsAsync Card Transaction", SR.ErrorContext, Nothing)
        Else
            ' The fetched model is wrapped in a new lookup view model that replaces the cache. The
            ' lookup name is raised so bindings on the CardTransaction_ fields read it again.
            m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = SR.Model}
            RaisePropertyChanged("CardTransaction_CardTransactionLK")
        End If
    End Function

#End Region

End Class
