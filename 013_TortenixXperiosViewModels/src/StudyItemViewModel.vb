' Presents one study item record to a bound UI by wrapping a StudyItemModel held in the base
' class's ItemModelBase; when no model is loaded, it reads the same columns from a lookup view
' model instead. When a model is loaded, each editable property writes through to it, raises
' change notices for itself and its derived display properties, marks the model and owning
' collection modified, then calls PropertyModified so per-property follow-up runs last. Labels,
' tooltips, formatting and visibility first consult user-code hooks, then fall back to language
' strings or built-in rules. Loading goes through GetItemAsync and the StudyItemProxy. Saving runs
' the before hook, the proxy update and the after hook, then syncs the lookup copy, while ledger
' code lookup lists are shared through the parent collection when one exists.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

''' <summary>
''' a view model that represents a single item of 
''' StudyItem List
''' </summary> 
Partial Public Class StudyItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region " View Model "

#Region " View Model - List & Parent Constructors "
    ''' <summary>
    ''' Stores the parent links, model and lookup view model before anything else, so
    ''' InitialiseViewModel, called last, sees a fully populated object. When Attach is True the
    ''' item adds itself to the parent collection's VmList, so an attached item needs a non-null
    ''' ParentCollection. A detached item built with no parent loads its own lookups later in
    ''' GetItemAsync.
    ''' </summary>
    Public Sub New(ParentCollection As StudyItemViewModelCollection,
                   Attach As Boolean,
                   ItemModel As Core.IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)
        ' save parent
        MyBase.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no collection is given,
        ' instead of throwing.
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        ' save model
        MyBase.ItemModelBase = ItemModel
        ' Me. is required because the parameter has the same name as the property; without it the
        ' assignment would target the parameter itself.
        Me.LKViewModel = LKViewModel
        ' attach
        MyBase.Attached = Attach

        ' set complex property
        MyBase.ComplexViewModel = ComplexViewModel

        ' if attach 
        If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        ' Set ItemTypeDsc
        ItemTypeDsc = "StudyItems"
        ' initialise view model
        InitialiseViewModel()
    End Sub
#End Region

#Region " View Model - Properties & Methods "

    ''' <summary>
    ''' Initialise Look Up View Models
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitLookupViewModel()
        ' Builds a fresh lookup view model around an empty LKStudyItemModel and replaces whatever
        ' LKViewModel the item held, so the getters' lookup fallback then reads from this new
        ' model.
        Dim LKVM As New LKStudyItemViewModel
        LKVM.LKStudyItemModel = New LKStudyItemModel
        Me.LKViewModel = LKVM
    End Sub

    ''' <summary>
    ''' Modified 
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="OldValue"></param>
    ''' <param name="SetModified"></param>
    ''' <remarks></remarks>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handling runs first, so anything it does with the old value happens before the
        ' extra notices raised below.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        ' Each LedgerCode assignment that reaches the setter's model branch passes through here,
        ' and this is where the LedgerCode_LedgerCodeRef change notice is raised; the setter
        ' itself raises the Dsc and Type wrappers. Further derived notices belong here as new Case
        ' branches keyed on the property name string the setters pass in.
        Select Case PropertyName
            Case "LedgerCode"
                RaisePropertyChanged("LedgerCode_LedgerCodeRef")

        End Select
    End Sub

#End Region

#End Region

#Region " Look Up View Model LedgerCodeLK "
    ' store parent to make lookup lists available down the chain for new items
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    ''' <summary>
    ''' Ledger Code Look Up List , delegate to parent if available
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            ' Items in a collection read the collection's list, so all siblings share one lookup
            ' list and a single load serves them all; the private field is used only by an item
            ' with no parent.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LedgerCodeLK
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            ' The setter writes the private field even when a parent exists, so for a parented
            ' item the value set here is not what the getter returns. On an actual change it
            ' raises LedgerCode so bindings on the key re-read against the new list.
            If Me.ChangePropertyValue(m_LedgerCodeLK, value, "") Then
                RaisePropertyChanged("LedgerCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ledger Code Look Up List filtered to the available items
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            ' OnDemand Lookup
            Dim LKAvailableItems As IEnumerable(Of LKLedgerCodeViewModel) = Me.GetAvailableLK(Of LKLedgerCodeViewModel)()
            ' A non-null result from the GetAvailableLK hook wins outright and the default
            ' filtering below is skipped.
            If LKAvailableItems IsNot Nothing Then Return LKAvailableItems.ToList

            ' default lookup handling 
            If LedgerCodeLK IsNot Nothing Then
                ' Falls back to filtering the shared or local list on the "LedgerCode" column.
                Return Me.FilterLookup("LedgerCode", LedgerCodeLK)
            End If
            ' Reached when no list is loaded yet, so bindings see no items until LoadLookupsAsync
            ' has run.
            Return Nothing
        End Get
    End Property
#End Region

#Region " Dependant LedgerCode_LedgerCode View Model Properties "

    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel


    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' Design mode returns a placeholder so designers show text without any loaded lookup.
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            ' Reads through LedgerCode_LedgerCodeLK; the null-conditional yields Nothing when no
            ' ledger entry is resolved.
            Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim CustomLabel As String = ""
            ' UserGetLabelDsc fills CustomLabel by reference and returns True only when user code
            ' supplies a label; otherwise the localized string is used, with the English text as
            ' fallback. Every _Label property below follows this same shape.
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            ' Visibility resolves in order: an explicit Hide or Show from user code decides,
            ' Notspecified applies the built-in rule, and any other enum value hides. Example:
            ' with no user rule and ViewMode Editor, a missing ledger entry gives a Nothing
            ' description, which VB's = "" treats as empty, so the field is hidden; in any other
            ' view mode it shows.
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Editor
                            If LedgerCode_LedgerCodeDsc = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCodeLK Wrapper to LedgerCodeLKs LKLedgerCodeViewModel.LedgerCodeRef
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            ' Returns Nothing rather than throwing when the lookup entry is absent.
            Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Editor
                            If LedgerCode_LedgerCodeRef = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCodeLK Wrapper to LedgerCodeLKs LKLedgerCodeViewModel.LedgerCodeType
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            ' The design-mode value 10 matches the "Asset" case in the formatted property, so
            ' designers show a mapped label.
            If Bootstrapper.IsDesignMode Then Return 10
            ' If collapses a missing lookup entry to 0, which has no case in the formatted
            ' property and so displays as an empty string.
            Return If(LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
        End Get
    End Property


    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            Dim FormatString As String = ""
            ' When the user formatting hook returns True, its text is the final value and the
            ' built-in mapping is bypassed.
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", FormatString) = True Then Return FormatString


            ' Example: a ledger type of 60 gives "Income" and 10 gives "Asset"; 0 or any other
            ' number gives "".
            Select Case LedgerCode_LedgerCodeType
                Case 10
                    Return "Asset"
                Case 60
                    Return "Income"
            End Select

            Return ""
        End Get
    End Property


    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If
        End Get
    End Property


    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Editor
                            ' In Editor mode a type of 0, which is what the getter returns when no
                            ' ledger entry is found, hides the field.
                            If LedgerCode_LedgerCodeType = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "on-demand" check (for this value) for visibility to display radiobox
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            ' Per-option visibility for the Asset radio choice: Notspecified shows it regardless
            ' of view mode or current value, so only user code can hide it.
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "on-demand" check (for this value) for visibility to display radiobox
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            ' Same rule as the Asset option: without a user Hide, the Income choice is shown.
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            ' The Notspecified branch here applies no view-mode rule, so without a user rule the
            ' field shows in every mode.
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " StudyItem Properties "

#Region " Parent ViewModel List "

    Public ReadOnly Property ParentCollection As StudyItemViewModelCollection
        Get
            ' CType throws InvalidCastException if the base holds a different collection type; a
            ' Nothing base passes through as Nothing, which RootViewModel and the lookup getter
            ' test for.
            Return CType(MyBase.ParentListCollection, StudyItemViewModelCollection)
        End Get
    End Property
#End Region

#Region " StudyItemModel "

    ''' <summary>
    ''' hides the item model base to replace with the correct class object to expose correct property names to the UI layer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ItemModel As StudyItemModel
        Get
            ' Same cast rule: a base model of another type throws, while Nothing passes through,
            ' and every data getter and setter below branches on that Nothing.
            Return CType(MyBase.ItemModelBase, StudyItemModel)
        End Get
        Set(value As StudyItemModel)
            ' Storing here raises no change notices, so bindings on the data properties do not
            ' refresh from this assignment alone.
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region

#Region " Cost Property "
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim FormatString As String = ""
            If UserGetFormattedValue("Cost", FormatString) = True Then Return FormatString
            ' With no user format, {0:c} applies the current culture's currency format; for
            ' example, 12.5 under en-US gives "$12.50".
            Return String.Format("{0:c}", Cost)
        End Get
    End Property
    <Tortenix.Xperios.Core.VSEditor("tblStudyItem", "Cost")>
    Public Property Cost As Decimal
        Get
            ' The read order is design-mode placeholder, then the loaded model, then the lookup
            ' view model's "Cost" column, then 0 when neither source exists.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Cost
            If LKStudyItemViewModel IsNot Nothing Then Return LKStudyItemViewModel.GetValue(Of Decimal)("Cost")
            Return 0
        End Get
        Set(value As Decimal)
            ' Without a loaded model the assignment is dropped; the lookup view model is never
            ' written to.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.Cost
                ' ChangePropertyValue writes the field by reference and returns True only on a
                ' real change, so the notices fire only then. The Cost_Formatted notice keeps the
                ' currency text in step with the number.
                If Me.ChangePropertyValue(ItemModel.Cost, value, "Cost") = True Then
                    RaisePropertyChanged("Cost")
                    RaisePropertyChanged("Cost_Formatted")
                End If
                ' These steps run on every assignment, changed or not: the model is marked
                ' modified, an attached item flags its parent collection, the item's Modified is
                ' set, and PropertyModified runs with the value captured before the write.
                ItemModel.MarkAsModified()
                ' Only attached items touch ParentCollection, so a detached item with no
                ' collection does not dereference it here.
                If MyBase.Attached = True Then Me.ParentCollection.Modified = True
                ' raise modified event
                MyBase.Modified = True
                ' call custom code for further procesing
                Me.PropertyModified("Cost", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("Cost", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Editor
                            ' In Editor mode a zero cost hides the field when user code gives no
                            ' rule; for example, Cost 0 is hidden and Cost 5 is shown.
                            If Cost = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim TIPText As String = UserDefinedToolTip("Cost")
            ' VB's = "" is also True for Nothing, so a hook that returns Nothing falls back to the
            ' localized tooltip as well. The other _ToolTip properties use the same fallback.
            If TIPText = "" Then TIPText = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            Return TIPText
        End Get
    End Property
#End Region

#Region " LedgerCode Property "
    <Tortenix.Xperios.Core.VSEditor("tblStudyItem", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same source order as Cost, reading the lookup's "LedgerCode" column when no model is
            ' loaded.
            If ItemModel IsNot Nothing Then Return ItemModel.LedgerCode
            If LKStudyItemViewModel IsNot Nothing Then Return LKStudyItemViewModel.GetValue(Of Guid)("LedgerCode")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Same write-through sequence as Cost; the lookup-derived display properties raised
            ' below all depend on this key.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.LedgerCode
                If Me.ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") = True Then
                    RaisePropertyChanged("LedgerCode")
                    ' Dependent ledger properties read through LedgerCode_LedgerCodeLK, so that
                    ' name and the dependent names are raised with the key.
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                    RaisePropertyChanged("LedgerCode_LedgerCodeDsc")
                    RaisePropertyChanged("LedgerCode_LedgerCodeDsc_Visible")
                    RaisePropertyChanged("LedgerCode_LedgerCodeRef_Visible")
                    RaisePropertyChanged("LedgerCode_LedgerCodeType")
                    RaisePropertyChanged("LedgerCode_LedgerCodeType_Formatted")
                    RaisePropertyChanged("LedgerCode_LedgerCodeType_Visible")
                End If
                ' As with Cost, this runs whether or not the key changed, and PropertyModified
                ' then raises the LedgerCode_LedgerCodeRef notice.
                ItemModel.MarkAsModified()
                If MyBase.Attached = True Then Me.ParentCollection.Modified = True
                ' raise modified event
                MyBase.Modified = True
                ' call custom code for further procesing
                Me.PropertyModified("LedgerCode", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("LedgerCode", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            ' Notspecified shows the key field in every view mode.
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim TIPText As String = UserDefinedToolTip("LedgerCode")
            If TIPText = "" Then TIPText = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            Return TIPText
        End Get
    End Property
#End Region

#Region " Study Property "
    <Tortenix.Xperios.Core.VSEditor("tblStudyItem", "Study")>
    Public Property Study As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model loaded, the study key comes from the lookup's "Study" column.
            If ItemModel IsNot Nothing Then Return ItemModel.Study
            If LKStudyItemViewModel IsNot Nothing Then Return LKStudyItemViewModel.GetValue(Of Guid)("Study")
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Study
                ' On a change, Study_StudyLK is also notified so a bound study lookup re-resolves
                ' from the new key.
                If Me.ChangePropertyValue(ItemModel.Study, value, "Study") = True Then
                    RaisePropertyChanged("Study")
                    RaisePropertyChanged("Study_StudyLK")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached = True Then Me.ParentCollection.Modified = True
                ' raise modified event
                MyBase.Modified = True
                ' call custom code for further procesing
                Me.PropertyModified("Study", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("Study", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("Study", "Study")
            End If
        End Get
    End Property

    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Study_ToolTip As String
        Get
            Dim TIPText As String = UserDefinedToolTip("Study")
            If TIPText = "" Then TIPText = XperiosLanguage.GetLanguageString("Study_ToolTip", "Enter Study")
            Return TIPText
        End Get
    End Property
#End Region

#Region " StudyItem Property "
    <Tortenix.Xperios.Core.VSEditor("tblStudyItem", "StudyItem")>
    Public Property StudyItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.StudyItem
            ' The lookup fallback reads the "ID" column, not "StudyItem", so an unloaded item
            ' reports the lookup's ID as its key, and GetItemAsync fetches the record by that key.
            If LKStudyItemViewModel IsNot Nothing Then Return LKStudyItemViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.StudyItem
                ' Only StudyItem itself is notified on a change; no display property in this class
                ' derives from the key.
                If Me.ChangePropertyValue(ItemModel.StudyItem, value, "StudyItem") = True Then
                    RaisePropertyChanged("StudyItem")

                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached = True Then Me.ParentCollection.Modified = True
                ' raise modified event
                MyBase.Modified = True
                ' call custom code for further procesing
                Me.PropertyModified("StudyItem", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyItem_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("StudyItem", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("StudyItem", "Study Item")
            End If
        End Get
    End Property

    Public ReadOnly Property StudyItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyItem_ToolTip As String
        Get
            Dim TIPText As String = UserDefinedToolTip("StudyItem")
            If TIPText = "" Then TIPText = XperiosLanguage.GetLanguageString("StudyItem_ToolTip", "Enter Study Item")
            Return TIPText
        End Get
    End Property
#End Region

#Region " StudyItemDsc Property "
    <Tortenix.Xperios.Core.VSEditor("tblStudyItem", "StudyItemDsc", MaxLength:=100)>
    Public Property StudyItemDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(StudyItemDsc Value)"
            ' Same source order as the other columns, reading the lookup's "StudyItemDsc" column.
            If ItemModel IsNot Nothing Then Return ItemModel.StudyItemDsc
            If LKStudyItemViewModel IsNot Nothing Then Return LKStudyItemViewModel.GetValue(Of String)("StudyItemDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, just like the no-model case, so a binding pushing
            ' Nothing leaves the model and the modified flags untouched, whereas an empty string
            ' is written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.StudyItemDsc
                If Me.ChangePropertyValue(ItemModel.StudyItemDsc, value, "StudyItemDsc") = True Then
                    RaisePropertyChanged("StudyItemDsc")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached = True Then Me.ParentCollection.Modified = True
                ' raise modified event
                MyBase.Modified = True
                ' call custom code for further procesing
                Me.PropertyModified("StudyItemDsc", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyItemDsc_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("StudyItemDsc", CustomLabel) = True Then
                Return CustomLabel
            Else
                ' The default label text is the same "Study Item" as the StudyItem key's label, so
                ' the two differ only when user code supplies a label.
                Return XperiosLanguage.GetLanguageString("StudyItemDsc", "Study Item")
            End If
        End Get
    End Property

    Public ReadOnly Property StudyItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Editor
                            ' In Editor mode an empty or Nothing description hides the field when
                            ' user code gives no rule.
                            If StudyItemDsc = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyItemDsc_ToolTip As String
        Get
            Dim TIPText As String = UserDefinedToolTip("StudyItemDsc")
            If TIPText = "" Then TIPText = XperiosLanguage.GetLanguageString("StudyItemDsc_ToolTip", "Enter Study Item")
            Return TIPText
        End Get
    End Property
#End Region

#Region " StudyItemType Property "
    Public ReadOnly Property StudyItemType_Formatted As String
        Get
            Dim FormatString As String = ""
            If UserGetFormattedValue("StudyItemType", FormatString) = True Then Return FormatString
            ' A Nothing type returns "" straight away, before any code comparison.
            If StudyItemType Is Nothing Then Return ""

            ' Example: "C" gives "Core Subject" and "E" gives "Elective". The comparison uses the
            ' default binary text compare, so "c" or any other code gives "".
            Select Case StudyItemType
                Case "C" : Return "Core Subject"
                Case "E" : Return "Elective"
            End Select
            Return ""
        End Get
    End Property
    <Tortenix.Xperios.Core.VSEditor("tblStudyItem", "StudyItemType", MaxLength:=1)>
    Public Property StudyItemType As String
        Get
            ' Design mode shows "C", which the formatted property maps to "Core Subject".
            If Bootstrapper.IsDesignMode Then Return "C"
            If ItemModel IsNot Nothing Then Return ItemModel.StudyItemType
            If LKStudyItemViewModel IsNot Nothing Then Return LKStudyItemViewModel.GetValue(Of String)("StudyItemType")
            Return Nothing
        End Get
        Set(value As String)
            ' As with StudyItemDsc, Nothing is ignored. The formatted text is notified together
            ' with the code so the displayed label follows it.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.StudyItemType
                If Me.ChangePropertyValue(ItemModel.StudyItemType, value, "StudyItemType") = True Then
                    RaisePropertyChanged("StudyItemType")
                    RaisePropertyChanged("StudyItemType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached = True Then Me.ParentCollection.Modified = True
                ' raise modified event
                MyBase.Modified = True
                ' call custom code for further procesing
                Me.PropertyModified("StudyItemType", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyItemType_Label As String
        Get
            Dim CustomLabel As String = ""
            If UserGetLabelDsc("StudyItemType", CustomLabel) = True Then
                Return CustomLabel
            Else
                Return XperiosLanguage.GetLanguageString("StudyItemType", "Study Item Type")
            End If
        End Get
    End Property

    Public ReadOnly Property StudyItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyItemType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Editor
                            ' In Editor mode an empty or Nothing type hides the field when user
                            ' code gives no rule.
                            If StudyItemType = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "on-demand" check (for this value) for visibility to display radiobox
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StudyItemType_Core_Visible As Boolean
        Get
            ' Per-option visibility for the Core radio choice; Notspecified shows it, so only user
            ' code hides it.
            Select Case UserCodeCheckVisibility("StudyItemType_Core")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "on-demand" check (for this value) for visibility to display radiobox
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StudyItemType_Elective_Visible As Boolean
        Get
            ' Same rule for the Elective choice: shown unless user code returns Hide or an
            ' unlisted value.
            Select Case UserCodeCheckVisibility("StudyItemType_Elective")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyItemType_ToolTip As String
        Get
            Dim TIPText As String = UserDefinedToolTip("StudyItemType")
            If TIPText = "" Then TIPText = XperiosLanguage.GetLanguageString("StudyItemType_ToolTip", "Enter Study Item Type")
            Return TIPText
        End Get
    End Property
#End Region

#Region " Look Up ViewModels "

    ''' <summary>
    ''' Typed view of the base LKViewModel, which the data getters use as their fallback source when
    ''' no ItemModel is loaded; CType throws if the base holds another lookup type.
    ''' </summary>
    Public ReadOnly Property LKStudyItemViewModel As LKStudyItemViewModel
        Get
            Return CType(MyBase.LKViewModel, LKStudyItemViewModel)
        End Get
    End Property

#End Region

#End Region

#Region " Properties "
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A detached item without a collection has no root; otherwise the root comes from the
            ' parent collection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
#End Region

#Region " Methods "

    ''' <summary>
    ''' Check if the StudyItem item is loaded in Memory
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' A loaded model short-circuits with a fresh reply context and no server call; otherwise
        ' the item is fetched by its current key with no dependants.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync(0)
    End Function

    ' Optional Overload Pattern Not Supported
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Forwards to the ID overload with the item's own StudyItem key, which comes from the
        ' lookup "ID" column when no model is loaded.
        Return Await GetItemAsync(Me.StudyItem, IncludeDependantsMask)
    End Function

    ' Home Grown Optional Overload
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' When UpdateRequiredAsync reports no refresh is needed, success is returned without
        ' fetching. An item with no parent collection then loads its own ledger lookups, since it
        ' has no shared list to read.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext With {.Success = True}

        ' if Parent is not defined - make sure the Lookups are loaded (auto load lookups - if parent not defined)
        If ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()

        ' BeforeGetItem runs before the dependants mask is stored and before the proxy is called.
        BeforeGetItem()
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim DP As New StudyItemProxy(UseMaster, False)
        Dim CTX As ServerModelReplyContext(Of StudyItemModel) = Await DP.GetStudyItemModelAsync(ID)
        If CTX.Success = True Then
            ' A successful call that returns no model is turned into a failure whose error names
            ' the ID, so callers only need to check Success.
            If CTX.Model Is Nothing Then
                CTX.ResultInformation = ""
                CTX.Success = False
                CTX.ErrorContext = New ErrorContext(String.Format("StudyItem with ID {0} not found", ID), "", "")
                Return CTX.ToServerReplyContext
            End If
            ' Transpose Model to ViewModel
            ItemModel = CTX.Model
            ' After the model is assigned, linked tables load and then the after-get hook runs;
            ' the value returned is still the fetch's own context. Modified is cleared after both,
            ' so changes raised while they run do not leave the freshly loaded item marked
            ' modified.
            Dim LinkedReply As ServerReplyContext = Await LoadLinkedTablesAsync()
            Dim CRTX As ServerReplyContext = Await AfterGetItemAsync()
            ' Set ViewModel to sync with model
            Modified = False
        End If
        ' On a fetch failure the proxy's context is returned unchanged, and ItemModel keeps
        ' whatever value it held before.
        Return CTX.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Returns an empty reply context with no server call.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Returns an empty reply context with no server call; GetItemAsync awaits it after every
    ''' successful fetch.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Load the Ledger Code look up list
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set before the await, so a second call made while the first is still
        ' fetching skips the fetch instead of starting another.
        If Not LookupsLoaded Then
            LookupsLoaded = True
            Dim DP As New LedgerCodeProxy(UseMaster, False)
            ' Because of ConfigureAwait(False), the code after this await, including the setter
            ' and change notices below, may resume on a different thread from the caller's.
            Dim CTX As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await DP.LedgerCodeLookupAsync("").ConfigureAwait(False)
            Dim LKList As New List(Of LKLedgerCodeViewModel)
            If CTX.Success Then
                ' Each returned LKLedgerCodeModel is wrapped in its own LKLedgerCodeViewModel, in
                ' the order the server returned them.
                For Each LKModel As LKLedgerCodeModel In CTX.ModelList
                    LKList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LKModel})
                Next
                LedgerCodeLK = LKList
            Else
                ' On failure the list becomes empty rather than Nothing, so AvailableLedgerCodeLK
                ' filters an empty list instead of returning Nothing. Since the setter writes the
                ' private field, a parented item's getter still reads the collection's list.
                LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If
            ' Bindings on the filtered list and on the display name re-read once the list is in
            ' place.
            RaisePropertyChanged("AvailableLedgerCodeLK")
            RaisePropertyChanged("LedgerCode_DisplayName")
        End If
        ' The completion hook runs on every call, including calls that skipped the fetch, and the
        ' function returns True whether or not the server call succeeded.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#Region " Save "

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim CTX As ServerReplyContext
        ' Call before / after user codes
        CTX = Await Me.BeforeUpdateUserCodeAsync()
        ' The before-update hook can veto the save; a failure here returns before any server call.
        If CTX.Success = False Then Return CTX
        Dim DP As New StudyItemProxy(UseMaster, False)
        ' The whole ItemModel is sent; a failed update returns the proxy's context and leaves
        ' Modified set.
        CTX = Await DP.UpdateStudyItemModelAsync(ItemModel)
        If CTX.Success = True Then
            CTX = Await Me.AfterUpdateUserCodeAsync
            If CTX.Success = True Then
                ' Modified is cleared only after both the update and the after-update hook
                ' succeed, and the lookup copy is synced after that.
                Modified = False
                Await UpdateLKDataAsync(DP)
            End If
        End If
        Return CTX
    End Function

    ''' <summary>
    ''' Keeps the lookup-side copy of this item in step after a save, using the proxy passed in from
    ''' SaveDataAsync. An added or modified model is re-sent as a new StudyItemModel built from the
    ''' view model's current property values, and a deleted one is removed by its key; a model in
    ''' neither state makes no call. The check uses the model's own state, not the view model's
    ''' Modified flag, which SaveDataAsync has already cleared.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal StudyItemProxy As StudyItemProxy) As Task

        If ItemModel.WasAddedOrModified() = True Then
            ' Updated LK Model
            Dim LKM As New StudyItemModel With {
                    .StudyItem = StudyItem,
                    .StudyItemDsc = StudyItemDsc,
                    .Study = Study,
                    .Cost = Cost,
                    .StudyItemType = StudyItemType,
                    .LedgerCode = LedgerCode
            }

            ' The leading True is passed unchanged to both sync calls, and the record sent holds
            ' only the six columns set above.
            Await StudyItemProxy.UpdateStudyItemToSyncAsync(True, LKM)
        ElseIf ItemModel.WasDeleted = True Then
            ' Remove LK
            Await StudyItemProxy.DeleteStudyItemToSyncAsync(True, StudyItem)
        End If

    End Function

#End Region

#End Region

#Region " Overrideable Columns (System.String Data Type) "
#End Region

End Class
