' Presents one group availability record as a list-item viewmodel over a
' Group_SelectAvailabilityModel held in ItemModelBase. It exposes five data fields: two nullable
' delegate counts, Capacity, GroupID and OverCapacityOption. Each field has a value property plus
' label, visibility and tooltip properties, and the two nullable counts also have an IsChecked
' switch. Setters write through to the model. They then flag the model, this item and, when
' attached, the parent collection as modified, and report the old value through PropertyModified.
' In design mode the getters return fixed sample values instead of reading the model.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core

''' <summary>
''' An item can be attached to a Group_SelectAvailabilityViewModelCollection, which then holds it in
''' VmList. Its field values all live in the wrapped model, not in fields of this class.
''' </summary>
Public Class Group_SelectAvailabilityViewModel
    Inherits ListItemBaseViewModel

#Region "constructor"

    ' parameters:
    '   VmCollection                  collection to which viewmodel belongs
    '   Attach                        =true will add as element to collection
    Public Sub New(ParentCollection As Group_SelectAvailabilityViewModelCollection, ByVal Attach As Boolean)
        ' In design mode the item is never linked to or added to the collection, so
        ' ParentCollection and Attached keep whatever defaults the base gives them.
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            ' Me.ParentCollection reads back the collection just stored in the base, typed as the
            ' concrete collection. Adding here means an attached item is in VmList before its
            ' model is assigned.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar are called, so it is
        ' already in place when those base routines run.
        ItemTypeDsc = "Group_SelectAvailabilitys"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Overloads hides the base member by name and returns the stored base collection cast to this
    ''' item's collection type.
    ''' </summary>
    Overloads ReadOnly Property ParentCollection() As Group_SelectAvailabilityViewModelCollection
        Get
            Return MyBase.ParentListCollection
        End Get
    End Property
#End Region

