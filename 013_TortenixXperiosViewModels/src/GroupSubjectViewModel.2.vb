' Exposes one group-subject link row to bound views: three Guid key fields, each with a label, a
' visibility flag and a tooltip, plus read-only columns taken from the linked subject lookup. Each
' key getter reads the loaded GroupSubjectModel when one is set, and otherwise reads the lookup
' view model's row, so values are available before a full model is fetched. Each key setter writes
' into the model, raises change notifications, and marks the item as modified, along with its
' parent collection when the item is attached. The subject lookup list comes from the parent
' collection when there is one, so all items of a collection share a single list.
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Partial Public Class GroupSubjectViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing for a standalone item, and CType
    ''' throws if the base holds a collection of another type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As GroupSubjectViewModelCollection
        Get

            Return CType(ParentListCollection, GroupSubjectViewModelCollection)

        End Get
    End Property

    ''' <summary>
    ''' DirectCast over ItemModelBase, so reading it throws if the base holds a model of another
    ''' type. Setting it replaces the base model that every key getter reads first.
    ''' </summary>
    Public Property ItemModel() As GroupSubjectModel
        Get
            Return DirectCast(ItemModelBase, GroupSubjectModel)
        End Get

        Set(ByVal value As GroupSubjectModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Getter priority is design mode, then the loaded model, then the lookup row's "GroupID"
    ''' column, then Nothing, which for a Guid yields the structure's default value.
    ''' </summary>
    <VSEditor("tblGroupSubject", "GroupID")>
    Public Property GroupID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            ElseIf LKGroupSubjectViewModel IsNot Nothing Then
                Return LKGroupSubjectViewModel.GetValue(Of Guid)("GroupID")
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal value As Guid)
            ' Without a loaded model the setter does nothing at all, so values shown from the
            ' lookup row alone cannot be edited.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.GroupID
                If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                    ' Also notifies the dependent lookup binding name, so anything bound to it
                    ' refreshes when the key changes.
                    RaisePropertyChanged("GroupID_GroupIDLK")
                End If
                ' These marking steps run whether or not ChangePropertyValue reported a change, so
                ' assigning the same value still flags the item and, when attached, its collection
                ' as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("GroupID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins when UserGetLabelDsc returns True and fills Label through its
    ''' reference argument. Otherwise the language string keyed "GroupID" is used, with "Group ID"
    ''' as its fallback text.
    ''' </summary>
    Public ReadOnly Property GroupID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("GroupID", Label) Then
                Label = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code decide the result directly. Notspecified returns True for every
    ''' ViewMode, because the inner Select has only Case Else. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID_ToolTip As String
        Get
            ' In VB the = comparison treats Nothing as equal to "", so a missing user tooltip also
            ' falls back to the language string.
            Dim ToolTip As String = UserDefinedToolTip("GroupID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblGroupSubject", "GroupSubject")>
    Public Property GroupSubject As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupSubject
            ElseIf LKGroupSubjectViewModel IsNot Nothing Then
                ' Unlike the other keys, this one is read from the lookup row's "ID" column, not
                ' from a column named after the property.
                Return LKGroupSubjectViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.GroupSubject
                If ChangePropertyValue(ItemModel.GroupSubject, value, "GroupSubject") Then
                    RaisePropertyChanged("GroupSubject")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("GroupSubject", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupSubject_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("GroupSubject", Label) Then
                Label = XperiosLanguage.GetLanguageString("GroupSubject", "Group Subject")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property GroupSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupSubject_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("GroupSubject")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("GroupSubject_ToolTip", "Enter Group Subject")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same getter fallback and setter pattern as GroupID. A change also notifies
    ''' "Subject_SubjectLK", so the subject lookup columns below can be refreshed by bindings.
    ''' </summary>
    <VSEditor("tblGroupSubject", "Subject")>
    Public Property Subject As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            ElseIf LKGroupSubjectViewModel IsNot Nothing Then
                Return LKGroupSubjectViewModel.GetValue(Of Guid)("Subject")
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Subject
                If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                    RaisePropertyChanged("Subject")
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("Subject", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Subject", Label) Then
                Label = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Subject")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The lookup view model stored in the base class, typed for this row. CType throws if the base
    ''' holds another lookup type.
    ''' </summary>
    Public ReadOnly Property LKGroupSubjectViewModel As LKGroupSubjectViewModel
        Get
            Return CType(LKViewModel, LKGroupSubjectViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Walks up through the parent collection's root, so a standalone item has no root and returns
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Fields are assigned before InitialiseViewModel runs, so initialisation sees the parent,
    ''' model, lookup and ItemTypeDsc. ParentCollection may be Nothing thanks to the ?. operator,
    ''' but only when Attach is False, because attaching dereferences it.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As GroupSubjectViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Attaching registers the item in the collection's VmList. This is the same Attached
            ' flag that later makes the setters mark the collection as modified.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "GroupSubjects"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces any lookup view model with a new one wrapping a fresh LKGroupSubjectModel, so the
    ''' key getters' lookup fallback reads from that model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As LKGroupSubjectViewModel = New LKGroupSubjectViewModel() With
             {.LKGroupSubjectModel = New LKGroupSubjectModel()}
        Me.LKViewModel = LKVM
    End Sub

    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_Subject_SubjectLK As LKSubjectViewModel

    ''' <summary>
    ''' The getter prefers the parent collection's shared list and reads the item's own field only
    ''' when standalone. The setter always writes the item's own field, so on an item inside a
    ''' collection a set value is not what the getter returns.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubjectLK
            Else
                Return m_SubjectLK
            End If
        End Get

        Set(ByVal value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK takes precedence when it returns a sequence. Otherwise SubjectLK is filtered
    ''' for the "Subject" field. When neither exists the result is Nothing rather than an empty
    ''' list.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
        Get
            Dim AvailableLKs As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()
            If AvailableLKs IsNot Nothing Then
                Return AvailableLKs.ToList()
            ElseIf SubjectLK IsNot Nothing Then
                Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only description of the selected subject's lookup row. It is Nothing when no matching
    ''' row is found, and a fixed placeholder text in design mode.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            Else
                Return Subject_SubjectLK?.SubjectDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Subject_SubjectDsc", Label) Then
                ' The user override is keyed "Subject_SubjectDsc", but the language string is
                ' keyed "SubjectDsc" and falls back to "Subject".
                Label = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty description hides the field. A Nothing
                            ' description counts as empty under VB string =, so a missing lookup
                            ' row hides it too. Other modes always show it.
                            If Subject_SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable so that a missing lookup row yields Nothing, which is what the View-mode visibility
    ''' check below tests with HasValue.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return Subject_SubjectLK?.ResourceGroup
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Subject_ResourceGroup", Label) Then
                Label = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: in View mode with no lookup row, Subject_ResourceGroup is
                            ' Nothing, so HasValue is False and the field is hidden. In any other
                            ' mode it stays visible.
                            If Not Subject_ResourceGroup.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only the label and visibility for the subject's Archive column are provided here; no value
    ''' property for it is defined in this class.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Subject_Archive", Label) Then
                Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
