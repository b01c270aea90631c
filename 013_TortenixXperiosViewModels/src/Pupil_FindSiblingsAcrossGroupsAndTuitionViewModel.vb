' Wraps one sibling-search result model as a bindable list item, exposing contact ID, date of
' birth, first name and last name, each with a label, a tooltip and a visibility property. Each
' field getter reads straight from ItemModel and returns a sample value in design mode. Each
' setter writes through to ItemModel, raises change notifications, marks the model, this item and
' (when attached) the parent collection as modified, then reports the old value through
' PropertyModified. Labels, tooltips and the formatted date ask the base class's user hooks first
' and fall back to built-in text, while visibility maps the hook's answer through the view mode.
' The owning collection supplies the parent updateable and container view models, and the
' constructor joins the item to that collection when asked to attach.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel
    Inherits ListItemBaseViewModel

#Region "Strongly Typed Properties and function for conveniance and the XAML Designer"

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection; it is Nothing for an item built in
    ''' design mode, because the constructor only sets the parent outside design mode.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As Pupil_FindSiblingsAcrossGroupsAndTuitionViewModelCollection
        Get
            Return MyBase.ParentListCollection
        End Get
    End Property

    'Strongly typed item model property so we don't have to DirectCast 
    Public Shadows Property ItemModel As Pupil_FindSiblingsAcrossGroupsAndTuitionModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Pupil_FindSiblingsAcrossGroupsAndTuitionModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblContact", "ContactID")>
    Public Shadows Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing for a Guid is Guid.Empty, so an item without a model reports an empty ID
            ' rather than throwing.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the write so PropertyModified can report what
                ' was replaced.
                Dim OldValue = ItemModel.ContactID
                ' Notification fires only when ChangePropertyValue reports a change, but the
                ' modified flags below are set and PropertyModified is called even when the same
                ' value is written again.
                If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                    MyBase.RaisePropertyChanged("ContactID")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item marks its collection as modified; a detached one changes
                ' only its own flags.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactID", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ContactID_Label As String
        Get
            Dim retstr As String = ""

            ' A user hook can supply the label text through retstr; when it returns False the text
            ' comes from XperiosLanguage for the field key.
            If UserGetLabelDsc("ContactID", retstr) = False Then
                retstr = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return retstr
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get

            ' Any visibility answer other than the three handled cases falls through to False; for
            ' ContactID, VisibleIfHasValue shows the field in every view mode, while the other
            ' fields hide an empty value in Browse.
            Select Case UserCodeCheckVisibility("ContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue

                    Select Case MyBase.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse

                            Return True

                        Case Else

                            Return True

                    End Select

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' An empty hook result means no custom tooltip, so the fixed prompt is used instead.
            Dim tmp As String = UserDefinedToolTip("ContactID")
            If tmp = "" Then tmp = "Enter ContactID"
            Return tmp
        End Get
    End Property
    Public ReadOnly Property DOB_Formatted As String
        Get

            Dim retstr As String = ""

            ' The user hook may supply the whole formatted text; otherwise a date is shown as day,
            ' short month and two-digit year in the current UI culture, so 1 Jan 2000 gives
            ' "01-Jan-00" under an English culture, and a missing date gives an empty string.
            If UserGetFormattedValue("DOB", retstr) = False Then
                If Me.DOB.HasValue Then
                    retstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
                End If
            End If


            Return retstr

        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public Property DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DOB
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.DOB
                ' DOB_Formatted and DOB_Visible are derived from DOB, so they are re-announced
                ' together with it; without this, bound text and visibility would go stale.
                If ChangePropertyValue(ItemModel.DOB, value, "DOB") Then
                    MyBase.RaisePropertyChanged("DOB")
                    MyBase.RaisePropertyChanged("DOB_Formatted")
                    MyBase.RaisePropertyChanged("DOB_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DOB", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property DOB_Label As String
        Get
            Dim retstr As String = ""

            If UserGetLabelDsc("DOB", retstr) = False Then
                retstr = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return retstr
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of whether a DOB is set. Unchecking clears DOB; checking sets DOB to today's
    ''' date even if a date was already held, so ticking a pupil with no DOB stores today. Both
    ''' paths go through the DOB setter, so its notifications and modified tracking run first, and
    ''' PropertyModified here receives the previous checked state.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return (DOB.HasValue)
        End Get
        Set(value As Boolean)
            Dim tmpbln As Boolean
            Dim tmpDate As Date?

            tmpbln = (Me.DOB.HasValue)

            tmpDate = Me.DOB
            If value = False Then
                tmpDate = Nothing
                Me.DOB = tmpDate
            Else
                Me.DOB = Date.Now.Date
            End If

            MyBase.RaisePropertyChanged("DOB_IsChecked")
            MyBase.RaisePropertyChanged("DOB_Visible")
            Me.PropertyModified("DOB_IsChecked", tmpbln, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("DOB")

                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue

                    Select Case MyBase.ViewMode

                        ' In Browse an empty DOB is hidden; in any other view mode the field stays
                        ' visible so a value can be entered.
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.DOB.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("DOB")
            If tmp = "" Then tmp = "Enter DOB"
            Return tmp
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Shadows Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(value As String)
            ' A Nothing value is ignored outright, so FirstName can be cleared to an empty string
            ' but never set to Nothing through this setter.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    MyBase.RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FirstName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property FirstName_Label As String
        Get
            Dim retstr As String = ""

            If UserGetLabelDsc("FirstName", retstr) = False Then
                retstr = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return retstr
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("FirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue

                    Select Case MyBase.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' VB string comparison treats Nothing as equal to "", so a missing
                            ' name is hidden in Browse just like an empty one.
                            If Me.FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("FirstName")
            If tmp = "" Then tmp = "Enter FirstName"
            Return tmp
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Shadows Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(value As String)
            ' As with FirstName, Nothing is ignored and only a real string, including an empty
            ' one, reaches the model.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    MyBase.RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LastName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LastName_Label As String
        Get
            Dim retstr As String = ""

            If UserGetLabelDsc("LastName", retstr) = False Then
                retstr = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return retstr
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue

                    Select Case MyBase.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing counts as empty here too, so a missing last name is hidden
                            ' in Browse.
                            If Me.LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("LastName")
            If tmp = "" Then tmp = "Enter LastName"
            Return tmp
        End Get
    End Property

#End Region

#Region "Linking Parents"

    ''' <summary>
    ''' Both parent links are read through the owning collection, so an item with no collection, as
    ''' in design mode, returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' In design mode no parent is recorded and the item joins no list; otherwise Attach decides
    ''' whether it is also added to the collection's VmList, which is what lets the setters flag the
    ''' collection as modified. ItemModel is not set here, so callers assign it afterwards with an
    ''' object initializer, as the collection's Add and LoadListAsync do.
    ''' </summary>
    Public Sub New(ParentCollection As Pupil_FindSiblingsAcrossGroupsAndTuitionViewModelCollection, Attach As Boolean)

        If Bootstrapper.IsDesignMode = False Then

            MyBase.ParentListCollection = ParentCollection

            Attached = Attach

            If Attach = True Then

                'link to the parent collection
                Me.ParentCollection.VmList.Add(Me)

            End If

        End If

        Me.ItemTypeDsc = "Pupil_FindSiblingsAcrossGroupsAndTuitions"

        'Complete startup (standard Initialise() code)
        InitialiseViewModel()

        'Define Menu and Toolbars
        DefineMenuToolBar()


    End Sub
#End Region

#Region "XAML Design Mode Constructors"
    ''' <summary>
    ''' Sample instance for the XAML designer: an empty model on a fresh collection, while the
    ''' getters return their design-mode sample values.
    ''' </summary>
    Public Shared ReadOnly Property Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel_DesignMode() As Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel
        Get
            Dim cvm As New Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel(New Pupil_FindSiblingsAcrossGroupsAndTuitionViewModelCollection, True)
            Dim cm As New Pupil_FindSiblingsAcrossGroupsAndTuitionModel
            cvm.ItemModelBase = cm
            Return cvm
        End Get
    End Property

#End Region


End Class
