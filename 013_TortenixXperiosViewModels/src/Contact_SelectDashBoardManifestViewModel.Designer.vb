Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class Contact_SelectDashBoardManifestViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As Contact_SelectDashBoardManifestViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As Contact_SelectDashBoardManifestModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Contact_SelectDashBoardManifestModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing = False Then
                If ItemModel.ContactID Is Nothing = False Then
                    Return ItemModel.ContactID
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing = True Then Exit Property

            Dim BackupValue As Guid? = ItemModel.ContactID
            If ChangePropertyValue(Of Guid?)(ItemModel.ContactID, value, NameOf(ContactID)) = True Then
                Call RaisePropertyChanged(NameOf(ContactID))
                Call RaisePropertyChanged(NameOf(ContactID_Visible))
            End If

            Call ItemModel.MarkAsModified()

            If Attached = True Then ParentCollection.Modified = True

            Modified = True
            Call PropertyModified(NameOf(ContactID), BackupValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Const DEFAULT_CAPTION As String = "Contact ID"
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(ContactID), Result) = False Then Return XperiosLanguage.GetLanguageString(NameOf(ContactID), DEFAULT_CAPTION)
            Return Result
        End Get
    End Property

    Public Property ContactID_IsChecked As Boolean
        Get
            Return ContactID Is Nothing = False
        End Get
        Set(value As Boolean)
            Dim AutoRecalcState As Boolean = ContactID_IsChecked

            If value = False Then
                ContactID = Nothing
            End If

            Call RaisePropertyChanged(NameOf(ContactID_IsChecked))
            Call RaisePropertyChanged(NameOf(ContactID_Visible))

            Call PropertyModified(NameOf(ContactID_IsChecked), AutoRecalcState, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ContactID Is Nothing = True Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Const DEFAULT_TOOLTIP As String = "Enter ContactID"

            Dim Result As String = Me.UserDefinedToolTip(NameOf(ContactID))
            If Result = "" Then Return DEFAULT_TOOLTIP
            Return Result
        End Get
    End Property

    <VSEditor("", "Count")>
    Public Property Count As Integer?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Integer)
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.Count
            End If

            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing = True Then Exit Property

            Dim BackupValue As Integer? = ItemModel.Count
            If ChangePropertyValue(Of Integer?)(ItemModel.Count, value, NameOf(Count)) = True Then
                Call RaisePropertyChanged(NameOf(Count))
                Call RaisePropertyChanged(NameOf(Count_Visible))
            End If

            Call ItemModel.MarkAsModified()

            If Attached = True Then ParentCollection.Modified = True

            Modified = True
            Call PropertyModified(NameOf(Count), BackupValue, True)
        End Set
    End Property

    Public ReadOnly Property Count_Label As String
        Get
            Const DEFAULT_CAPTION As String = "Count"
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Count), Result) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Count), DEFAULT_CAPTION)
            Return Result
        End Get
    End Property

    Public Property Count_IsChecked As Boolean
        Get
            Return Count Is Nothing = False
        End Get
        Set(value As Boolean)
            Dim AutoRecalcState As Boolean = Count_IsChecked

            If value = False Then
                Count = Nothing
            End If

            Call RaisePropertyChanged(NameOf(Count_IsChecked))
            Call RaisePropertyChanged(NameOf(Count_Visible))

            Call PropertyModified(NameOf(Count_IsChecked), AutoRecalcState, True)
        End Set
    End Property

    Public ReadOnly Property Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Count))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Count = 0 Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Count_ToolTip As String
        Get
            Const DEFAULT_TOOLTIP As String = "Enter Count"

            Dim Result As String = Me.UserDefinedToolTip(NameOf(Count))
            If Result = "" Then Return DEFAULT_TOOLTIP
            Return Result
        End Get
    End Property

    <VSEditor("", "Type")>
    Public Property Type As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Integer)
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.Type
            End If

            Return 0
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing = True Then Exit Property

            Dim BackupValue As Integer = ItemModel.Type
            If ChangePropertyValue(Of Integer)(ItemModel.Type, value, NameOf(Type)) = True Then
                Call RaisePropertyChanged(NameOf(Type))
            End If

            Call ItemModel.MarkAsModified()

            If Attached = True Then ParentCollection.Modified = True

            Modified = True
            Call PropertyModified(NameOf(Type), BackupValue, True)
        End Set
    End Property

    Public ReadOnly Property Type_Label As String
        Get
            Const DEFAULT_CAPTION As String = "Type"
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Type), Result) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Type), DEFAULT_CAPTION)
            Return Result
        End Get
    End Property

    Public ReadOnly Property Type_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Type))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Type = 0 Then Return False
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Type_ToolTip As String
        Get
            Const DEFAULT_TOOLTIP As String = "Enter Type"

            Dim Result As String = Me.UserDefinedToolTip(NameOf(Type))
            If Result = "" Then Return DEFAULT_TOOLTIP
            Return Result
        End Get
    End Property


#Region "Imported Parent Properties"

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing = True Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If (ParentCollection Is Nothing) = True Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region


    Public Sub New(
    ByVal ParentCollection As Contact_SelectDashBoardManifestViewModelCollection,
    ByVal Attach As Boolean
)
        MyBase.New()

        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "Contact_SelectDashBoardManifests"

        Call Me.InitialiseViewModel()
        Call Me.DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property Contact_SelectDashBoardManifestViewModel_DesignMode As Contact_SelectDashBoardManifestViewModel
        Get
            Dim NewModel As New Contact_SelectDashBoardManifestViewModel(
                New Contact_SelectDashBoardManifestViewModelCollection,
                True
            )

            Dim DesignModel As New Contact_SelectDashBoardManifestModel()
            NewModel.ItemModelBase = DesignModel

            Return NewModel
        End Get
    End Property

End Class
