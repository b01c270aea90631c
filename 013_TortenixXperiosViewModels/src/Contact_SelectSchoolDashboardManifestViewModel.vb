' Wraps one row of a school dashboard manifest model as a bindable list item, exposing ContactID,
' Count and Type, each with a label, a visibility flag and a tooltip. Reads and writes go straight
' to the ItemModel held in the base class. Each setter pushes the new value into the model, raises
' change notifications, and marks the model, the row and, when attached, the owning collection as
' modified. Rows are created by the companion collection, which passes itself in so the row can
' register in its VmList.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Contact_SelectSchoolDashboardManifestViewModel
    Inherits ListItemBaseViewModel

#Region " Helper properties to access the the ItemModels andCollection/Containers"
    ''' <summary>
    ''' Casts the base class's parent list to this row's collection type; it stays Nothing unless
    ''' the constructor assigns it outside design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Contact_SelectSchoolDashboardManifestViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; every data property reads and writes through it, so it must
    ''' be assigned before the properties return real data.
    ''' </summary>
    Public Property ItemModel As Xperios.Models.Contact_SelectSchoolDashboardManifestModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Xperios.Models.Contact_SelectSchoolDashboardManifestModel)
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "View Model Properties"

    <VSEditor("#tmpExtract", "ContactID")>
    Public Overloads Property ContactID As Guid
        Get
            ' In design mode a fixed placeholder is returned so a designer can render the row
            ' without a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(ItemModel Is Nothing, Nothing, ItemModel.ContactID)
        End Get
        Set(value As Guid)
            ' With no model attached the assignment is dropped without any notification.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the model field,
                ' so PropertyModified can report what it was.
                Dim OldValue = ItemModel.ContactID
                If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) Then
                    Me.RaisePropertyChanged(NameOf(ContactID))
                End If
                ' These flags are set on every assignment, even when ChangePropertyValue reports
                ' no change; ParentCollection is only touched when the row is attached, since only
                ' attached rows were added to its VmList.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim Label As String = ""
            ' A user-defined label is tried first; only when that lookup reports failure does the
            ' language table supply the text, keyed by property name with the English default as
            ' fallback.
            If UserGetLabelDsc(NameOf(ContactID), Label) = False Then
                Label = XperiosLanguage.GetLanguageString(NameOf(ContactID), "Contact ID")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' Maps the user visibility setting to a flag: hidden and any unrecognised value hide
            ' the field, while readOnly and fullAccess show it.
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.readOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fullAccess
                    Return If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Standard, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Venue")
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("", "Count")>
    Public Overloads Property Count As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Unlike the Guid and Byte properties, a missing model yields a null Count, which
            ' Count_IsChecked reads as unchecked.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.Count)
        End Get
        Set(value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Count
                If ChangePropertyValue(ItemModel.Count, value, NameOf(Count)) Then
                    Me.RaisePropertyChanged(NameOf(Count))
                    ' Count_Visible is refreshed too, because in Standard view mode its result
                    ' follows Count.
                    Me.RaisePropertyChanged("Count_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Count", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Count_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc(NameOf(Count), Label) = False Then
                Label = XperiosLanguage.GetLanguageString(NameOf(Count), "Count")
            End If
            Return Label
        End Get
    End Property

    Public Property Count_IsChecked As Boolean
        Get
            ' Checked means Count holds a value; for example, Count = 0 is checked, while a null
            ' Count is not.
            Return Count.HasValue
        End Get
        Set(value As Boolean)
            ' The setter does not store the incoming value; it re-raises the checkbox and
            ' visibility notifications and records the prior checked state.
            Dim Checked = Count.HasValue
            Me.RaisePropertyChanged("Count_IsChecked")
            Me.RaisePropertyChanged("Count_Visible")
            Me.PropertyModified("Count_IsChecked", Checked, True)
        End Set
    End Property

    Public ReadOnly Property Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Count))
                Case TortenixCoreEnums.CheckVisibilityEnum.hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.readOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fullAccess
                    ' In Standard view mode the flag comes from Count instead of being fixed to
                    ' True; other view modes always show the field.
                    Return If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Standard, Count, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Count_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Count))
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("#tmpExtract", "Type")>
    Public Overloads Property Type As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Nothing converts to Byte's default, so a row without a model reports Type as 0.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.Type)
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Type
                If ChangePropertyValue(ItemModel.Type, value, NameOf(Type)) Then
                    Me.RaisePropertyChanged(NameOf(Type))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Type", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Type_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc(NameOf(Type), Label) = False Then
                Label = XperiosLanguage.GetLanguageString(NameOf(Type), "Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Type_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Type))
                Case TortenixCoreEnums.CheckVisibilityEnum.hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.readOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fullAccess
                    Return If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Standard, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Type_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Required Methods / Functions / Shared Subs "
    ''' <summary>
    ''' Resolved through the collection on each read, so a row without a parent collection returns
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ParentUpdateableViewModel
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ParentContainerViewModel
            Return Nothing
        End Get
    End Property

    Public Sub New(ParentCollection As Contact_SelectSchoolDashboardManifestViewModelCollection, Attach As Boolean)
        ' In design mode no parent is set and the row is not attached.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching adds the row to the parent's VmList here, so callers that pass True must
            ' not add it again.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs; ItemModel is still unset at this
        ' point and is assigned by callers afterwards through a With initialiser.
        Me.ItemTypeDsc = "Contact_SelectSchoolDashboardManifests"
        Me.InitialiseViewModel()
    End Sub

#End Region

End Class