#Region "Xperios DataMember Code"

    ''' <summary>
    ''' ItemModelBase is the single store; this property only gives it the concrete model type for
    ''' the field properties below.
    ''' </summary>
    Overloads Property ItemModel() As Group_SelectAvailabilityModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Group_SelectAvailabilityModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' ActiveDelegateCount viewmodel property.  Mapped to ActiveDelegateCount property in Group_SelectAvailabilityModel
    ''' </summary>
    <VSEditor("", "ActiveDelegateCount")>
    Public Overloads Property ActiveDelegateCount() As Nullable(Of Integer)
        Get
            ' Design surfaces get a sample count of 1 without touching ItemModel, which is not set
            ' there.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing model and a model whose count has no value both end at the Return Nothing
            ' below, so callers see an empty nullable in either case.
            If ItemModel IsNot Nothing Then
                If ItemModel.ActiveDelegateCount.HasValue Then
                    Return ItemModel.ActiveDelegateCount
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Integer))
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Integer) = ItemModel.ActiveDelegateCount
                ' Change notifications for the value and for ActiveDelegateCount_Visible fire only
                ' when ChangePropertyValue reports a change. The visibility notification is raised
                ' because that property reads this value.
                If ChangePropertyValue(ItemModel.ActiveDelegateCount, value, "ActiveDelegateCount") Then
                    RaisePropertyChanged("ActiveDelegateCount")
                    RaisePropertyChanged("ActiveDelegateCount_Visible")
                End If
                ' The modified flags and PropertyModified run even when the value is unchanged, so
                ' assigning the same value still marks the model, the item and, when attached, the
                ' collection as modified.
                CType(ItemModel, BaseModel).MarkAsModified()
                ' Only attached items flag their collection. A detached item records its change on
                ' itself and its model alone.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActiveDelegateCount", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ActiveDelegateCount Label resource mapped to Group_SelectAvailability DataMember Entry - displays ActiveDelegateCount_Label
    ''' </summary>
    ReadOnly Property ActiveDelegateCount_Label() As String
        Get
            Dim Translation As String = ""
            ' A label supplied through UserGetLabelDsc takes precedence. Only when it returns
            ' False is the XperiosLanguage string for the field key used, with the spaced English
            ' text passed alongside.
            If Not UserGetLabelDsc("ActiveDelegateCount", Translation) Then
                Translation = XperiosLanguage.GetLanguageString("ActiveDelegateCount", "Active Delegate Count")
            End If
            Return Translation
        End Get
    End Property

    ''' <summary>
    ''' Checked means the nullable count currently holds a value. A count of 0 counts as checked,
    ''' and only Nothing reads as unchecked.
    ''' </summary>
    Public Property ActiveDelegateCount_IsChecked As Boolean
        Get
            Return ActiveDelegateCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldChecked As Boolean = ActiveDelegateCount.HasValue
            ' Setting True changes nothing on the model. Setting False clears the count through
            ' the ActiveDelegateCount setter, which runs that setter's full modified and
            ' notification sequence before the notifications below.
            If value = False Then
                ActiveDelegateCount = Nothing
            End If
            RaisePropertyChanged("ActiveDelegateCount_IsChecked")
            RaisePropertyChanged("ActiveDelegateCount_Visible")
            ' OldChecked is captured before the count is cleared, so PropertyModified receives the
            ' checked state from before this assignment.
            PropertyModified("ActiveDelegateCount_IsChecked", OldChecked)
        End Set
    End Property
    ReadOnly Property ActiveDelegateCount_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides the base case. Invisible hides the field,
            ' ReadOnly_Visible shows it, VSEditor_Visible depends on view mode, and any other
            ' value hides it.
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActiveDelegateCount")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VSEditor_Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultReadOnly Then
                        ' With a nullable count, the comparison is Nothing when the count is
                        ' empty, and If treats that as false. In DefaultReadOnly mode, 0 hides the
                        ' field, while 5 or no value shows it.
                        If ActiveDelegateCount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                        'remaining values are only valid for read only viewmodes
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ActiveDelegateCount ToolTip resource mapped to Group_SelectAvailability DataMember Entry - displays ActiveDelegateCount_ToolTip
    ''' </summary>
    ReadOnly Property ActiveDelegateCount_ToolTip() As String
        Get
            ' Comparing with "" in Visual Basic also matches Nothing, so an empty or missing user
            ' tooltip both fall back to the generic Enter text.
            Dim DescEntry = UserDefinedToolTip("ActiveDelegateCount")
            If DescEntry = "" Then DescEntry = "Enter ActiveDelegateCount"
            Return DescEntry
        End Get
    End Property

    ''' <summary>
    ''' Capacity viewmodel property.  Mapped to Capacity property in Group_SelectAvailabilityModel
    ''' </summary>
    <VSEditor("tblGroup", "Capacity")>
    Public Overloads Property Capacity() As Integer
        Get
            ' Capacity is a plain Integer, so Return Nothing below yields 0 when there is no
            ' model. Design mode shows 1 instead.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Capacity
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.Capacity
                ' Unlike the nullable counts, this setter raises only the Capacity notification on
                ' change, not Capacity_Visible.
                If ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then
                    RaisePropertyChanged("Capacity")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Capacity", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Capacity Label resource mapped to Group_SelectAvailability DataMember Entry - displays Capacity_Label
    ''' </summary>
    ReadOnly Property Capacity_Label() As String
        Get
            Dim Translation As String = ""
            If Not UserGetLabelDsc("Capacity", Translation) Then
                Translation = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return Translation
        End Get
    End Property

    ReadOnly Property Capacity_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Capacity")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VSEditor_Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultReadOnly Then
                        ' In DefaultReadOnly mode a capacity of 0, including the 0 returned when
                        ' there is no model, hides the field. A capacity of 20 shows it.
                        If Capacity = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                        'remaining values are only valid for read only viewmodes
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Capacity ToolTip resource mapped to Group_SelectAvailability DataMember Entry - displays Capacity_ToolTip
    ''' </summary>
    ReadOnly Property Capacity_ToolTip() As String
        Get
            Dim DescEntry = UserDefinedToolTip("Capacity")
            If DescEntry = "" Then DescEntry = "Enter Capacity"
            Return DescEntry
        End Get
    End Property

    ''' <summary>
    ''' GroupID viewmodel property.  Mapped to GroupID property in Group_SelectAvailabilityModel
    ''' </summary>
    <VSEditor("tblGroup", "GroupID")>
    Public Overloads Property GroupID() As Guid
        Get
            ' Design mode returns a fixed Guid parsed from a literal rather than reading the
            ' model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            End If
            ' For a Guid, Return Nothing gives the type's default value when there is no model.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.GroupID
                If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupID", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' GroupID Label resource mapped to Group_SelectAvailability DataMember Entry - displays GroupID_Label
    ''' </summary>
    ReadOnly Property GroupID_Label() As String
        Get
            Dim Translation As String = ""
            If Not UserGetLabelDsc("GroupID", Translation) Then
                Translation = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return Translation
        End Get
    End Property

    ReadOnly Property GroupID_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GroupID")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VSEditor_Visible
                    ' Both view-mode branches return True, so under VSEditor_Visible GroupID is
                    ' always shown. Only Invisible or an unlisted visibility value hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultReadOnly Then
                        Return True
                    Else
                        Return True
                        'remaining values are only valid for read only viewmodes
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GroupID ToolTip resource mapped to Group_SelectAvailability DataMember Entry - displays GroupID_ToolTip
    ''' </summary>
    ReadOnly Property GroupID_ToolTip() As String
        Get
            Dim DescEntry = UserDefinedToolTip("GroupID")
            If DescEntry = "" Then DescEntry = "Enter GroupID"
            Return DescEntry
        End Get
    End Property

    ''' <summary>
    ''' OverCapacityOption viewmodel property.  Mapped to OverCapacityOption property in Group_SelectAvailabilityModel
    ''' </summary>
    <VSEditor("tblGroup", "OverCapacityOption")>
    Public Overloads Property OverCapacityOption() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.OverCapacityOption
            End If
            ' Byte default applies here: with no model the option reads as 0.
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.OverCapacityOption
                If ChangePropertyValue(ItemModel.OverCapacityOption, value, "OverCapacityOption") Then
                    RaisePropertyChanged("OverCapacityOption")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("OverCapacityOption", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' OverCapacityOption Label resource mapped to Group_SelectAvailability DataMember Entry - displays OverCapacityOption_Label
    ''' </summary>
    ReadOnly Property OverCapacityOption_Label() As String
        Get
            Dim Translation As String = ""
            If Not UserGetLabelDsc("OverCapacityOption", Translation) Then
                Translation = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return Translation
        End Get
    End Property

    ReadOnly Property OverCapacityOption_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OverCapacityOption")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VSEditor_Visible
                    ' As with GroupID, VSEditor_Visible shows the option in every view mode,
                    ' including a value of 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultReadOnly Then
                        Return True
                    Else
                        Return True
                        'remaining values are only valid for read only viewmodes
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' OverCapacityOption ToolTip resource mapped to Group_SelectAvailability DataMember Entry - displays OverCapacityOption_ToolTip
    ''' </summary>
    ReadOnly Property OverCapacityOption_ToolTip() As String
        Get
            Dim DescEntry = UserDefinedToolTip("OverCapacityOption")
            If DescEntry = "" Then DescEntry = "Enter OverCapacityOption"
            Return DescEntry
        End Get
    End Property

    ''' <summary>
    ''' WaitingDelegateCount viewmodel property.  Mapped to WaitingDelegateCount property in Group_SelectAvailabilityModel
    ''' </summary>
    <VSEditor("", "WaitingDelegateCount")>
    Public Overloads Property WaitingDelegateCount() As Nullable(Of Integer)
        Get
            ' This getter follows the same rules as ActiveDelegateCount: design mode gives 1, and
            ' a missing model or empty count gives an empty nullable.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.WaitingDelegateCount.HasValue Then
                    Return ItemModel.WaitingDelegateCount
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Integer))
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Integer) = ItemModel.WaitingDelegateCount
                ' This raises WaitingDelegateCount_Visible together with the value because the
                ' visibility check below reads the count.
                If ChangePropertyValue(ItemModel.WaitingDelegateCount, value, "WaitingDelegateCount") Then
                    RaisePropertyChanged("WaitingDelegateCount")
                    RaisePropertyChanged("WaitingDelegateCount_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("WaitingDelegateCount", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' WaitingDelegateCount Label resource mapped to Group_SelectAvailability DataMember Entry - displays WaitingDelegateCount_Label
    ''' </summary>
    ReadOnly Property WaitingDelegateCount_Label() As String
        Get
            Dim Translation As String = ""
            If Not UserGetLabelDsc("WaitingDelegateCount", Translation) Then
                Translation = XperiosLanguage.GetLanguageString("WaitingDelegateCount", "Waiting Delegate Count")
            End If
            Return Translation
        End Get
    End Property

    Public Property WaitingDelegateCount_IsChecked As Boolean
        Get
            Return WaitingDelegateCount.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is taken before any clearing, and clearing goes through the
            ' WaitingDelegateCount setter, so the model is marked modified when it is unchecked.
            Dim OldChecked As Boolean = WaitingDelegateCount.HasValue
            If value = False Then
                WaitingDelegateCount = Nothing
            End If
            RaisePropertyChanged("WaitingDelegateCount_IsChecked")
            RaisePropertyChanged("WaitingDelegateCount_Visible")
            PropertyModified("WaitingDelegateCount_IsChecked", OldChecked)
        End Set
    End Property
    ReadOnly Property WaitingDelegateCount_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("WaitingDelegateCount")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly_Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VSEditor_Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DefaultReadOnly Then
                        ' An empty count makes this comparison Nothing, which falls to the Else
                        ' branch, so in DefaultReadOnly mode only an explicit 0 hides the field.
                        If WaitingDelegateCount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                        'remaining values are only valid for read only viewmodes
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WaitingDelegateCount ToolTip resource mapped to Group_SelectAvailability DataMember Entry - displays WaitingDelegateCount_ToolTip
    ''' </summary>
    ReadOnly Property WaitingDelegateCount_ToolTip() As String
        Get
            Dim DescEntry = UserDefinedToolTip("WaitingDelegateCount")
            If DescEntry = "" Then DescEntry = "Enter WaitingDelegateCount"
            Return DescEntry
        End Get
    End Property
#End Region

#Region "ParentUpdateableViewModel and ParentContainerViewModel"
    ''' <summary>
    ''' Both parent lookups pass through the collection. An item without a collection, as when the
    ''' constructor skipped linking in design mode, reports Nothing.
    ''' </summary>
    ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

#Region "Design Mode Support"
    '<summary>
    ' Viewmodel instance for DesignMode - includes Model and nested member viewmodel definitions
    '</summary>
    Public Shared ReadOnly Property Group_SelectAvailabilityViewModel_DesignMode() As Group_SelectAvailabilityViewModel
        Get
            ' Each read builds a new item and a new collection. Outside design mode the
            ' constructor adds the item to that new collection's VmList.
            Dim vm As New Group_SelectAvailabilityViewModel(New Group_SelectAvailabilityViewModelCollection, True)
            Dim designmodel As New Group_SelectAvailabilityModel
            ' The empty model is stored straight into ItemModelBase, the same store the ItemModel
            ' setter writes, so the field getters have a model to read.
            vm.ItemModelBase = designmodel

            Return vm
        End Get
    End Property
#End Region

End Class
