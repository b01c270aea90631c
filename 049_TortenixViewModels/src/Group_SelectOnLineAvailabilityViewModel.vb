' Wraps one Group_SelectOnLineAvailabilityModel record as a bindable list item, giving each group
' field a value property plus label, visibility and tooltip companions. Each value setter writes
' through to ItemModel, raises a change notification, marks the model and this item modified,
' flags ParentCollection modified when the item is attached, and reports the old value through
' PropertyModified. Labels, visibility, tooltips and form size first ask user-code hooks from the
' base class and use built-in defaults only when those hooks give nothing. The constructor assigns
' the parent collection before initialisation runs, and ItemModel must be assigned before any
' setter is used. In design mode the getters return fixed sample values, and no parent or toolbar
' is set up.
Option Strict Off
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class Group_SelectOnLineAvailabilityViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Owning collection. Setters read it when Attached to flag the collection as modified, and the
    ''' parent view-model accessors read it too. It is not assigned in design mode, because the
    ''' constructor skips that step.
    ''' </summary>
    Public Property ParentCollection As Group_SelectOnLineAvailabilityViewModelCollection

    'Model Reference
    Public Property ItemModel As Models.Group_SelectOnLineAvailabilityModel
        Get
            ' The typed model lives in the base class's ItemModelBase, so this property reads and
            ' writes that same slot. Under Option Strict Off the conversion back to the typed
            ' model is implicit.
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Models.Group_SelectOnLineAvailabilityModel)
            Me.ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblGroup", "GroupID")>
    Public Property GroupID As Guid
        Get
            ' In design mode a fixed Guid parsed from a literal is returned, so designers can bind
            ' without a model.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            Else
                ' Returning Nothing from a Guid property yields the default Guid value, not a
                ' null.
                Return Nothing
            End If
        End Get
    Set(ByVal value As Guid)
            ' oldVal is captured before the change so PropertyModified receives the previous
            ' value. The setter needs ItemModel to be assigned; otherwise the model access throws.
            Dim oldVal = ItemModel.GroupID
            If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then RaisePropertyChanged("GroupID")
            ' MarkAsModified and the Modified flags run even when ChangePropertyValue reports no
            ' change, so re-assigning the same value still counts as an edit. Only the
            ' notification depends on the result.
            ItemModel.MarkAsModified()

            ' Only an attached item passes its dirty state up to the collection; a detached item
            ' keeps the flag on itself.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupID", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim desc As String = ""
            ' UserGetLabelDsc fills desc and returns True when user code supplies a label.
            ' Otherwise the language lookup runs, with "Group ID" as the fallback text.
            If Not UserGetLabelDsc("GroupID", desc) Then
                desc = Language.GetLanguageString("GroupID", "Group ID")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            ' With NotSet, both view-mode branches return True, so GroupID shows unless user code
            ' returns False. Any enum value outside the three cases leaves the Select without a
            ' Return, and the getter yields the Boolean default False.
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property GroupID_ToolTip As String
        Get
            ' A user-defined tooltip takes priority. The comparison with "" below also treats
            ' Nothing as empty in VB, so a missing tooltip falls back to the default text.
            Dim desc As String = Me.UserDefinedToolTip("GroupID")
            If desc = "" Then
                desc = "Enter GroupID"
            End If
            Return desc
        End Get
    End Property

    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public Property GroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode sample text lets layouts show a placeholder without a model.
                Return "(GroupDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupDsc
            Else
                Return Nothing
            End If
        End Get
    Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely: nothing changes, no modified flag is set
            ' and PropertyModified is not called.
            If value IsNot Nothing Then
                Dim oldVal = ItemModel.GroupDsc
                If ChangePropertyValue(ItemModel.GroupDsc, value, "GroupDsc") Then RaisePropertyChanged("GroupDsc")
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupDsc", oldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("GroupDsc", desc) Then
                desc = Language.GetLanguageString("GroupDsc", "Group")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty description hides the field, and because VB string
                        ' equality treats Nothing as "", a Nothing value hides it too. For
                        ' example, with GroupDsc = Nothing the result is False in Edit mode and
                        ' True in any other view mode.
                        If GroupDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property GroupDsc_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("GroupDsc")
            If desc = "" Then
                desc = "Enter GroupDsc"
            End If
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute refers to tblContact here, while the other fields in this class refer
    ''' to tblGroup.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
    Set(ByVal value As String)
            ' As with GroupDsc, a Nothing value is skipped, so a contact name cannot be cleared to
            ' Nothing through this setter; an empty string is accepted.
            If value IsNot Nothing Then
                Dim oldVal = ItemModel.ContactName
                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then RaisePropertyChanged("ContactName")
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ContactName", oldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("ContactName", desc) Then
                desc = Language.GetLanguageString("ContactName", "Contact Name")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An empty or Nothing contact name hides the field in Edit mode only.
                        If ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("ContactName")
            If desc = "" Then
                desc = "Enter ContactName"
            End If
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute allows up to 10000 characters, compared with 100 for the other text
    ''' fields.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=10000)>
    Public Property FullDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FullDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FullDsc
            Else
                Return Nothing
            End If
        End Get
    Set(ByVal value As String)
            ' Same Nothing-skipping rule as the other string setters.
            If value IsNot Nothing Then
                Dim oldVal = ItemModel.FullDsc
                If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then RaisePropertyChanged("FullDsc")
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FullDsc", oldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("FullDsc", desc) Then
                desc = Language.GetLanguageString("FullDsc", "Full")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty full description hides the field; in other view
                        ' modes it is always shown unless user code says otherwise.
                        If FullDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property FullDsc_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("FullDsc")
            If desc = "" Then
                desc = "Enter FullDsc"
            End If
            Return desc
        End Get
    End Property

    <VSEditor("tblGroup", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode shows 1 as a sample age.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AgeFrom
            Else
                ' Nothing converted to Byte is 0, so an item without a model reads as age 0.
                Return Nothing
            End If
        End Get
    Set(ByVal value As Byte)
            ' The Byte type limits the value to 0–255. Like GroupID, this setter requires
            ' ItemModel to be assigned.
            Dim oldVal = ItemModel.AgeFrom
            If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") Then RaisePropertyChanged("AgeFrom")
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AgeFrom", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("AgeFrom", desc) Then
                desc = Language.GetLanguageString("AgeFrom", "Age From")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Both branches return True, so AgeFrom shows unless user code hides it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("AgeFrom")
            If desc = "" Then
                desc = "Enter AgeFrom"
            End If
            Return desc
        End Get
    End Property

    <VSEditor("tblGroup", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AgeTo
            Else
                Return Nothing
            End If
        End Get
    Set(ByVal value As Byte)
            ' Follows the same write-through order as AgeFrom: capture the old value, change it,
            ' mark the model, flag the parent, then report.
            Dim oldVal = ItemModel.AgeTo
            If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") Then RaisePropertyChanged("AgeTo")
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AgeTo", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("AgeTo", desc) Then
                desc = Language.GetLanguageString("AgeTo", "Age To")
            End If
            Return desc
        End Get
    End Property

    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Like AgeFrom, AgeTo is shown in every view mode unless user code returns
                        ' False.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("AgeTo")
            If desc = "" Then
                desc = "Enter AgeTo"
            End If
            Return desc
        End Get
    End Property

    <VSEditor("tblGroup", "ActivityLevel")>
    Public Property ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Nothing here is a null Guid?, unlike GroupID, where Nothing becomes a default
                ' Guid. A model without a level therefore reads as no value.
                If ItemModel.ActivityLevel.HasValue Then
                    Return ItemModel.ActivityLevel
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    Set(ByVal value As Guid?)
            Dim oldVal = ItemModel.ActivityLevel
            ' Unlike the string setters, Nothing is accepted and clears the level.
            ' ActivityLevel_IsChecked depends on this to clear it.
            If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then RaisePropertyChanged("ActivityLevel")
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivityLevel", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("ActivityLevel", desc) Then
                desc = Language.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return desc
        End Get
    End Property

    Public Property ActivityLevel_IsChecked As Boolean
        Get
            ' The checkbox state is derived, not stored: it is checked exactly when ActivityLevel
            ' has a value.
            Return ActivityLevel.HasValue
        End Get
    Set(ByVal value As Boolean)
            Dim oldVal = ActivityLevel.HasValue
            ' Only unchecking acts. It clears ActivityLevel through its setter, which marks the
            ' model modified. Checking writes nothing, so the box reads back unchecked until a
            ' level is actually assigned.
            If value = False Then
                ActivityLevel = Nothing
            End If
            RaisePropertyChanged("ActivityLevel_IsChecked")
            ' Visible is re-raised because in Edit mode the field's visibility depends on whether
            ' ActivityLevel has a value.
            RaisePropertyChanged("ActivityLevel_Visible")
            ' oldVal is the previous HasValue; for example, it is True when a level was set before
            ' the box was unchecked.
            PropertyModified("ActivityLevel_IsChecked", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a missing level hides the field, so unchecking
                        ' ActivityLevel_IsChecked clears the level and also hides it.
                        If ActivityLevel Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("ActivityLevel")
            If desc = "" Then
                desc = "Enter ActivityLevel"
            End If
            Return desc
        End Get
    End Property

    <VSEditor("tblGroup", "ActivitySection")>
    Public Property ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivitySection.HasValue Then
                    Return ItemModel.ActivitySection
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    Set(ByVal value As Guid?)
            Dim oldVal = ItemModel.ActivitySection
            ' Like ActivityLevel, Nothing is accepted here and clears the section.
            If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") Then RaisePropertyChanged("ActivitySection")
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivitySection", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("ActivitySection", desc) Then
                desc = Language.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return desc
        End Get
    End Property

    Public Property ActivitySection_IsChecked As Boolean
        Get
            ' Checked exactly when ActivitySection has a value.
            Return ActivitySection.HasValue
        End Get
    Set(ByVal value As Boolean)
            Dim oldVal = ActivitySection.HasValue
            ' Only False clears the section through its setter. True changes nothing, so the box
            ' stays unchecked until a section is assigned.
            If value = False Then
                ActivitySection = Nothing
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            ' Visibility in Edit mode depends on HasValue, so it is re-raised along with the
            ' checkbox.
            RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified("ActivitySection_IsChecked", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the field hides when no section is set.
                        If ActivitySection Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim desc As String = Me.UserDefinedToolTip("ActivitySection")
            If desc = "" Then
                desc = "Enter ActivitySection"
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormWidth is called twice. Any result of zero or below falls back to 800; for
    ''' example, 0 gives 800 and 640 gives 640.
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
    ''' Same rule as FormWidth, with 300 as the default height; for example, -1 gives 300.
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
    ''' Delegates to the collection and returns Nothing when there is no parent, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentRecordCardViewModel, also returning Nothing without a parent.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Passing Attach True adds the item to ParentCollection.vmList and lets setters flag the
    ''' collection as modified. In design mode neither ParentCollection nor Attached is assigned
    ''' here.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Group_SelectOnLineAvailabilityViewModelCollection, ByVal Attach As Boolean)
        'Set ParentCollection - if used in designmode pass Nothing
        If Not Bootstrapper.isDesignMode Then
            'Assign the ParentCollection
            Me.ParentCollection = ParentCollection
            'Should this Item be attached to the collection
            Attached = Attach
            ' Attaching with a Nothing collection throws at this point, so callers that attach
            ' must supply one.
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If
        ' Initialisation runs last, after ParentCollection and Attached have been assigned.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Sets the first tab and the item type text, then builds the toolbar, but only outside design
    ''' mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0
        ItemTypeDsc = "Group_SelectOnLineAvailabilitys"

        'Toolbar Logic
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds a sample item. When design mode is on, the constructor ignores the new collection and
    ''' the Attach flag, so the item stays detached. An empty model is then assigned so that
    ''' ItemModel is not Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Group_SelectOnLineAvailabilityViewModel_DesignMode() As Group_SelectOnLineAvailabilityViewModel
        Get
            Dim mv_DesignMode As New Group_SelectOnLineAvailabilityViewModel(New Group_SelectOnLineAvailabilityViewModelCollection, True)
            mv_DesignMode.ItemModel = New Models.Group_SelectOnLineAvailabilityModel
            Return mv_DesignMode
        End Get
    End Property

End Class
