' Backs one dialog used for several resource actions: disposal, sending to or returning from
' repair, and recording the resource with a school or with a teacher. The constructor fixes the
' action through ActionMode and sets the window's ContainerName. For the two location modes only,
' it also builds a contact picker whose selection marks the dialog modified. The date, reason,
' notes and cost setters report their prior value through PropertyModified on every accepted
' assignment. Labels come from XperiosLanguage with English fallbacks, and three tooltips prefer a
' UserDefinedToolTip text.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class ResourceManagerViewModel
    Inherits DialogViewModel

    Private m_ActionMode As ActionModeEnum
    Private m_ContainerName As String
    Private m_ResourceViewModel As ResourceViewModel
    ''' <summary>
    ''' Starts at today's date with the time stripped, so the disposal date defaults to today rather
    ''' than Date.MinValue.
    ''' </summary>
    Private m_DisposedOfDate As Date = Date.Now.Date
    Private m_DisposedOfReason As String
    Private m_ResourceRepairViewModel As ResourceRepairViewModel
    ''' <summary>
    ''' Also defaults to today's date at midnight, so a return from repair is pre-filled with the
    ''' current day.
    ''' </summary>
    Private m_ReturnedFromRepair As Date = Date.Now.Date
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so the Notes setter always has a string to
    ''' compare against.
    ''' </summary>
    Private m_Notes As String = ""
    Private m_CostOfRepair As Decimal
    Private m_LKContactViewModelCollection As LKContactViewModelCollection

    Public Property ActionMode As ActionModeEnum
        Get
            Return m_ActionMode
        End Get
        Set(value As ActionModeEnum)
            If Me.ChangePropertyValue(Of ActionModeEnum)(m_ActionMode, value, "") Then
                RaisePropertyChanged("ActionMode")
            End If
        End Set
    End Property

    Public Property ContainerName As String
        Get
            Return m_ContainerName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ContainerName, value, "") Then
                RaisePropertyChanged("ContainerName")
            End If
        End Set
    End Property

    Public Property ResourceViewModel As ResourceViewModel
        Get
            Return m_ResourceViewModel
        End Get
        Set(value As ResourceViewModel)
            If Me.ChangePropertyValue(Of ResourceViewModel)(m_ResourceViewModel, value, "") Then
                RaisePropertyChanged("ResourceViewModel")
            End If
        End Set
    End Property

