' Exposes the fields of an IssueAreaModel as bindable properties, each with a label, visibility
' and tooltip companion that user hooks can override before built-in defaults apply. Getters read
' from ItemModel once GetItem has loaded a record, and otherwise fall back to the lookup view
' model that GetLookupItem fills. Setters write through ChangePropertyValue into ItemModel and
' report to PropertyModified, so ItemModel must be assigned before any property is set.
' DisplayName and AbbrvDsc follow a similar fallback order, and Save uses DisplayName in its
' progress message.
Option Strict On
Option Explicit On


Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Core
Imports Zendevio.Core.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel

Partial Public Class IssueAreaViewModel
    Inherits RecordCardBaseViewModel(Of IssueAreaModel)

#Region "Model Property Wrappers"

    <VSEditor("tblIssueArea", "IssueArea")>
    Property IssueArea As Guid
        Get
            ' Design-mode instances return a fixed placeholder so the designer never reaches
            ' ItemModel or the lookup.
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueArea
            End If


            ' Used only when no record is loaded. The lookup stores this key under "ID", not
            ' "IssueArea".
            If LKIssueAreaViewModel IsNot Nothing Then
                Return LKIssueAreaViewModel.GetValue(Of Guid)("ID")
            End If


        End Get
        Set(value As Guid)
            ' The value held before the change is passed to PropertyModified. PropertyModified
            ' runs whether or not ChangePropertyValue reported a change.
            Dim originalValue As Guid = ItemModel.IssueArea
            If Me.ChangePropertyValue(ItemModel.IssueArea, value, "IssueArea") Then
                Me.RaisePropertyChanged("IssueArea")
            End If
            PropertyModified("IssueArea", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueArea_Label As String
        Get
            Dim dsc As String = ""

            ' UserGetLabelDsc can supply the label through its ByRef argument. Only when it
            ' returns False does the text-string lookup run, with "Issue Area" as its default.
            If Not UserGetLabelDsc("IssueArea", dsc) Then
                dsc = EnsembleViewModel.GetTextString("IssueArea", "Issue Area")
            End If
            Return dsc
        End Get

    End Property

    Public ReadOnly Property IssueArea_Visible As Boolean
        Get
            ' The user hook decides first. DefaultVisibility shows the field in every view mode,
            ' and any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(IssueArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserSetFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserSetTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecord Then
                        ' In companion viewmodle of the card - always show.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueArea_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(IssueArea))
            ' A blank user tooltip falls back to the built-in prompt.
            If ToolTip = "" Then ToolTip = "Enter IssueArea"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
    Property IssueAreaDsc As String
        Get
            If isDesignMode Then
                Return "(IssueAreaDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueAreaDsc
            End If

            If LKIssueAreaViewModel IsNot Nothing Then
                Return LKIssueAreaViewModel.GetValue(Of String)("IssueAreaDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing from the binding is ignored, so it can never clear the stored description.
            If value Is Nothing Then
                Exit Property
            End If

            Dim originalValue As String = ItemModel.IssueAreaDsc
            If Me.ChangePropertyValue(ItemModel.IssueAreaDsc, value, "IssueAreaDsc") Then
                Me.RaisePropertyChanged("IssueAreaDsc")
            End If
            PropertyModified("IssueAreaDsc", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueAreaDsc_Label As String
        Get
            Dim dsc As String = ""

            If Not UserGetLabelDsc("IssueAreaDsc", dsc) Then
                dsc = EnsembleViewModel.GetTextString("IssueAreaDsc", "Issue Area")
            End If
            Return dsc
        End Get

    End Property

    Public ReadOnly Property IssueAreaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueAreaDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserSetFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserSetTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleRecord Then
                        ' In VB, a Nothing string compares equal to "". So in single-record view
                        ' the description is hidden both when it is empty and when there is no
                        ' source to read it from.
                        If IssueAreaDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(IssueAreaDsc))
            If ToolTip = "" Then ToolTip = "Enter IssueAreaDsc"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Parent List Model Property Wrappers"

    Public ReadOnly Property AbbrvDsc As String
        Get
            If isDesignMode Then
                Return "AB"
            End If

            ' Fallback order: the GetAbbrv hook, then the lookup's abbreviation, and only without
            ' a lookup an abbreviation built from DisplayName.
            Dim Dsc As String = GetAbbrv()
            If Dsc = "" Then
                If LKViewModel Is Nothing Then
                    Dsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Dsc = LKViewModel.AbbrvDsc
                End If
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' Fallback order: the GetDisplayName hook, then the lookup's name, then the
            ' description. A record still being added shows "Adding New Record". Otherwise the
            ' result stays empty.
            Dim Dsc As String = GetDisplayName()

            If Dsc = "" Then
                If LKViewModel Is Nothing Then
                    Dsc = CoreFunctions.IIf(Of String)(IssueAreaDsc Is Nothing, "", IssueAreaDsc)

                    If Dsc = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then
                                Dsc = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    Dsc = LKViewModel.DisplayName
                End If
            End If

            Return Dsc
        End Get
    End Property

#End Region

#Region "PopUp Card Interface Properties"

    Public ReadOnly Property FormWidth As Integer
        Get
            ' Only a positive user width wins. For example, a hook that returns 0 gives the
            ' default of 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Only a positive user height replaces the default of 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property

#End Region

#Region "Child Model Lists"

#End Region

#Region "Parent ViewModel Linked Table Lists"

    Private Property vmLK As ObservableCollection(Of ILKIssueAreaViewModel)

#End Region

#Region "PropertyChanged Event"

#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit view model, the parent record card also serves as ParentViewModel.
        ' Otherwise CType requires the argument to implement IUpdateableViewModel, or it throws.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = CType(ViewModel, IUpdateableViewModel)
        End If

    End Sub

#End Region

#Region "Lookups after IsIntialized"

    ''' <summary>
    ''' Always reports that updates were received, since this model has no lookup-driven fields to
    ''' set.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim UpdatesReceived As Boolean = True


        Return UpdatesReceived
    End Function

#End Region

#Region "Dependency List Functions"

    Protected Overrides Sub ClearDependencyLists()

    End Sub

#End Region

#Region "Load/Reload Linked tables"

    ''' <summary>
    ''' GetItem calls this after assigning ItemModel and before AfterGetItem and clearing Modified.
    ''' Linked data loaded here is therefore in place before the record counts as unmodified.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

#End Region

#Region "Load Model"

    ''' <summary>
    ''' Goes through the IssueArea setter, so ItemModel must already exist, and the change is
    ''' reported to PropertyModified like any user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)

        Me.IssueArea = ID
    End Sub


#End Region


#Region "Support for Visual Studio Designer Interface"

    ''' <summary>
    ''' Builds a new instance on each access with both ItemModel and LKViewModel filled, so designer
    ''' bindings resolve. The isDesignMode checks in the getters then return placeholders.
    ''' </summary>
    Public Shared ReadOnly Property IssueAreaViewModel_DesignMode As IssueAreaViewModel
        Get
            Dim vm As New IssueAreaViewModel
            Dim im As New IssueAreaModel
            vm.ItemModel = im
            Dim lk As New LKIssueAreaModel
            Dim lkvm As New LKIssueAreaViewModel
            lkvm.LKIssueAreaModel = lk
            vm.LKViewModel = lkvm

            Return vm
        End Get
    End Property

#End Region

#Region "User Enhancement Partial Functions"


#End Region

#Region "Added by User"

#End Region

End Class
