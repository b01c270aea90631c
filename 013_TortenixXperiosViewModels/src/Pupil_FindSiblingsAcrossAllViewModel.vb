' Wraps one sibling-search result row, a Pupil_FindSiblingsAcrossAllModel, for binding. It exposes
' ContactID, DOB, FirstName and LastName, each with a label, a tooltip and a visibility flag.
' Getters read through ItemModel, returning fixed sample values in design mode and defaults when
' no model is set. Setters write into the model, raise change notifications, flag the model, the
' item and (when attached) the owning Pupil_FindSiblingsAcrossAllViewModelCollection as modified,
' and report the old value through PropertyModified. The collection builds each item through the
' constructor, which registers it in the collection's VmList when attached, and only then assigns
' ItemModel.
Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Public Class Pupil_FindSiblingsAcrossAllViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base ParentListCollection set by the constructor; it is Nothing when that link was
    ''' never made, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Pupil_FindSiblingsAcrossAllViewModelCollection
        Get
            Return CType(ParentListCollection, Pupil_FindSiblingsAcrossAllViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; assigning it here or through ItemModelBase replaces the model
    ''' that every data property reads and writes.
    ''' </summary>
    Public Property ItemModel As Pupil_FindSiblingsAcrossAllModel
        Get
            Return CType(ItemModelBase, Pupil_FindSiblingsAcrossAllModel)
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property

    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return CType(ItemModel.ContactID, Guid)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Without a model the assignment is dropped silently, so ItemModel must be set before
            ' any setter has an effect.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue writes the model, so
            ' PropertyModified receives the previous value.
            Dim OldValue As Guid = ItemModel.ContactID
            ' Notification is raised only when ChangePropertyValue reports a change, but the
            ' modification flags and PropertyModified below run on every assignment, even one that
            ' repeats the current value.
            If ChangePropertyValue(ItemModel.ContactID, Value, NameOf(ContactID)) Then
                RaisePropertyChanged(NameOf(ContactID))
            End If
            ItemModel.MarkAsModified()
            ' Only an attached item flags its collection; an item built with Attach False marks
            ' just itself.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ContactID), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim ReturnString As String = ""
            ' When UserGetLabelDsc returns True the text it left in ReturnString is used;
            ' otherwise the language lookup supplies the text, with the English default given here
            ' as its fallback.
            If UserGetLabelDsc(NameOf(ContactID), ReturnString) Then
            Else
                ReturnString = XperiosLanguage.GetLanguageString(NameOf(ContactID), "Contact ID")
            End If
            Return ReturnString
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            ' UserHidden and UserVisible force the result; UserBasedOnEditMode shows the ID in
            ' every view mode, unlike the other fields, and any other value hides it.
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserBasedOnEditMode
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
            ' An empty user-defined tooltip falls back to a fixed English prompt; the other
            ' tooltips follow the same rule.
            Dim ReturnString As String = UserDefinedToolTip(NameOf(ContactID))
            If ReturnString = "" Then
                ReturnString = "Enter ContactID"
            End If
            Return ReturnString
        End Get
    End Property

    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim ReturnString As String = ""
            ' A user formatter wins; otherwise an empty DOB yields an empty string and a set one
            ' is written as a two-digit day, the month name abbreviated for the current UI culture
            ' and a two-digit year.
            If UserGetFormattedValue(NameOf(DOB), ReturnString) Then
            Else
                If DOB Is Nothing Then Else ReturnString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
            End If
            Return ReturnString
        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public Property DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.DOB Is Nothing Then
                    Return Nothing
                Else
                    Return CType(ItemModel.DOB, Date)
                End If
            Else
                Return Nothing
            End If
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date? = ItemModel.DOB
            If ChangePropertyValue(ItemModel.DOB, Value, NameOf(DOB)) Then
                RaisePropertyChanged(NameOf(DOB))
                ' DOB_Formatted and DOB_Visible are derived from DOB, so bindings to them are
                ' refreshed together with it.
                RaisePropertyChanged(NameOf(DOB_Formatted))
                RaisePropertyChanged(NameOf(DOB_Visible))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DOB), OldValue, True)
        End Set
    End Property


    Public ReadOnly Property DOB_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc(NameOf(DOB), ReturnString) Then
            Else
                ReturnString = XperiosLanguage.GetLanguageString(NameOf(DOB), "DOB")
            End If
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a DOB is present; it stores nothing of its own and works only
    ''' through DOB.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return Not DOB Is Nothing
        End Get
        Set
            Dim OldValue As Boolean = (Not DOB Is Nothing)
            ' Unchecking clears DOB, and checking assigns today's date with no time part,
            ' replacing any DOB already set. Both paths go through the DOB setter, so its
            ' notifications and modification flags apply as well.
            If Value = False Then
                DOB = Nothing
            Else
                DOB = Date.Now.Date
            End If
            RaisePropertyChanged(NameOf(DOB_IsChecked))
            RaisePropertyChanged(NameOf(DOB_Visible))
            PropertyModified(NameOf(DOB_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserBasedOnEditMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view an empty DOB is hidden; every other view mode shows
                            ' it so a value can be entered.
                            If DOB Is Nothing Then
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

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim ReturnString As String = UserDefinedToolTip(NameOf(DOB))
            If ReturnString = "" Then
                ReturnString = "Enter DOB"
            End If
            Return ReturnString
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return CType(ItemModel.FirstName, String)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored here, so the name can only be cleared by assigning an empty
            ' string.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, Value, NameOf(FirstName)) Then
                RaisePropertyChanged(NameOf(FirstName))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(FirstName), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc(NameOf(FirstName), ReturnString) Then
            Else
                ReturnString = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
            End If
            Return ReturnString
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserBasedOnEditMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In VB a comparison with "" is also true for Nothing, so a missing or
                            ' empty name is hidden in Normal view.
                            If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ReturnString As String = UserDefinedToolTip(NameOf(FirstName))
            If ReturnString = "" Then
                ReturnString = "Enter FirstName"
            End If
            Return ReturnString
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return CType(ItemModel.LastName, String)
            Else
                Return Nothing
            End If
        End Get
        Set
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, Value, NameOf(LastName)) Then
                RaisePropertyChanged(NameOf(LastName))
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(LastName), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim ReturnString As String = ""
            If UserGetLabelDsc(NameOf(LastName), ReturnString) Then
            Else
                ReturnString = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
            End If
            Return ReturnString
        End Get
    End Property

    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserBasedOnEditMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim ReturnString As String = UserDefinedToolTip(NameOf(LastName))
            If ReturnString = "" Then
                ReturnString = "Enter LastName"
            End If
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Both parent lookups forward to the owning collection and return Nothing when the item has no
    ''' collection.
    ''' </summary>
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

    Public Sub New(ParentCollection As Pupil_FindSiblingsAcrossAllViewModelCollection, Attach As Boolean)
        ' In design mode no collection is linked and nothing is added to VmList. Otherwise an
        ' attached item registers itself in the collection's VmList here, before any model has
        ' been assigned.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The type description and the menu and toolbar set-up run in every mode, after the parent
        ' link exists.
        ItemTypeDsc = "Pupil_FindSiblingsAcrossAlls"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property Pupil_FindSiblingsAcrossAllViewModel_DesignMode As Pupil_FindSiblingsAcrossAllViewModel
        Get
            ' Sample item for the designer, built over a collection from the parameterless
            ' constructor and a blank model, so the getters have something to read.
            Dim ReturnVM As New Pupil_FindSiblingsAcrossAllViewModel(New Pupil_FindSiblingsAcrossAllViewModelCollection(), True)
            Dim NewItemModel As New Pupil_FindSiblingsAcrossAllModel()
            ReturnVM.ItemModelBase = NewItemModel
            Return ReturnVM
        End Get
    End Property

End Class
