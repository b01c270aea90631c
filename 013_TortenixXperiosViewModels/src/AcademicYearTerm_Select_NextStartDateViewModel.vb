' Wraps one next-start-date row from the server as a bindable list item. StartDate is read and
' written through ItemModel. The label, formatted text, tooltip and visibility properties first
' ask user hooks and fall back to built-in defaults when a hook gives nothing. Each write to
' StartDate marks the model, the item and, when attached, the parent collection as modified, then
' reports the change. Parent lookups go through the owning collection, so they return Nothing when
' no collection is linked.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Public class defines the data item view model.
''' </summary>
Public Class AcademicYearTerm_Select_NextStartDateViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Parent Collection
    ''' </summary>
    Public ReadOnly Property ParentCollection() As AcademicYearTerm_Select_NextStartDateViewModelCollection
        Get
            ' CType turns the base list reference into this item's collection type; Nothing stays
            ' Nothing, while a collection of another type makes the cast throw.
            Return (CType(ParentListCollection, AcademicYearTerm_Select_NextStartDateViewModelCollection))
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; the collection sets it only after the constructor has run, so
    ''' it can be Nothing until then.
    ''' </summary>
    Public Property ItemModel() As Models.AcademicYearTerm_Select_NextStartDateModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Models.AcademicYearTerm_Select_NextStartDateModel)
            ItemModelBase = value
        End Set
    End Property

   

#Region "Property StartDate"

    Public ReadOnly Property StartDate_Formatted() As String
        Get
            StartDate_Formatted = ""
            ' When the user hook reports no formatted value, StartDate is shown in the current UI
            ' culture as a two-digit day, abbreviated month name and two-digit year, so day 5
            ' starts with "05".
            If UserGetFormattedValue("StartDate", StartDate_Formatted) = False Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return StartDate_Formatted
        End Get
    End Property

    <VSEditor("", "StartDate")>
    Public Property StartDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode has no model, so a fixed sample string is converted to a Date for
                ' the designer to show.
                Return ("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return (Me.ItemModel.StartDate)
            Else
                ' Nothing for a Date is Date.MinValue, which StartDate_Visible treats as an unset
                ' date.
                Return (Nothing)
            End If
        End Get
        Set(ByVal value As Date)
            ' Without a model the assignment is silently dropped and no flags change.
            If Me.ItemModel IsNot Nothing Then
                'Capture the original value
                Dim OrginalValue = Me.ItemModel.StartDate
                ' Notifications for the raw and the formatted property are raised only when
                ' ChangePropertyValue reports a change, but the modified flags below are set on
                ' every assignment made while a model is present.
                If ChangePropertyValue(Me.ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If
                'Flag that the model is modified and requires saving.
                Me.ItemModel.MarkAsModified()
                'if the item is attached to the list collection update the modified flag
                If Attached Then ParentCollection.Modified = True
                'Flag that this viewmodel is modified and needing saving
                Me.Modified = True
                'raise the property modified event
                PropertyModified("StartDate", OrginalValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property StartDate_Label() As String
        Get
            StartDate_Label = ""
            ' A user-defined label wins; otherwise the text comes from XperiosLanguage for key
            ' StartDate, with "Start Date" as the second argument.
            If UserGetLabelDsc("StartDate", StartDate_Label) = False Then
                Return (XperiosLanguage.GetLanguageString("StartDate", "Start Date"))
            End If
            Return (StartDate_Label)
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            ' Hidden and Visible from the hook are final. Default hides the field in View mode
            ' when StartDate equals Nothing (Date.MinValue, as when there is no model) and shows
            ' it in every other mode. Any other result hides it.
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View) Then
                        If (Me.StartDate = Nothing) Then
                            Return (False)
                        Else
                            Return (True)
                        End If
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            StartDate_ToolTip = UserDefinedToolTip("StartDate")
            ' In Visual Basic a Nothing string compares equal to "", so a missing tooltip also
            ' falls back to the default text.
            If StartDate_ToolTip = "" Then
                Return ("Enter StartDate")
            End If
            Return (StartDate_ToolTip)
        End Get
    End Property


#End Region

#Region "ParentViewModel"

    ''' <summary>
    ''' Generic Property ParentViewModel, which is the ParentUpdateableViewModel
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Returns Nothing when the item has no linked collection.
            If ParentCollection Is Nothing Then
                Return (Nothing)
            Else
                Return (ParentCollection.ParentUpdateableViewModel)
            End If
        End Get

    End Property

#End Region

#Region "ParentContainerViewModel"

    ''' <summary>
    ''' Parent Container View Model
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return (Nothing)
            Else
                Return (ParentCollection.ParentContainerViewModel)
            End If
        End Get
    End Property


#End Region

    'Constructors

#Region "Constructors"


    ''' <summary>
    ''' New Sub of this class to create a new item
    ''' </summary>
    Public Sub New(ByVal ParentCollection As AcademicYearTerm_Select_NextStartDateViewModelCollection, _
                   ByVal Attach As Boolean)
        ' Parent and attachment are set only outside design mode. Attaching appends the item to
        ' VmList at once, before the caller assigns ItemModel.
        MyBase.New()
        'Define ViewModel properties at base item level
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            'Add this ViewModel item to the Parent Collection 
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so both already
        ' have it.
        ItemTypeDsc = "AcademicYearTerm_Select_NextStartDates"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "Shared Variables"

    Shared ReadOnly Property AcademicYearTerm_Select_NextStartDateViewModel_DesignMode() As AcademicYearTerm_Select_NextStartDateViewModel
        Get
            ' Builds a sample item on a new empty collection and gives it a default model by
            ' assigning ItemModelBase directly.
            Dim AcademicYearTerm_Select_NextStartDateViewModel As New AcademicYearTerm_Select_NextStartDateViewModel(New AcademicYearTerm_Select_NextStartDateViewModelCollection, True)

            Dim ItemModel As New Models.AcademicYearTerm_Select_NextStartDateModel
            AcademicYearTerm_Select_NextStartDateViewModel.ItemModelBase = ItemModel

            Return (AcademicYearTerm_Select_NextStartDateViewModel)

        End Get
    End Property

#End Region


End Class
