' Wraps one row from the sibling-across-tuition search as a bindable list item, exposing contact
' ID, date of birth, first name and last name. Each data property reads and writes the typed model
' held in ItemModelBase. Each setter raises change notifications, marks the model and the item as
' modified, flags the parent collection when attached, and then reports the old value through
' PropertyModified. The companion _Label, _Visible, _ToolTip and _Formatted properties first ask
' user hook methods and fall back to language strings or view-mode rules. Items are built by the
' collection's Add or LoadListAsync, and constructing with Attach True puts the item into the
' collection's VmList before its model is assigned.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Class Pupil_FindSiblingsAcrossTuitionViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"
    Public ReadOnly Property ParentCollection() As Pupil_FindSiblingsAcrossTuitionViewModelCollection
        Get
            ' DirectCast returns Nothing when ParentListCollection is unset, as it is for items
            ' built in design mode. It throws if the parent is a different collection type.
            Return DirectCast(ParentListCollection, Pupil_FindSiblingsAcrossTuitionViewModelCollection)
        End Get
    End Property
    Public Property ItemModel As Pupil_FindSiblingsAcrossTuitionModel
        Get
            ' Typed view over ItemModelBase; the setter stores into the same base field, so both
            ' names always refer to one model.
            Return DirectCast(ItemModelBase, Pupil_FindSiblingsAcrossTuitionModel)
        End Get
        Set(ByVal value As Pupil_FindSiblingsAcrossTuitionModel)
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "ModelProperties"
#Region "ContactID Property"
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(ByVal value As Guid)
            ' Writes made before a model is assigned are silently dropped, so nothing below runs
            ' and no modified flags change.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue overwrites the model field, so
            ' PropertyModified receives the pre-edit value.
            Dim OldValue = ItemModel.ContactID
            If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
            End If
            ' These modified flags are set even when ChangePropertyValue reports no change, so
            ' assigning an equal value still marks the row dirty.
            ItemModel.MarkAsModified()
            ' Only an attached item flags its collection; a detached item changes only its own
            ' state.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ContactID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            ' Label Property
            Dim LabelDsc = ""
            If UserGetLabelDsc("ContactID", LabelDsc) Then Return LabelDsc
            ' Falls back to the language lookup, passing the English text as its default.
            Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' User Defined Visibility ?
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                ' Unlike DOB and the names, ContactID stays visible under None whatever the view
                ' mode, even when empty.
                Case CheckVisibilityEnum.None
                    If ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' Not really used 
            Dim ToolTip = Me.UserDefinedToolTip("ContactID")
            ' An empty result from the user hook is replaced with a generic prompt built from the
            ' property name.
            If ToolTip = "" Then ToolTip = "Enter ContactID"
            Return ToolTip
        End Get
    End Property
#End Region

