' Exposes the fields of a resource-type record as bindable properties, each with a label, a
' visibility flag and a tooltip that user-code hooks can override. Getters read from ItemModel
' when one is loaded, otherwise from the lookup view model, and return fixed values in design
' mode. Setters write into ItemModel, raise change notifications, and mark the model, this view
' model and, when attached, the parent collection as modified. They then report the old value
' through PropertyModified. The parent record and container are reached only through
' ParentCollection.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class ResourceTypeViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ParentCollection As ResourceTypeViewModelCollection
    ''' <summary>
    ''' Setting this also decides whether ResourceGroupLK can be read, because that getter throws
    ''' while a parent is set.
    ''' </summary>
    Public Property ParentCollection As ResourceTypeViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ResourceTypeViewModelCollection)
            ' ParentListCollection is updated only when the value actually changes, which keeps
            ' the base class's view of the parent in step.
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property


    ' Adding these declarations here
    ' so the IDE builder does not
    ' attempt to create them
    ' They are used in the child partial classes
    ' Which the IDE builder is not allowed to touch

    Public Property ItemModel As ResourceTypeModel
        Get
            ' DirectCast passes Nothing through and throws if ItemModelBase holds a different
            ' model type.
            Return DirectCast(Me.ItemModelBase, ResourceTypeModel)
        End Get
        Set(value As ResourceTypeModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblResourceType", "ResourceType")>
    Public Property ResourceType As Guid
        Get
            Dim fieldValue As Guid
            ' Sources are tried in order: design mode, the loaded item, the lookup row, then the
            ' default Guid.
            If Bootstrapper.isDesignMode Then
                fieldValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                fieldValue = ItemModel.ResourceType
            ElseIf Me.LKResourceTypeViewModel IsNot Nothing Then
                ' The lookup row exposes this key under the column name "ID", not "ResourceType".
                fieldValue = Me.LKResourceTypeViewModel.GetValue(Of Guid)("ID")
            Else
                fieldValue = Nothing
            End If
            Return fieldValue
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel, so it needs a loaded item; the lookup fallback is
            ' read-only.
            Dim oldValue As Guid = ItemModel.ResourceType
            ' A change notification is raised only when ChangePropertyValue reports a difference,
            ' so assigning the same Guid raises none.
            If ChangePropertyValue(ItemModel.ResourceType, value, "ResourceType") Then RaisePropertyChanged("ResourceType")
            ' These flags are set on every assignment, even when ChangePropertyValue finds the
            ' value unchanged.
            ItemModel.MarkAsModified()
            ' An attached item also marks its collection as modified, so the list reflects unsaved
            ' edits.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified receives the name, the prior value and True, and it runs only after
            ' ItemModel already holds the new value.
            PropertyModified("ResourceType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim labelText As String = ""
            ' A label supplied by UserGetLabelDsc takes precedence; otherwise the text key is
            ' looked up with "Resource Type" as its default.
            If Not Me.UserGetLabelDsc("ResourceType", labelText) Then labelText = EnsembleViewModel.GetTextString("ResourceType", "Resource Type")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            ' Hidden and Visible force the result, UseDefault shows the field in every mode, and
            ' any other value hides it.
            Select Case Me.UserCodeCheckVisibility("ResourceType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip("ResourceType")
            ' In Visual Basic a Nothing tooltip also compares equal to "", so both fall back to
            ' the default text.
            If toolTipText = "" Then toolTipText = "Enter ResourceType"
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceTypeDsc
            ElseIf Me.LKResourceTypeViewModel IsNot Nothing Then
                Return Me.LKResourceTypeViewModel.GetValue(Of String)("ResourceTypeDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no change, no modified flags and no
            ' PropertyModified call. An empty string still goes through the normal path.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ResourceTypeDsc
                If ChangePropertyValue(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then RaisePropertyChanged("ResourceTypeDsc")
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ResourceTypeDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim labelText As String = ""
            ' The description falls back to the same "Resource Type" text as the key field, but
            ' under its own text key.
            If Not Me.UserGetLabelDsc("ResourceTypeDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("ResourceTypeDsc", "Resource Type")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceTypeDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In view mode an empty or Nothing description hides the field; in other
                        ' modes it shows unless a hook overrides it.
                        If ResourceTypeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip("ResourceTypeDsc")
            If toolTipText = "" Then toolTipText = "Enter ResourceTypeDsc"
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            Dim fieldValue As Guid
            If Bootstrapper.isDesignMode Then
                fieldValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                fieldValue = ItemModel.ResourceGroup
            ElseIf Me.LKResourceTypeViewModel IsNot Nothing Then
                fieldValue = Me.LKResourceTypeViewModel.GetValue(Of Guid)("ResourceGroup")
            Else
                fieldValue = Nothing
            End If
            Return fieldValue
        End Get
        Set(value As Guid)
            ' Captured before ChangePropertyValue overwrites the field, so PropertyModified
            ' receives the previous value.
            Dim oldValue As Guid = ItemModel.ResourceGroup
            If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then RaisePropertyChanged("ResourceGroup")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ResourceGroup", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim labelText As String = ""
            If Not Me.UserGetLabelDsc("ResourceGroup", labelText) Then labelText = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip("ResourceGroup")
            If toolTipText = "" Then toolTipText = "Enter ResourceGroup"
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblResourceType", "Archive")>
    Public Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf Me.LKResourceTypeViewModel IsNot Nothing Then
                Return Me.LKResourceTypeViewModel.GetValue(Of Boolean)("Archive")
            Else
                ' With no item and no lookup row, Archive reads as False, the same as its
                ' design-mode value.
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ItemModel.Archive
            If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Archive", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim labelText As String = ""
            If Not Me.UserGetLabelDsc("Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip("Archive")
            If toolTipText = "" Then toolTipText = "Enter Archive"
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' Any hook result of zero or less falls back to the default, so a hook returning 0
            ' gives a width of 800. When the result is positive the hook is called twice.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Follows the same rule as FormWidth, with 320 as the default height.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 320
            End If
        End Get
    End Property

    Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKResourceTypeViewModel)

    Public ReadOnly Property LKResourceTypeViewModel As LKResourceTypeViewModel
        Get
            ' LKViewModel is set by InitLookupViewModel, and this cast throws if it holds another
            ' lookup type.
            Return DirectCast(LKViewModel, LKResourceTypeViewModel)
        End Get

    End Property

#Region " Implement Iparentcollection"


    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' A standalone item has no parent, so both parent accessors return Nothing instead of
            ' throwing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel

        End Get
    End Property



    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region

    Public Shared ReadOnly Property ResourceTypeViewModel_DesignMode As ResourceTypeViewModel
        Get
            ' Each read builds a fresh instance attached to a new, empty collection and gives it
            ' an empty model so the setters have a target.
            Dim vm As ResourceTypeViewModel = New ResourceTypeViewModel(New ResourceTypeViewModelCollection(), True)
            Dim md As ResourceTypeModel = New ResourceTypeModel()
            vm.ItemModelBase = md
            Return vm
        End Get
    End Property


End Class
