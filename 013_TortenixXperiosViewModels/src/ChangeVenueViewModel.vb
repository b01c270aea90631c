' Runs a dialog where the user picks a venue from a contact list limited to centres and schools.
' The constructor sets the root and parent models and then calls InitialiseViewModel, which builds
' the list and wires its selection callback to VenueSelected. VenueSelected stores the chosen
' contact and marks the dialog modified. That stored contact decides whether the ChangeVenue
' toolbar button is visible. Save and window-exit buttons are hidden, ExitVenue is always offered,
' and commands go straight to the base class.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ChangeVenueViewModel

    Inherits DialogViewModel

    Private m_TuitionApplicantViewModel As TuitionApplicantViewModel
    Public Property TuitionApplicantViewModel As TuitionApplicantViewModel
        Get
            Return m_TuitionApplicantViewModel
        End Get
        Set(value As TuitionApplicantViewModel)
            ' Change notification is raised only when ChangePropertyValue reports that the backing
            ' field took a new value, so assigning the same value raises nothing.
            If ChangePropertyValue(m_TuitionApplicantViewModel, value) Then
                RaisePropertyChanged
            End If
        End Set
    End Property

    Private m_LKContactViewModelCollection As LKContactViewModelCollection
    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            If ChangePropertyValue(m_LKContactViewModelCollection, value) Then
                RaisePropertyChanged
            End If
        End Set
    End Property

    Private m_SelectedLKContactViewModel As LKContactViewModel
    Public Property SelectedLKContactViewModel As LKContactViewModel
        Get
            Return m_SelectedLKContactViewModel
        End Get
        Set(value As LKContactViewModel)
            If ChangePropertyValue(m_SelectedLKContactViewModel, value) Then
                RaisePropertyChanged
            End If
        End Set
    End Property


    Public ReadOnly Property SelectVenue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectVenue_Label", "Select Venue")
        End Get
    End Property

    ''' <summary>
    ''' The base call's return value is discarded. The two venue buttons are appended to the shared
    ''' ToolBarItems list, and that list is returned. Each button's visibility is re-evaluated
    ''' through ShowToolBarTool with its own key.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List (Of ToolBarItem)
        MyBase.DefineMenuToolBar
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExitVenue", .ToolBarToolTip = "Exit Venue", .ButtonPath = "ExitWindow", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitVenue")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ChangeVenue", .ToolBarToolTip = "Change Venue", .ButtonPath = "Swap", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ChangeVenue")})
        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Returns True or False for the keys handled here. Any other key, including the base class's
    ''' own buttons, falls through to the base implementation.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SaveAndCloseRecord"
                Return False
            Case "SaveRecord"
                Return False
            Case "ExitWindow"
                Return False
            Case "ExitVenue"
                Return True
            Case "ChangeVenue"
                ' ChangeVenue stays hidden until SelectedLKContactViewModel holds a contact, which
                ' in this class is set through VenueSelected.
                Return (SelectedLKContactViewModel IsNot Nothing)
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select

    End Function

    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()

        ' AutoSelect is off, so no contact is selected at creation. A selection from the list is
        ' routed to VenueSelected through SelectedAction.
        LKContactViewModelCollection = New LKContactViewModelCollection() With {.ShowAdditionalFilterArea = False, .FilterByType = True, .IncludeCentres = True, .IncludeSchools = True, .AutoSelect = False, .SelectedAction = AddressOf VenueSelected}

    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New

        ' Root and parent are assigned before InitialiseViewModel so they are already in place
        ' when it and its base run.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel


        InitialiseViewModel()

    End Sub

    Private Sub VenueSelected(LKContactViewModel As LKContactViewModel)

        SelectedLKContactViewModel = LKContactViewModel
        ' Flagging the dialog as modified records that the user has made a choice.
        Modified = True

    End Sub

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' No venue-specific commands exist, so every command is handled by the base dialog.
        Return Await MyBase.ProcessCommandAsync (Param)
    End Function

End Class