#Region "Resource Disposal"
    Public Property DisposedOfDate As Date
        Get
            Return m_DisposedOfDate
        End Get
        Set(value As Date)
            Dim PreviousValue As Date = Nothing
            ' The prior date is captured before ChangePropertyValue overwrites the field; an unset
            ' MinValue date leaves PreviousValue at Nothing, which for Date is the same MinValue.
            If m_DisposedOfDate <> Date.MinValue Then PreviousValue = m_DisposedOfDate
            If Me.ChangePropertyValue(Of Date)(m_DisposedOfDate, value, "DisposedOfDate") Then
                RaisePropertyChanged("DisposedOfDate")
            End If
            ' PropertyModified runs on every assignment, even when the value is unchanged, and
            ' always receives the value held before this call.
            Me.PropertyModified(Of Date)("DisposedOfDate", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property DisposedOfDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DisposedOfDate", "Disposed Of Date")
        End Get
    End Property


    Public ReadOnly Property DisposedOfDate_ToolTip As String
        Get
            Return "Enter the Date you disposed of the Resource"
        End Get
    End Property

    Public Property DisposedOfReason As String
        Get
            Return m_DisposedOfReason
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: there is no change, no notification and no
            ' PropertyModified call, so clearing a bound selection keeps the last reason.
            If value Is Nothing Then Exit Property
            Dim PreviousValue As String = m_DisposedOfReason

            If Me.ChangePropertyValue(Of String)(m_DisposedOfReason, value, "DisposedOfReason") Then
                RaisePropertyChanged("DisposedOfReason")

            End If
            Me.PropertyModified(Of String)("DisposedOfReason", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property DisposedOfReason_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
        End Get
    End Property


    Public ReadOnly Property DisposedOfReason_ToolTip As String
        Get
            Return "Select the reason for the disposal"
        End Get
    End Property

#End Region

#Region "Sent for Repair"
    Public Property ResourceRepairViewModel As ResourceRepairViewModel
        Get
            Return m_ResourceRepairViewModel
        End Get
        Set(value As ResourceRepairViewModel)
            If Me.ChangePropertyValue(Of ResourceRepairViewModel)(m_ResourceRepairViewModel, value, "") Then
                RaisePropertyChanged("ResourceRepairViewModel")
            End If
        End Set
    End Property

#End Region

#Region "Returned From repair"
    Public Property ReturnedFromRepair As Date
        Get
            Return m_ReturnedFromRepair
        End Get
        Set(value As Date)
            Dim PreviousValue As Date = Nothing
            ' Same capture-before-overwrite pattern as DisposedOfDate; the unchanged case still
            ' reaches PropertyModified below.
            If m_ReturnedFromRepair <> Date.MinValue Then PreviousValue = m_ReturnedFromRepair
            If Me.ChangePropertyValue(Of Date)(m_ReturnedFromRepair, value, "ReturnedFromRepair") Then
                RaisePropertyChanged("ReturnedFromRepair")
            End If
            Me.PropertyModified(Of Date)("ReturnedFromRepair", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property ReturnedFromRepair_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ReturnedFromRepair", "Returned From Repair")
        End Get
    End Property


    Public ReadOnly Property ReturnedFromRepair_ToolTip As String
        Get
            ' A user-defined tooltip wins when present; VB's string comparison treats Nothing as
            ' "", so both a missing and an empty custom text fall back to the built-in wording.
            Dim Temp As String = UserDefinedToolTip("ReturnedFromRepair")
            If Temp = "" Then
                Temp = "Enter the date the resource was return from repair"
            End If

            Return Temp
        End Get
    End Property
#End Region
#Region "Notes"
    Public Property Notes As String
        Get
            Return m_Notes
        End Get
        Set(value As String)
            Dim PreviousValue As String = ""
            ' VB compares Nothing as equal to "", so both an empty and a Nothing note produce ""
            ' as the previous value.
            If m_Notes <> Nothing Then PreviousValue = m_Notes
            If Me.ChangePropertyValue(Of String)(m_Notes, value, "Notes") Then
                RaisePropertyChanged("Notes")
            End If
            Me.PropertyModified(Of String)("Notes", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property


    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("Notes")
            If Temp = "" Then
                Temp = "Enter Notes"
            End If

            Return Temp
        End Get
    End Property
#End Region
#Region "Repair Costs"

    Public Property CostOfRepair As Decimal
        Get
            Return m_CostOfRepair
        End Get
        Set(ByVal value As Decimal)
            Dim PreviousValue As Decimal = 0
            ' For example, changing the cost from 0 to 45.50 reports 0 as the previous value, and
            ' a later change from 45.50 to 60 reports 45.50.
            If m_CostOfRepair <> 0 Then PreviousValue = m_CostOfRepair
            If Me.ChangePropertyValue(Of Decimal)(m_CostOfRepair, value, "CostOfRepair") Then
                Me.RaisePropertyChanged("CostOfRepair")
            End If
            Me.PropertyModified(Of Decimal)("CostOfRepair", PreviousValue, True)

        End Set
    End Property
    Public ReadOnly Property CostOfRepair_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CostOfRepair", "Cost Of Repair")
        End Get
    End Property


    Public ReadOnly Property CostOfRepair_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("CostOfRepair")
            If Temp = "" Then
                Temp = "Enter the Cost of the Repair"
            End If

            Return Temp
        End Get
    End Property
#End Region

#Region "Resource Set School Location"
    ''' <summary>
    ''' Only the two location modes create this collection, so it stays Nothing for disposal and
    ''' repair dialogs.
    ''' </summary>
    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            If Me.ChangePropertyValue(Of LKContactViewModelCollection)(m_LKContactViewModelCollection, value, "") Then
                RaisePropertyChanged("LKContactViewModelCollection")
            End If
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New()
        ' This path runs InitialiseViewModel but sets no mode, resource or toolbar; the other
        ' constructor does the reverse, setting those and calling DefineMenuToolBar instead.
        InitialiseViewModel()
    End Sub

    Public Sub New(ResourceViewModel As ResourceViewModel, DialogName As String, ActionMode As ActionModeEnum)
        ' The resource being acted on is also the dialog's root view model.
        Me.SetRootViewModel(ResourceViewModel)
        Me.DialogName = DialogName
        Me.ActionMode = ActionMode
        Me.ResourceViewModel = ResourceViewModel

        ' Modified is cleared after the initial property assignments, so the dialog opens
        ' unmodified; afterwards, picking a contact in either location mode sets it again through
        ' SelectedAction.
        Me.Modified = False
        DefineMenuToolBar()
        If ActionMode = ResourceManagerViewModel.ActionModeEnum.ResourceSetTeacherLocation Then

            ' The teacher picker hides the additional filter area and filters by type with
            ' teachers included; for example, a resource shown as "Projector 3" gives the title
            ' "Record Resource Projector 3 with Teacher".
            LKContactViewModelCollection = New LKContactViewModelCollection With {.ShowAdditionalFilterArea = False, .SelectedAction = Sub(x) Me.Modified = True}
            LKContactViewModelCollection.IncludeTeachers = True
            LKContactViewModelCollection.FilterByType = True
            Me.ContainerName = $"Record Resource {ResourceViewModel.DisplayName} with Teacher"


        ElseIf ActionMode = ResourceManagerViewModel.ActionModeEnum.ResourceSetSchoolLocation Then
            ' The school picker excludes individuals and includes schools, again filtering by
            ' type, so only school contacts are offered.
            LKContactViewModelCollection = New LKContactViewModelCollection With {.ShowAdditionalFilterArea = False, .SelectedAction = Sub(x) Me.Modified = True}
            LKContactViewModelCollection.IncludeIndividuals = False
            LKContactViewModelCollection.IncludeSchools = True
            LKContactViewModelCollection.FilterByType = True
            Me.ContainerName = $"Record Resource {ResourceViewModel.DisplayName} with School"
        Else
            ' Disposal and both repair modes need no contact list and simply use the resource's
            ' display name as the window title.
            Me.ContainerName = ResourceViewModel.DisplayName
        End If
    End Sub

    ''' <summary>
    ''' The values are numbered explicitly from 0 to 4, so code that stores or compares them as
    ''' integers depends on this order.
    ''' </summary>
    Public Enum ActionModeEnum
        ResourceDispose = 0
        ResourceToRepair = 1
        ResourceFromRepair = 2
        ResourceSetSchoolLocation = 3
        ResourceSetTeacherLocation = 4
    End Enum

End Class
