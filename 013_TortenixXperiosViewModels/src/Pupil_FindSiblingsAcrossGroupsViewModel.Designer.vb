Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Class Pupil_FindSiblingsAcrossGroupsViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As Pupil_FindSiblingsAcrossGroupsViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, Pupil_FindSiblingsAcrossGroupsViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As Pupil_FindSiblingsAcrossGroupsModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Pupil_FindSiblingsAcrossGroupsModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid 
        Get
            'changeCode
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.ContactID
        End Get
        Set(value As Guid )
            If ItemModel Is Nothing Then Exit Property
            Dim Original_Value = ItemModel.ContactID
            If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) Then
                'codeChange
                RaisePropertyChanged(NameOf(ContactID))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ContactID), Original_Value, True)

        End Set
    End Property


    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            'Look for user define label
            If UserGetLabelDsc(NameOf(ContactID), LabelDsc) Then
                Return LabelDsc
            End If

            Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(ContactID))
            If ToolTip = "" Then ToolTip = "Enter ContactID"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim FormattedString As String = ""
            If UserGetFormattedValue(NameOf(DOB), FormattedString) = False Then
                If DOB IsNot Nothing Then FormattedString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
            End If
            Return FormattedString
        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public Property DOB As Date? 
        Get
            'changeCode
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            If ItemModel.DOB IsNot Nothing Then Return ItemModel.DOB
            Return Nothing
        End Get
        Set(value As Date? )
            If ItemModel Is Nothing Then Exit Property
            Dim Original_Value = ItemModel.DOB
            If ChangePropertyValue(ItemModel.DOB, value, NameOf(DOB)) Then
                'codeChange
                RaisePropertyChanged(NameOf(DOB))
                RaisePropertyChanged(NameOf(DOB_Formatted))
                RaisePropertyChanged(NameOf(DOB_Visible))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(DOB), Original_Value, True)

        End Set
    End Property


    Public ReadOnly Property DOB_Label As String
        Get
            Dim LabelDsc As String = ""
            'Look for user define label
            If UserGetLabelDsc(NameOf(DOB), LabelDsc) Then
                Return LabelDsc
            End If

            Return XperiosLanguage.GetLanguageString("DOB", "DOB")
        End Get
    End Property
    Public Property DOB_IsChecked As Boolean
        Get
            Return DOB IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim Original_Value = DOB IsNot Nothing
            If value = False Then
                DOB = Nothing
            Else
                DOB = CDate(Date.Now.Date)
            End If
            RaisePropertyChanged(NameOf(DOB_IsChecked))
            RaisePropertyChanged(NameOf(DOB_Visible))
            PropertyModified(NameOf(DOB_IsChecked), Original_Value, True)

        End Set
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    'Get auto value
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DOB Is Nothing Then  
                                'codeChange
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DOB))
            If ToolTip = "" Then ToolTip = "Enter DOB"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String 
        Get
            'changeCode
            If IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.FirstName
        End Get
        Set(value As String )
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim Original_Value = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then
                'codeChange
                RaisePropertyChanged(NameOf(FirstName))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(FirstName), Original_Value, True)

        End Set
    End Property


    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            'Look for user define label
            If UserGetLabelDsc(NameOf(FirstName), LabelDsc) Then
                Return LabelDsc
            End If

            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    'Get auto value
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If FirstName = "" Then  
                                'codeChange
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(FirstName))
            If ToolTip = "" Then ToolTip = "Enter FirstName"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String 
        Get
            'changeCode
            If IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.LastName
        End Get
        Set(value As String )
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim Original_Value = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then
                'codeChange
                RaisePropertyChanged(NameOf(LastName))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(LastName), Original_Value, True)

        End Set
    End Property


    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            'Look for user define label
            If UserGetLabelDsc(NameOf(LastName), LabelDsc) Then
                Return LabelDsc
            End If

            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    'Get auto value
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If LastName = "" Then  
                                'codeChange
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(LastName))
            If ToolTip = "" Then ToolTip = "Enter LastName"
            Return ToolTip
        End Get
    End Property


    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As Pupil_FindSiblingsAcrossGroupsViewModelCollection, Attach As Boolean)

        If Not IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            'Add to View model list
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "Pupil_FindSiblingsAcrossGroupss"

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property Pupil_FindSiblingsAcrossGroupsViewModel_DesignMode As Pupil_FindSiblingsAcrossGroupsViewModel
        Get

            Dim ViewModel As New Pupil_FindSiblingsAcrossGroupsViewModel(New Pupil_FindSiblingsAcrossGroupsViewModelCollection, True)
            Dim ModelData As New Pupil_FindSiblingsAcrossGroupsModel
            ViewModel.ItemModelBase = ModelData
            Return ViewModel

        End Get
    End Property
End Class
