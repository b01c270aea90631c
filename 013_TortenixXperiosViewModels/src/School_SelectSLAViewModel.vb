' Wraps one School_SelectSLAModel row as a bindable list item that lives inside a
' School_SelectSLAViewModelCollection. Each model column is exposed as a property, and most have
' companion _Label, _Visible and _ToolTip properties; some also have _Formatted and _IsChecked
' properties for a view to bind to. Getters read straight from ItemModel, return fixed values in
' design mode and fall back to defaults when no model is set. The field setters share one order:
' keep the old value, pass the new one to ChangePropertyValue, raise notifications only on a
' reported change, then flag the model, the item and (if attached) the parent collection as
' modified and report the old value through PropertyModified. Companion properties ask the User*
' override hooks first and only then use built-in text or formats, while the parent collection
' links the item to the enclosing updateable and container view models.
Imports System.ComponentModel
Imports System.IO
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Builds on ListItemBaseViewModel. The state the properties below depend on is held in members not
''' declared in this class: ParentListCollection, ItemModelBase, Attached, Modified, ViewMode and
''' the User* override hooks. Each field is laid out the same way (value, label, visibility,
''' tooltip, and for some a formatted text or check flag), so a new column can be added by copying
''' one block and changing its names and types.
''' </summary>
Public Class School_SelectSLAViewModel
#Region "Item ViewModel Base"

    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Gives a typed view of ParentListCollection. It is Nothing in design mode, because the
    ''' constructor skips storing the parent there, and also for any item whose constructor was
    ''' given Nothing. Callers that walk up to the parent must check for Nothing, as
    ''' ParentUpdateableViewModel and ParentContainerViewModel do.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As School_SelectSLAViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed accessor over ItemModelBase that all field properties read and write through. A
    ''' Nothing model means the item has no row: getters then return Nothing or zero, and setters do
    ''' nothing at all. No modified flags or notifications are raised in that case either.
    ''' </summary>
    Public Property ItemModel() As School_SelectSLAModel
        Get
            Return ItemModelBase
        End Get
        Set(value As School_SelectSLAModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Attach decides two things. It decides whether the item enrols itself in the parent's VmList
    ''' now, and whether each later field edit also sets ParentCollection.Modified. An unattached
    ''' item keeps its own Modified flag but leaves the parent's flag alone.
    ''' </summary>
    Public Sub New(ParentCollection As School_SelectSLAViewModelCollection, Attach As Boolean)

        MyBase.New()

        ' In design mode no parent is stored and Attached keeps its default. Because of this,
        ' ParentCollection stays Nothing and the setters' Attached branch never runs against a
        ' missing parent.
        If Bootstrapper.IsDesignMode = False Then
            ' ParentListCollection has to be assigned before the Add below, because
            ' Me.ParentCollection reads that member. Swapping the two lines would dereference
            ' Nothing.
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' Every instance built with Attach = True adds one more entry to the parent's
                ' list. Constructing a second item for the same row therefore gives two entries,
                ' not a replacement.
                Me.ParentCollection.VmList.Add(Me) 'Adds itself to the parent ViewModelCollection
            End If
        End If

        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so it is
        ' already in place if either of them reads it.
        ItemTypeDsc = "School_SelectSLAs"
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub
#End Region

    ''' <summary>
    ''' Shared factory for designers. It builds an item over a brand-new collection and an empty
    ''' model. Whether the item actually joins that collection's VmList follows the same
    ''' Bootstrapper.IsDesignMode test as the constructor.
    ''' </summary>
    Public Shared ReadOnly Property School_SelectSLAViewModel_DesignMode() As School_SelectSLAViewModel
        Get
            Dim ViewModel As New School_SelectSLAViewModel(New School_SelectSLAViewModelCollection, True)
            ' The model is only assigned after construction. The constructor, InitialiseViewModel
            ' and DefineMenuToolBar therefore ran while ItemModel was still Nothing.
            ViewModel.ItemModelBase = New School_SelectSLAModel()
            Return ViewModel
        End Get
    End Property


#Region "Database Fields"

    '=======================================
    'DEFINITION FILE FIELDS


    '======================================================================================================
    'tblAcademicYear
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblAcademicYear", "AcademicYearNo")> Public Property AcademicYearNo() As Integer
        Get
            ' The design-mode check comes before the model check, so a designer always sees 1 even
            ' when a model is set. Outside design mode, a missing model gives 0, the same value an
            ' unset year would give.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                Return ItemModel.AcademicYearNo
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.AcademicYearNo
                ' CurValue is read before ChangePropertyValue runs, so PropertyModified later
                ' receives the value from before the edit. HasChanged only controls whether the
                ' PropertyChanged event is raised.
                Dim HasChanged = ChangePropertyValue(ItemModel.AcademicYearNo, value, "AcademicYearNo")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ' This and the steps below run whether or not HasChanged was True. Assigning the
                ' same year again still marks the model, the item and, when attached, the parent
                ' as modified.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ' Only attached items pass the edit up. A detached item records it on itself
                    ' alone.
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified is told the field name, the value captured before the change
                ' and True. It runs even when nothing changed, so it must cope with equal old and
                ' new values.
                PropertyModified("AcademicYearNo", CurValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A True result from UserGetLabelDsc means the user override has already been written into
    ''' sLabelDsc and is returned unchanged. Otherwise the language table is looked up by the
    ''' property name, with "Academic Year No" as the default text.
    ''' </summary>
    Public ReadOnly Property [AcademicYearNo_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearNo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility comes from the user-configured code. Visible always shows the field, and any code
    ''' other than the two handled cases hides it. VisibleIfNotEmpty hides the field only in Browse
    ''' mode and only when the year is 0. For example, 0 is hidden while browsing, 5 is shown, and
    ''' in any other view mode the field is shown even when it is 0.
    ''' </summary>
    Public ReadOnly Property [AcademicYearNo_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Integer
                    sFieldValue = Me.AcademicYearNo
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If sFieldValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In Visual Basic, = "" is True for both Nothing and an empty string. So a missing or blank
    ''' user tooltip both fall back to the fixed "Enter AcademicYearNo" text.
    ''' </summary>
    Public ReadOnly Property [AcademicYearNo_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("AcademicYearNo")
            If sToolTip = "" Then
                sToolTip = "Enter AcademicYearNo"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblAcademicYearTerm
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")> Public Property AcademicYearTerm() As Guid?
        Get
            ' Nullable term key. Design mode returns a fixed Guid. Outside design mode, a missing
            ' model and a null stored value both give Nothing, so bindings can show "no term" in
            ' either case.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then
                If ItemModel.AcademicYearTerm Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.AcademicYearTerm
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.AcademicYearTerm
                Dim HasChanged = ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    ' AcademicYearTerm_Visible is refreshed as well because its VisibleIfNotEmpty
                    ' branch depends on HasValue. Going from a value to Nothing can change it from
                    ' shown to hidden while browsing.
                    RaisePropertyChanged("AcademicYearTerm_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AcademicYearTerm", CurValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default caption "Academic Year Term" is the same as the one AcademicYearTermDsc_Label
    ''' uses. The key and the description show the same text unless the language table or a user
    ''' override tells them apart.
    ''' </summary>
    Public ReadOnly Property [AcademicYearTerm_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public Property [AcademicYearTerm_IsChecked]() As Boolean
        Get
            ' Reports only whether a term key is present. The Guid itself is not exposed here.
            Return AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = AcademicYearTerm.HasValue

            If value = False Then
                AcademicYearTerm = Nothing
            Else
                AcademicYearTerm = Nothing
            End If

            RaisePropertyChanged()
            RaisePropertyChanged("AcademicYearTerm_Visible")
            PropertyModified("AcademicYearTerm_IsChecked", curvalue, True)
        End Set
    End Property


    ''' <summary>
    ''' For this nullable Guid, "empty" means no value. While browsing, a term row with no key is
    ''' hidden under VisibleIfNotEmpty, and a row with any key is shown.
    ''' </summary>
    Public ReadOnly Property [AcademicYearTerm_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Guid?
                    sFieldValue = Me.AcademicYearTerm
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If sFieldValue.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [AcademicYearTerm_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("AcademicYearTerm")
            If sToolTip = "" Then
                sToolTip = "Enter AcademicYearTerm"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblAcademicYearTerm
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)> Public Property AcademicYearTermDsc() As String
        Get
            ' Design mode returns fixed sample text. Without a model the description is Nothing,
            ' which the Visible and ToolTip companions treat the same as blank text.
            If Bootstrapper.IsDesignMode = True Then Return "(AcademicYearTermDsc Value)"
            If ItemModel Is Nothing = False Then
                Return ItemModel.AcademicYearTermDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored without notice, so this property cannot set the description back
            ' to Nothing; assigning "" goes through as a normal edit. A Nothing value also skips
            ' every modified flag, unlike the value-type setters, which always mark the item.
            If value Is Nothing OrElse ItemModel Is Nothing = True Then Exit Property
            'Field has changed
            Dim CurValue = ItemModel.AcademicYearTermDsc
            Dim HasChanged = ChangePropertyValue(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc")
            If HasChanged = True Then
                RaisePropertyChanged()
                ' AcademicYearTermDsc_Visible is refreshed because blank and non-blank text decide
                ' visibility while browsing.
                RaisePropertyChanged("AcademicYearTermDsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AcademicYearTermDsc", CurValue, True)
        End Set
    End Property

    Public ReadOnly Property [AcademicYearTermDsc_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearTermDsc", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The string comparison treats Nothing and "" alike. Under VisibleIfNotEmpty in Browse mode, a
    ''' missing description and an empty one are both hidden, and any other text, even a single
    ''' space, is shown.
    ''' </summary>
    Public ReadOnly Property [AcademicYearTermDsc_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As String
                    sFieldValue = Me.AcademicYearTermDsc
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If sFieldValue = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [AcademicYearTermDsc_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("AcademicYearTermDsc")
            If sToolTip = "" Then
                sToolTip = "Enter AcademicYearTermDsc"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblActivityPlan
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityPlan", "ActivityPlan")> Public Property [ActivityPlan]() As Guid
        Get
            ' Non-nullable activity plan key. With no model, Return Nothing gives Guid's default
            ' value rather than a null, because Guid cannot hold Nothing.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then
                Return ItemModel.ActivityPlan
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.ActivityPlan
                ' ActivityPlan raises only its own change notification. It has no _Formatted or
                ' _IsChecked companion that would need refreshing.
                Dim HasChanged = ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityPlan", CurValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label follows the same override-then-language lookup, keyed by "ActivityPlan".
    ''' </summary>
    Public ReadOnly Property [ActivityPlan_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlan", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [ActivityPlan_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Guid
                    sFieldValue = Me.ActivityPlan
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ActivityPlan_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("ActivityPlan")
            If sToolTip = "" Then
                sToolTip = "Enter ActivityPlan"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblActivityPlan
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> Public Property [ActivityPlanDsc]() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityPlanDsc Value)"
            If ItemModel Is Nothing = False Then
                Return ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same Nothing guard as the other text fields. The VSEditor attribute above declares a
            ' MaxLength of 100 for this column.
            If value Is Nothing OrElse ItemModel Is Nothing = True Then Exit Property
            'Field has changed
            Dim CurValue = ItemModel.ActivityPlanDsc
            Dim HasChanged = ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc")
            If HasChanged = True Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlanDsc", CurValue, True)
        End Set
    End Property

    Public ReadOnly Property [ActivityPlanDsc_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", sLabelDsc) = False Then
                ' The default caption "Activity Plan" is the same as ActivityPlan_Label's, so the
                ' key and its description share a caption unless one is overridden.
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Blank or missing description text hides the field while browsing under VisibleIfNotEmpty.
    ''' Any other view mode shows it.
    ''' </summary>
    Public ReadOnly Property [ActivityPlanDsc_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As String
                    sFieldValue = Me.ActivityPlanDsc
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If sFieldValue = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanDsc_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("ActivityPlanDsc")
            If sToolTip = "" Then
                sToolTip = "Enter ActivityPlanDsc"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblActivityPlanYear
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "ActivityPlanYear")> Public Property [ActivityPlanYear]() As Guid
        Get
            ' Non-nullable plan-year key, handled the same way as ActivityPlan: a fixed Guid in
            ' design mode, and Guid's default value when no model is set.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then
                Return ItemModel.ActivityPlanYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.ActivityPlanYear
                ' Old value captured on the line above, then change detection. PropertyModified
                ' below receives that captured key.
                Dim HasChanged = ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityPlanYear", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [ActivityPlanYear_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlanYear", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanYear_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Guid
                    sFieldValue = Me.ActivityPlanYear
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanYear_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("ActivityPlanYear")
            If sToolTip = "" Then
                sToolTip = "Enter ActivityPlanYear"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    Public ReadOnly Property [Cost_Formatted]() As String
        Get
            ' A user-supplied formatted value wins when UserGetFormattedValue returns True.
            ' Otherwise Cost is formatted as currency under the current culture. For example, 12.5
            ' becomes "$12.50" in an en-US culture, and a null Cost gives an empty result because
            ' String.Format writes nothing for a null argument.
            Dim strValue As String = ""
            If UserGetFormattedValue("Cost", strValue) = False Then
                strValue = String.Format("{0:c}", Me.Cost)
            End If
            Return strValue
        End Get
    End Property
    '======================================================================================================

    <VSEditor("", "Cost")> Public Property [Cost]() As Decimal?
        Get
            ' Design mode shows a cost of 1. Without a model the cost is Nothing, not 0, which
            ' matters to Cost_Visible below.
            If Bootstrapper.IsDesignMode = True Then Return New Decimal?(1)
            If ItemModel Is Nothing = False Then
                Return ItemModel.Cost
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.Cost
                ' ChangePropertyValue is called with Decimal as an explicit type argument while
                ' being handed Decimal? values, in the same way NoOfSessions passes Integer.
                Dim HasChanged = ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    ' Cost_Formatted is refreshed along with the raw value so a bound currency
                    ' text does not go stale. Cost_Visible is refreshed because a change to or
                    ' from 0 can flip it while browsing.
                    RaisePropertyChanged("Cost_Formatted")
                    RaisePropertyChanged("Cost_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Cost", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [Cost_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("Cost", sLabelDsc) = False Then
                ' Label text falls back to the language entry "Cost", whose default is also
                ' "Cost".
                sLabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The check flag mirrors whether Cost holds a value. Clearing it sets Cost to Nothing through
    ''' the full Cost setter. Setting it to True leaves Cost as it is, so checking the box does not
    ''' create a value.
    ''' </summary>
    Public Property [Cost_IsChecked]() As Boolean
        Get
            Return Cost.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = Cost.HasValue

            If value = False Then
                Cost = Nothing
            End If

            ' These notifications and PropertyModified run every time the flag is set, even when
            ' the flag was already in that state. PropertyModified receives the previous HasValue.
            RaisePropertyChanged()
            RaisePropertyChanged("Cost_Visible")
            PropertyModified("Cost_IsChecked", curvalue, True)
        End Set
    End Property


    Public ReadOnly Property [Cost_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Decimal?
                    sFieldValue = Me.Cost
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' When comparing Decimal? with 0, Visual Basic gives Nothing for a null
                        ' Cost, and If treats that as False. So while browsing only a stored 0 is
                        ' hidden: 0 is hidden, Nothing is shown, and 3.5 is shown.
                        If sFieldValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [Cost_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("Cost")
            If sToolTip = "" Then
                ' If no user tooltip is set, a fixed English prompt is used. Unlike the labels, it
                ' is not looked up in XperiosLanguage.
                sToolTip = "Enter Cost"
            End If
            Return sToolTip
        End Get
    End Property
    '-------------------------------------------------------------------------------------------

    '======================================================================================================
    'tblDiary
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblDiary", "DiaryID")> Public Property [DiaryID]() As Guid
        Get
            ' Diary entry key, a non-nullable Guid, read with the same design-mode and
            ' missing-model fallbacks as the other key fields.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then
                Return ItemModel.DiaryID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.DiaryID
                Dim HasChanged = ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Reports the previous DiaryID so PropertyModified can compare or undo against the
                ' key from before the edit.
                PropertyModified("DiaryID", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [DiaryID_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("DiaryID", sLabelDsc) = False Then
                ' Default caption "Diary ID" unless the language table or a user override supplies
                ' other text.
                sLabelDsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [DiaryID_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Guid
                    sFieldValue = Me.DiaryID
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [DiaryID_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("DiaryID")
            If sToolTip = "" Then
                sToolTip = "Enter DiaryID"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblDiary
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblDiary", "Duration")> Public Property [Duration]() As Integer
        Get
            ' Duration is a plain Integer. Design mode gives 1 and a missing model gives 0, so "no
            ' model" and "zero duration" cannot be told apart from here.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                Return ItemModel.Duration
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.Duration
                ' Only a change reported by ChangePropertyValue raises the notification. The
                ' modified flags below are set either way.
                Dim HasChanged = ChangePropertyValue(ItemModel.Duration, value, "Duration")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Duration", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [Duration_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("Duration", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [Duration_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Integer
                    sFieldValue = Me.Duration
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An Integer cannot be null, so "empty" here means 0. A Duration of 0 is
                        ' hidden while browsing under VisibleIfNotEmpty, and 45 is shown.
                        If sFieldValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [Duration_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("Duration")
            If sToolTip = "" Then
                ' If no user tooltip is set, the prompt text is the property name itself.
                sToolTip = "Enter Duration"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblAcademicYearTerm
    '------------------------------------------------------------------------------------------------------
    Public ReadOnly Property [FromDate_Formatted]() As String
        Get
            ' A user-formatted value comes first. Otherwise a date is written only when FromDate
            ' has a value, using the UI culture with "dd-MMM-yy": a two-digit day, the culture's
            ' short month name and a two-digit year. A null date leaves the result empty.
            Dim strValue As String = ""
            If UserGetFormattedValue("FromDate", strValue) = False Then
                If Me.FromDate.HasValue = True Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
            End If
            Return strValue
        End Get
    End Property
    '======================================================================================================

    <VSEditor("tblAcademicYearTerm", "FromDate")> Public Property [FromDate]() As Date?
        Get
            ' CDate parses the literal under the current culture, so the design-time sample date
            ' depends on the designer's culture settings accepting that text.
            If Bootstrapper.IsDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
            If ItemModel Is Nothing = False Then
                If ItemModel.FromDate Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.FromDate
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.FromDate
                ' The old date is captured on the line above before change detection. Both the
                ' formatted text and the visibility are refreshed only on a real change.
                Dim HasChanged = ChangePropertyValue(ItemModel.FromDate, value, "FromDate")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    RaisePropertyChanged("FromDate_Formatted")
                    RaisePropertyChanged("FromDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FromDate", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [FromDate_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("FromDate", sLabelDsc) = False Then
                ' Default caption "From Date" when no override or language entry is found.
                sLabelDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears FromDate. Checking sets it to today at midnight local time using
    ''' Date.Now.Date, and this replaces any date already stored, not only a missing one.
    ''' </summary>
    Public Property [FromDate_IsChecked]() As Boolean
        Get
            Return FromDate.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = FromDate.HasValue

            If value = False Then
                FromDate = Nothing
            Else
                FromDate = Date.Now.Date
            End If

            RaisePropertyChanged()
            RaisePropertyChanged("FromDate_Visible")
            ' The flag reports the previous HasValue, so the edit history shows whether the date
            ' was present before the toggle.
            PropertyModified("FromDate_IsChecked", curvalue, True)
        End Set
    End Property


    ''' <summary>
    ''' A missing FromDate is hidden while browsing under VisibleIfNotEmpty. Any date, including the
    ''' one set by checking the box, is shown.
    ''' </summary>
    Public ReadOnly Property [FromDate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Date?
                    sFieldValue = Me.FromDate
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If sFieldValue.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [FromDate_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("FromDate")
            If sToolTip = "" Then
                sToolTip = "Enter FromDate"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    <VSEditor("", "NoOfSessions")> Public Property [NoOfSessions]() As Integer?
        Get
            ' Nullable session count. Design mode shows 1, and a missing model gives Nothing.
            If Bootstrapper.IsDesignMode = True Then Return New Integer?(1)
            If ItemModel Is Nothing = False Then
                Return ItemModel.NoOfSessions
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.NoOfSessions
                ' Integer is passed as an explicit type argument while Integer? values are handed
                ' over, the same way Cost does with Decimal.
                Dim HasChanged = ChangePropertyValue(Of Integer)(ItemModel.NoOfSessions, value, "NoOfSessions")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    ' NoOfSessions_Visible is refreshed because a change to or from 0 decides its
                    ' visibility while browsing.
                    RaisePropertyChanged("NoOfSessions_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("NoOfSessions", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [NoOfSessions_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("NoOfSessions", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same check behaviour as Cost: unchecking clears the count through the full setter, and
    ''' checking leaves the current value, including Nothing, untouched.
    ''' </summary>
    Public Property [NoOfSessions_IsChecked]() As Boolean
        Get
            Return NoOfSessions.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = NoOfSessions.HasValue

            If value = False Then
                NoOfSessions = Nothing
            End If

            RaisePropertyChanged()
            RaisePropertyChanged("NoOfSessions_Visible")
            PropertyModified("NoOfSessions_IsChecked", curvalue, True)
        End Set
    End Property


    Public ReadOnly Property [NoOfSessions_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Integer?
                    sFieldValue = Me.NoOfSessions
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Comparing a null Integer? with 0 gives Nothing, which If treats as
                        ' False. While browsing, a null count stays visible and only a stored 0 is
                        ' hidden: 0 is hidden, Nothing is shown, 4 is shown.
                        If sFieldValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [NoOfSessions_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("NoOfSessions")
            If sToolTip = "" Then
                sToolTip = "Enter NoOfSessions"
            End If
            Return sToolTip
        End Get
    End Property
    '-------------------------------------------------------------------------------------------

    '======================================================================================================
    'tblDiary
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblDiary", "SessionNo")> Public Property [SessionNo]() As Integer
        Get
            ' Session number within the diary entry. Design mode shows 1 and a missing model gives
            ' 0.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                Return ItemModel.SessionNo
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.SessionNo
                ' The previous number has already been captured into CurValue for
                ' PropertyModified. Only the notification depends on HasChanged.
                Dim HasChanged = ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("SessionNo", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [SessionNo_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("SessionNo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [SessionNo_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Integer
                    sFieldValue = Me.SessionNo
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Session number 0 counts as empty and is hidden while browsing, while 1
                        ' and above are shown.
                        If sFieldValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [SessionNo_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("SessionNo")
            If sToolTip = "" Then
                sToolTip = "Enter SessionNo"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblServiceType
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ShowSLAsByTerm")> Public Property [ShowSLAsByTerm]() As Boolean
        Get
            ' With no model, Return Nothing on a Boolean property gives False. A missing model
            ' therefore looks the same as a stored False, and design mode also shows False.
            If Bootstrapper.IsDesignMode = True Then Return False
            If ItemModel Is Nothing = False Then
                Return ItemModel.ShowSLAsByTerm
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.ShowSLAsByTerm
                ' The old flag is captured above, then ChangePropertyValue decides whether a
                ' notification is raised. The modified flags are set regardless.
                Dim HasChanged = ChangePropertyValue(ItemModel.ShowSLAsByTerm, value, "ShowSLAsByTerm")
                If HasChanged = True Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ShowSLAsByTerm", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [ShowSLAsByTerm_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("ShowSLAsByTerm", sLabelDsc) = False Then
                ' Default caption "Show SLAs By Term" when neither an override nor a language
                ' entry exists.
                sLabelDsc = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [ShowSLAsByTerm_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowSLAsByTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Boolean
                    sFieldValue = Me.ShowSLAsByTerm
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ShowSLAsByTerm_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("ShowSLAsByTerm")
            If sToolTip = "" Then
                sToolTip = "Enter ShowSLAsByTerm"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblSLARequestChange
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblSLARequestChange", "SLARequestChange")> Public Property [SLARequestChange]() As Guid?
        Get
            ' Design mode wraps a fixed Guid in a nullable. Outside design mode, both a missing
            ' model and a null stored value give Nothing.
            If Bootstrapper.IsDesignMode = True Then Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing = False Then
                If ItemModel.SLARequestChange Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.SLARequestChange
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.SLARequestChange
                Dim HasChanged = ChangePropertyValue(ItemModel.SLARequestChange, value, "SLARequestChange")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    ' SLARequestChange_Visible depends on HasValue, so it is refreshed together
                    ' with the value.
                    RaisePropertyChanged("SLARequestChange_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("SLARequestChange", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [SLARequestChange_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("SLARequestChange", sLabelDsc) = False Then
                ' The default caption "SLARequest Change" is the fallback used when the language
                ' table has no entry for this key.
                sLabelDsc = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public Property [SLARequestChange_IsChecked]() As Boolean
        Get
            ' True only when a request-change key is stored.
            Return SLARequestChange.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = SLARequestChange.HasValue

            If value = False Then
                SLARequestChange = Nothing
            Else
                SLARequestChange = Nothing
            End If

            RaisePropertyChanged()
            RaisePropertyChanged("SLARequestChange_Visible")
            PropertyModified("SLARequestChange_IsChecked", curvalue, True)
        End Set
    End Property


    Public ReadOnly Property [SLARequestChange_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLARequestChange")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Guid?
                    sFieldValue = Me.SLARequestChange
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing request-change key is hidden while browsing under
                        ' VisibleIfNotEmpty, and any other view mode shows the field.
                        If sFieldValue.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [SLARequestChange_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("SLARequestChange")
            If sToolTip = "" Then
                sToolTip = "Enter SLARequestChange"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblDiary
    '------------------------------------------------------------------------------------------------------
    Public ReadOnly Property [StartDateTime_Formatted]() As String
        Get
            ' Shows only the date part of StartDateTime. The "dd-MMM-yy" pattern drops the time of
            ' day, so two start times on the same day produce the same text. A null value gives
            ' nothing unless a user-formatted value is supplied.
            Dim strValue As String = ""
            If UserGetFormattedValue("StartDateTime", strValue) = False Then
                If Me.StartDateTime.HasValue = True Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
            End If
            Return strValue
        End Get
    End Property
    '======================================================================================================

    <VSEditor("tblDiary", "StartDateTime")> Public Property [StartDateTime]() As Date?
        Get
            ' The design-time sample is parsed by CDate under the current culture, the same as
            ' FromDate and ToDate.
            If Bootstrapper.IsDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
            If ItemModel Is Nothing = False Then
                If ItemModel.StartDateTime Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.StartDateTime
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.StartDateTime
                Dim HasChanged = ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    ' The formatted text and the visibility are both refreshed, because both are
                    ' derived from this value.
                    RaisePropertyChanged("StartDateTime_Formatted")
                    RaisePropertyChanged("StartDateTime_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("StartDateTime", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [StartDateTime_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("StartDateTime", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public Property [StartDateTime_IsChecked]() As Boolean
        Get
            Return StartDateTime.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = StartDateTime.HasValue

            If value = False Then
                StartDateTime = Nothing
            Else
                ' Checking the box sets the start to midnight today local time (Date.Now.Date),
                ' which discards any stored time of day. Unchecking clears the start.
                StartDateTime = Date.Now.Date
            End If

            RaisePropertyChanged()
            RaisePropertyChanged("StartDateTime_Visible")
            ' PropertyModified receives the HasValue from before the toggle, not the old date.
            PropertyModified("StartDateTime_IsChecked", curvalue, True)
        End Set
    End Property


    Public ReadOnly Property [StartDateTime_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Date?
                    sFieldValue = Me.StartDateTime
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing start is hidden while browsing under VisibleIfNotEmpty.
                        If sFieldValue.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [StartDateTime_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("StartDateTime")
            If sToolTip = "" Then
                sToolTip = "Enter StartDateTime"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblDiary
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblDiary", "Subject", MaxLength:=250)> Public Property [Subject]() As String
        Get
            ' Design mode shows fixed sample text. Without a model the subject is Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(Subject Value)"
            If ItemModel Is Nothing = False Then
                Return ItemModel.Subject
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the subject can be blanked only by assigning "". The VSEditor
            ' attribute declares a MaxLength of 250.
            If value Is Nothing OrElse ItemModel Is Nothing = True Then Exit Property
            'Field has changed
            Dim CurValue = ItemModel.Subject
            Dim HasChanged = ChangePropertyValue(ItemModel.Subject, value, "Subject")
            If HasChanged = True Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Subject", CurValue, True)
        End Set
    End Property

    Public ReadOnly Property [Subject_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("Subject", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [Subject_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As String
                    sFieldValue = Me.Subject
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" both count as empty for this text, so either one is
                        ' hidden while browsing under VisibleIfNotEmpty.
                        If sFieldValue = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [Subject_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("Subject")
            If sToolTip = "" Then
                sToolTip = "Enter Subject"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    <VSEditor("", "TeacherNames", MaxLength:=10000)> Public Property [TeacherNames]() As String
        Get
            ' Teacher names are read as a single string from the model. The VSEditor attribute
            ' declares a MaxLength of 10000.
            If Bootstrapper.IsDesignMode = True Then Return "(TeacherNames Value)"
            If ItemModel Is Nothing = False Then
                Return ItemModel.TeacherNames
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same Nothing guard as the other text setters: a Nothing value changes nothing and
            ' skips every modified flag.
            If value Is Nothing OrElse ItemModel Is Nothing = True Then Exit Property
            'Field has changed
            Dim CurValue = ItemModel.TeacherNames
            Dim HasChanged = ChangePropertyValue(ItemModel.TeacherNames, value, "TeacherNames")
            If HasChanged = True Then
                RaisePropertyChanged()
                ' TeacherNames_Visible is refreshed because going between blank and non-blank text
                ' changes visibility while browsing.
                RaisePropertyChanged("TeacherNames_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TeacherNames", CurValue, True)
        End Set
    End Property

    Public ReadOnly Property [TeacherNames_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("TeacherNames", sLabelDsc) = False Then
                ' Default caption "Teacher Names" if no override or language entry exists.
                sLabelDsc = XperiosLanguage.GetLanguageString("TeacherNames", "Teacher Names")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property [TeacherNames_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherNames")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As String
                    sFieldValue = Me.TeacherNames
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If sFieldValue = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [TeacherNames_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("TeacherNames")
            If sToolTip = "" Then
                sToolTip = "Enter TeacherNames"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------


    '======================================================================================================
    'tblAcademicYearTerm
    '------------------------------------------------------------------------------------------------------
    <VSEditor("tblAcademicYearTerm", "TermNo")> Public Property [TermNo]() As Byte?
        Get
            ' The term number is a nullable Byte, so any stored value lies between 0 and 255.
            ' Design mode shows 1.
            If Bootstrapper.IsDesignMode = True Then Return New Byte?(1)
            If ItemModel Is Nothing = False Then
                If ItemModel.TermNo Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.TermNo
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.TermNo
                ' The previous term number has been captured above. Only the notifications depend
                ' on whether ChangePropertyValue reported a change.
                Dim HasChanged = ChangePropertyValue(ItemModel.TermNo, value, "TermNo")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    RaisePropertyChanged("TermNo_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermNo", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [TermNo_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("TermNo", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears TermNo through the full setter. Checking leaves the current value as it
    ''' is, as Cost and NoOfSessions do.
    ''' </summary>
    Public Property [TermNo_IsChecked]() As Boolean
        Get
            Return TermNo.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = TermNo.HasValue

            If value = False Then
                TermNo = Nothing
            End If

            ' Raised on every toggle, together with the PropertyModified call that follows,
            ' whether or not TermNo actually changed.
            RaisePropertyChanged()
            RaisePropertyChanged("TermNo_Visible")
            PropertyModified("TermNo_IsChecked", curvalue, True)
        End Set
    End Property


    Public ReadOnly Property [TermNo_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Byte?
                    sFieldValue = Me.TermNo
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [TermNo_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("TermNo")
            If sToolTip = "" Then
                sToolTip = "Enter TermNo"
            End If
            Return sToolTip
        End Get
    End Property
    '-------------------------------------------------------------------------------------------

    '======================================================================================================
    'tblAcademicYearTerm
    '------------------------------------------------------------------------------------------------------
    Public ReadOnly Property [ToDate_Formatted]() As String
        Get
            ' Formatted the same way as FromDate: a user-formatted value first, then "dd-MMM-yy"
            ' under the UI culture only when ToDate has a value.
            Dim strValue As String = ""
            If UserGetFormattedValue("ToDate", strValue) = False Then
                If Me.ToDate.HasValue = True Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ToDate)
            End If
            Return strValue
        End Get
    End Property
    '======================================================================================================

    <VSEditor("tblAcademicYearTerm", "ToDate")> Public Property [ToDate]() As Date?
        Get
            ' Design mode gives a date parsed by CDate. Outside design mode, a missing model and a
            ' null stored date both give Nothing.
            If Bootstrapper.IsDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
            If ItemModel Is Nothing = False Then
                If ItemModel.ToDate Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.ToDate
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing = False Then
                'Field has changed
                Dim CurValue = ItemModel.ToDate
                Dim HasChanged = ChangePropertyValue(ItemModel.ToDate, value, "ToDate")
                If HasChanged = True Then
                    RaisePropertyChanged()
                    ' ToDate_Formatted and ToDate_Visible are refreshed because both are computed
                    ' from ToDate.
                    RaisePropertyChanged("ToDate_Formatted")
                    RaisePropertyChanged("ToDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ToDate", CurValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property [ToDate_Label]() As String
        Get
            Dim sLabelDsc As String = ""
            If UserGetLabelDsc("ToDate", sLabelDsc) = False Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public Property [ToDate_IsChecked]() As Boolean
        Get
            Return ToDate.HasValue
        End Get
        Set(value As Boolean)
            Dim curvalue As Boolean
            curvalue = ToDate.HasValue

            If value = False Then
                ToDate = Nothing
            Else
                ' Checking sets ToDate to midnight today local time and overwrites any stored end
                ' date. Nothing here keeps it on or after FromDate.
                ToDate = Date.Now.Date
            End If

            RaisePropertyChanged()
            RaisePropertyChanged("ToDate_Visible")
            PropertyModified("ToDate_IsChecked", curvalue, True)
        End Set
    End Property


    Public ReadOnly Property [ToDate_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Dim sFieldValue As Date?
                    sFieldValue = Me.ToDate
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing end date is hidden while browsing under VisibleIfNotEmpty, and
                        ' any other view mode shows it.
                        If sFieldValue.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ToDate_ToolTip]() As String
        Get
            'Check User Set Property
            Dim sToolTip As String = Nothing
            sToolTip = UserDefinedToolTip("ToDate")
            If sToolTip = "" Then
                sToolTip = "Enter ToDate"
            End If
            Return sToolTip
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------

    '======================================================================================================
    'VM Declared Properties
    'parent node references
    '------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Items built in design mode, or built with a Nothing parent, have no
            ' ParentCollection. They return Nothing here instead of failing on the parent lookup.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Same guard as ParentUpdateableViewModel. Otherwise the container is taken from the
            ' parent collection, so every item in one collection reports the same container.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Treats the stored StartDateTime as UTC whatever its Kind, then converts it to the machine's
    ''' local time; for example, 09:00 in a UTC+2 zone becomes 11:00. StartDateTime must have a
    ''' value: a null start, or a missing model, makes .Value throw InvalidOperationException.
    ''' </summary>
    Public ReadOnly Property AdjustedStartTime As DateTime
        Get
            Return DateTime.SpecifyKind(StartDateTime.Value, DateTimeKind.Utc).ToLocalTime
        End Get
    End Property

End Class
