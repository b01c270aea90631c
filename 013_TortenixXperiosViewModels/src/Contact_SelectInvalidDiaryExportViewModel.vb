' Wraps one Contact_SelectInvalidDiaryExportModel row as a list-item view model for binding,
' exposing ContactID and ContactName along with label, visibility and tooltip properties for each.
' The setters write through to ItemModel and then flag the model, the item and, when attached, the
' parent collection as modified, so edits reach the list. The constructor links the item to its
' collection and can register it in that collection's VmList, and the parent view models are
' reached through that collection. A shared design-mode property builds a detached sample for
' designer previews.
Option Explicit On
Option Infer Off
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Contact_SelectInvalidDiaryExportViewModel
    Inherits ListItemBaseViewModel


#Region "Public Properties"
    ''' <summary>
    ''' Casts the base-class ParentListCollection, which the constructor sets only outside design
    ''' mode, so it is Nothing for a design-mode instance and the Parent* properties below check for
    ''' that.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Contact_SelectInvalidDiaryExportViewModelCollection
        Get
            Return CType(ParentListCollection, Contact_SelectInvalidDiaryExportViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase that every field getter and setter below goes through; while
    ''' it is unset, getters return Nothing and setters change nothing.
    ''' </summary>
    Public Property ItemModel() As Contact_SelectInvalidDiaryExportModel
        Get
            Return CType(Me.ItemModelBase, Contact_SelectInvalidDiaryExportModel)
        End Get
        Set(ByVal value As Contact_SelectInvalidDiaryExportModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If (ItemModel Is Nothing) Then
                Return Nothing
            End If

            Return ItemModel.ContactID
        End Get
        Set(ByVal value As Guid)
            Dim PrevValue As Guid


            If (ItemModel IsNot Nothing) Then
                PrevValue = ItemModel.ContactID
                ' Change notification fires only when ChangePropertyValue reports a change, but
                ' the modified flags and PropertyModified below run on every set, including when
                ' the same value is written again.
                If (ChangePropertyValue(ItemModel.ContactID, value, "ContactID") = True) Then RaisePropertyChanged("ContactID")

                ItemModel.MarkAsModified()
                ' Only attached items carry the modified flag up to the collection.
                If (Attached = True) Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PrevValue is captured before the write so PropertyModified receives the old
                ' value with the property name.
                PropertyModified("ContactID", PrevValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim Label As String
            Label = ""
            ' User-defined label text from UserGetLabelDsc takes priority; when it returns False,
            ' the label comes from XperiosLanguage with the property name as the key and the
            ' English text as the second argument.
            If (UserGetLabelDsc("ContactID", Label) = False) Then Label = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")

            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility can force the field shown or hidden; UseDefault shows it,
            ' and any other result hides it.
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode = ViewModeEnum.Edit) Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim ReturnToolTip As String
            ReturnToolTip = UserDefinedToolTip("ContactID")
            ' VB's = "" comparison treats Nothing and an empty string alike, so either falls back
            ' to the fixed prompt.
            If (ReturnToolTip = "") Then ReturnToolTip = "Enter ContactID"
            Return ReturnToolTip
        End Get
    End Property

    <VSEditor("", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ContactName Value)"
            End If

            If (ItemModel Is Nothing) Then
                Return Nothing
            End If

            Return ItemModel.ContactName
        End Get
        Set(ByVal value As String)
            Dim PrevValue As String


            ' A Nothing value is ignored entirely, so this setter cannot set ContactName to
            ' Nothing; an empty string is still written and flagged.
            If (value IsNot Nothing) Then
                If (ItemModel IsNot Nothing) Then
                    PrevValue = ItemModel.ContactName
                    If (ChangePropertyValue(ItemModel.ContactName, value, "ContactName") = True) Then RaisePropertyChanged("ContactName")

                    ItemModel.MarkAsModified()
                    If (Attached = True) Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ContactName", PrevValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim Label As String
            Label = ""
            If (UserGetLabelDsc("ContactName", Label) = False) Then Label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")

            Return Label
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' With UseDefault, the name is hidden in Edit mode when it is empty or
                    ' Nothing, for example on a row with no name yet; in every other view mode it
                    ' is shown.
                    If (Me.ViewMode = ViewModeEnum.Edit) Then
                        If (ContactName = "") Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim ReturnToolTip As String
            ReturnToolTip = UserDefinedToolTip("ContactName")
            If (ReturnToolTip = "") Then ReturnToolTip = "Enter ContactName"
            Return ReturnToolTip
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the collection so the item shares the collection's parents; returns Nothing
    ''' when the item has no collection, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If (ParentCollection Is Nothing) Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If (ParentCollection Is Nothing) Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Outside design mode, this links the item to its collection and, when Attach is True, appends
    ''' it to VmList, so callers must not add it again. ItemTypeDsc, InitialiseViewModel and
    ''' DefineMenuToolBar run in both modes.
    ''' </summary>
    Public Sub New(ParentCollection As Contact_SelectInvalidDiaryExportViewModelCollection, Attach As Boolean)
        If (Bootstrapper.IsDesignMode = False) Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If (Attach = True) Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "Contact_SelectInvalidDiaryExports"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Design Mode Constructors"
    ''' <summary>
    ''' The collection comes from its parameterless constructor, and in design mode the item
    ''' constructor skips linking, so the sample stays detached with an empty model.
    ''' </summary>
    Public Shared ReadOnly Property Contact_SelectInvalidDiaryExportViewModel_DesignMode() As Contact_SelectInvalidDiaryExportViewModel
        Get
            Dim ItemModel As Contact_SelectInvalidDiaryExportModel

            Dim vm As Contact_SelectInvalidDiaryExportViewModel

            vm = New Contact_SelectInvalidDiaryExportViewModel(New Contact_SelectInvalidDiaryExportViewModelCollection(), True)
            ItemModel = New Contact_SelectInvalidDiaryExportModel()
            vm.ItemModelBase = ItemModel

            Return vm
        End Get
    End Property
#End Region

End Class