#Region "DOB Property"
    Public ReadOnly Property DOB_Formatted As String
        Get
            ' When masking numeric and date values for display, it is often desirable to set the foreground length and content separately.
            ' Foreground masking can be done manually, using a shadow property. This mechanism does not support grid views however...
            ' Another way to format values is to define a user function... intercept the _Formatted request, update user string and return 
            ' the value 'TRUE' set the addition parameter to FALSE. this will stop any further processing. If TRUE is also returned then handled is assumed
            ' otherwise the system will default to its own way.
            ' This can apply to any property... not just date or numeric text formatting.
            Dim ValueString As String = ""
            ' A user hook returning True supplies the whole display string and skips the default
            ' date format below.
            If UserGetFormattedValue("DOB", ValueString) Then Return ValueString

            If DOB Is Nothing Then Return ValueString ' Default string format is a safe option.
            ' Produces a two-digit day, an abbreviated month name and a two-digit year, with the
            ' month name in the current UI culture's language.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
        End Get

    End Property
    <VSEditor("tblPupil", "DOB")>
    Public Property DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000" ' Cheat for the Designer path.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.DOB Is Nothing Then Return Nothing
            Return ItemModel.DOB
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.DOB
            ' DOB_Formatted and DOB_Visible are derived from DOB, so they are re-raised only when
            ' the stored value actually changed.
            If ChangePropertyValue(ItemModel.DOB, value, "DOB") Then
                RaisePropertyChanged("DOB")
                RaisePropertyChanged("DOB_Formatted")
                RaisePropertyChanged("DOB_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("DOB", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            ' Label Property
            Dim LabelDsc = ""
            If UserGetLabelDsc("DOB", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("DOB", "DOB")
        End Get

    End Property
    Public Property DOB_IsChecked() As Boolean
        Get
            Return DOB IsNot Nothing
        End Get
        Set(ByVal Value As Boolean)
            ' This local shadows the Modified property and records whether a date existed before
            ' the toggle, which is passed to PropertyModified as the old value.
            Dim Modified As Boolean = DOB IsNot Nothing
            If Value = False Then
                ' Both branches go through the DOB setter, so its notifications and modified flags
                ' also fire here.
                DOB = Nothing
            Else
                ' Checking the box always stores today's date with the time stripped, replacing
                ' any earlier date.
                DOB = Date.Now.Date
            End If
            RaisePropertyChanged("DOB_IsChecked")
            RaisePropertyChanged("DOB_Visible")

            PropertyModified("DOB_IsChecked", Modified, True)
        End Set
    End Property
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            ' User Defined Visibility ?
            Select Case UserCodeCheckVisibility("DOB")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.None
                    ' In View mode an empty date is hidden; in any other mode the field shows so
                    ' that it can be filled in.
                    If ViewMode = ViewModeEnum.View Then
                        If DOB Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            ' Not really used 
            Dim ToolTip = Me.UserDefinedToolTip("DOB")
            If ToolTip = "" Then ToolTip = "Enter DOB"
            Return ToolTip
        End Get
    End Property
#End Region

#Region "FirstName Property"
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)" ' Short cut for Visual Studio Designer
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(ByVal value As String)
            If ItemModel Is Nothing Then Exit Property
            ' A null assignment is ignored, so a name can be cleared only to an empty string,
            ' never to Nothing.
            If value Is Nothing Then Exit Property
            Dim OldValue = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                RaisePropertyChanged("FirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("FirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            ' Label Property
            Dim LabelDsc = ""
            If UserGetLabelDsc("FirstName", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            ' User Defined Visibility ?
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.None
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic, comparing to "" is also true for Nothing, so both a
                        ' missing and an empty name are hidden in View mode.
                        If FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            ' Not really used 
            Dim ToolTip = Me.UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = "Enter FirstName"
            Return ToolTip
        End Get
    End Property
#End Region

#Region "LastName Property"
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)" ' Short cut for Visual Studio Designer
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(ByVal value As String)
            If ItemModel Is Nothing Then Exit Property
            If value Is Nothing Then Exit Property
            Dim OldValue = ItemModel.LastName
            ' Follows the same order as FirstName: capture the old value, write and notify on
            ' change, and then set the modified flags whether or not anything changed.
            If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                RaisePropertyChanged("LastName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            ' Label Property
            Dim LabelDsc = ""
            If UserGetLabelDsc("LastName", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            ' User Defined Visibility ?
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.None
                    If ViewMode = ViewModeEnum.View Then
                        ' As with FirstName, a Nothing or empty last name hides the field only in
                        ' View mode.
                        If LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            ' Not really used 
            Dim ToolTip = Me.UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = "Enter LastName"
            Return ToolTip
        End Get
    End Property
#End Region
#End Region
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A detached item has no collection, so these pass-throughs return Nothing instead of
            ' failing.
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
#Region "Constructor and Destructor"
    Public Sub New(ByVal ParentCollection As Pupil_FindSiblingsAcrossTuitionViewModelCollection, ByVal Attach As Boolean)

        ' In design mode the item is never linked or added to a list, so ParentCollection stays
        ' Nothing and Attached keeps its default.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' The item enters VmList here, during construction, so callers that set ItemModel
                ' afterwards (Add, LoadListAsync) already have it listed.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' The type description is assigned before InitialiseViewModel and DefineMenuToolBar run,
        ' so it is already in place during those calls.
        ItemTypeDsc = "Pupil_FindSiblingsAcrossTuitions"
        ' Set up ViewModel
        InitialiseViewModel()

        ' Add Menu Options specific to this View Model
        DefineMenuToolBar()
    End Sub
    Public Shared ReadOnly Property Pupil_FindSiblingsAcrossTuitionViewModel_DesignMode As Pupil_FindSiblingsAcrossTuitionViewModel
        Get
            ' Uses a parameterless collection; because this getter serves the designer, the
            ' constructor skips attaching to it.
            Dim ViewModel = New Pupil_FindSiblingsAcrossTuitionViewModel(New Pupil_FindSiblingsAcrossTuitionViewModelCollection, True)
            Dim Model = New Pupil_FindSiblingsAcrossTuitionModel
            ' Assigns a blank model directly to the base field, so the designer sees the
            ' placeholder values returned by the design-mode getters.
            ViewModel.ItemModelBase = Model

            Return ViewModel
        End Get
    End Property


#End Region

End Class
