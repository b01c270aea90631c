' Drives a three-tab wizard dialog in which the user chooses a service type, then an activity
' within it, then a debtor, and finally reaches a summary tab. The constructor starts loading
' service types and debtors, and choosing a Study service type loads that type's studies. Each
' change of tab or selection calls RefreshToolBar. ShowToolBarTool then decides which Back, Next
' and SaveAndCloseRecord buttons are visible. ProcessCommand moves between tabs, and OKToSave only
' records that the user confirmed; no data is written here.
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class AddPupilToActivityViewModel
    Inherits Core.ViewModels.DialogWindowBaseViewModel
    ''' <summary>
    ''' Index of the last tab, matching TabEnum.SummaryTab; Next is hidden there and
    ''' SaveAndCloseRecord can only appear there.
    ''' </summary>
    Private Const MaxTabIndex As Integer = 2

#Region " Constructors "
    Public Sub New()
        MyBase.New()
        WindowIcon = "M1.5599976,19.225006L13.84201,19.225006 13.787018,19.369003C13.364014,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.364014,25.608002 13.787018,26.761002L13.84201,26.904999 1.5599976,26.904999C0.69900513,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69900513,19.225006,1.5599976,19.225006z M22.575012,17.796997L22.575012,21.979004 18.393005,21.979004 18.393005,24.630005 22.575012,24.630005 22.575012,28.811996 25.226013,28.811996 25.226013,24.630005 29.40802,24.630005 29.40802,21.979004 25.226013,21.979004 25.226013,17.796997z M23.894012,14.957993C28.371002,14.957993 32,18.585999 32,23.065002 32,27.539001 28.371002,31.169998 23.894012,31.169998 19.416992,31.169998 15.787994,27.539001 15.787994,23.065002 15.787994,18.585999 19.416992,14.957993 23.894012,14.957993z M1.5599976,9.5269928L23.382019,9.5269928C24.243011,9.5269928,24.94101,10.225006,24.94101,11.085007L24.94101,12.354004 24.720001,12.335007C24.446991,12.313995 24.171997,12.302994 23.894012,12.302994 20.186005,12.302994 16.908997,14.188995 14.973999,17.052002L14.876007,17.203995 1.5599976,17.203995C0.69900513,17.203995,0,16.505997,0,15.645004L0,11.085007C0,10.225006,0.69900513,9.5269928,1.5599976,9.5269928z M4.5920105,2.0679932C3.6170044,2.0679932 2.821991,2.8619995 2.821991,3.8379974 2.821991,4.8159943 3.6170044,5.6080017 4.5920105,5.6080017 5.5679932,5.6080017 6.3619995,4.8159943 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.5920105,2.0679932z M1.5599976,0L23.382019,0C24.243011,0,24.94101,0.69799805,24.94101,1.5579987L24.94101,6.1199951C24.94101,6.9819946,24.243011,7.6779938,23.382019,7.6779938L1.5599976,7.6779938C0.69900513,7.6779938,0,6.9819946,0,6.1199951L0,1.5579987C0,0.69799805,0.69900513,0,1.5599976,0z"
        DialogName = "Add Pupil into an Activity"


        ' LoadLookups is an Async Sub, so the constructor continues once it reaches its first
        ' Await. Service types may still be loading when the debtors load starts and the toolbar
        ' is defined.
        LoadLookups()
        LoadAvailableDebtors()
        DefineMenuToolBar()

        ' Help is enabled on the dialog itself, while both lookup collections switch their own
        ' help popups off.
        HelpPopupEnabled = True
    End Sub

#End Region

#Region " Member Variables "
    ''' <summary>
    ''' Stays False unless OKToSave runs, so it tells whether the dialog ended through a save rather
    ''' than a cancel.
    ''' </summary>
    Public Property AddActivityConfirmed As Boolean = False

    Private m_LKStudyViewModelCollection As LKStudyViewModelCollection
    Public Property LKStudyViewModelCollection As LKStudyViewModelCollection
        Get
            Return m_LKStudyViewModelCollection
        End Get
        Set(value As LKStudyViewModelCollection)
            ' PropertyChanged is raised only when ChangePropertyValue reports a change, so
            ' assigning the same instance again notifies nobody.
            If ChangePropertyValue(Of LKStudyViewModelCollection)(m_LKStudyViewModelCollection, value, "") Then
                RaisePropertyChanged("LKStudyViewModelCollection")
            End If
        End Set
    End Property

    Private m_LKDebtorViewModelCollection As LKDebtorViewModelCollection
    Public Property LKDebtorViewModelCollection As LKDebtorViewModelCollection
        Get
            Return m_LKDebtorViewModelCollection
        End Get
        Set(value As LKDebtorViewModelCollection)
            If ChangePropertyValue(Of LKDebtorViewModelCollection)(m_LKDebtorViewModelCollection, value, "") Then
                RaisePropertyChanged("LKDebtorViewModelCollection")
            End If
        End Set
    End Property


    Private m_SelectedTabIndex As Integer = 0
    Public Property SelectedTabIndex As Integer
        Get
            Return m_SelectedTabIndex
        End Get
        Set(value As Integer)
            ' Only a real change of tab triggers RefreshToolBar, which re-evaluates the Back, Next
            ' and SaveAndCloseRecord visibility for the new index.
            If ChangePropertyValue(Of Integer)(m_SelectedTabIndex, value, "") Then
                RaisePropertyChanged("SelectedTabIndex")
                RefreshToolBar()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The four Show...Grid properties each compare the chosen type's category with one value. At
    ''' most one can be True, and all are False before a service type is chosen.
    ''' </summary>
    Public ReadOnly Property ShowAuditionGrid As Boolean
        Get
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Audition
        End Get
    End Property

    Public ReadOnly Property ShowEventGrid As Boolean
        Get
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events
        End Get
    End Property

    Public ReadOnly Property ShowExamSessionGrid As Boolean
        Get
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession
        End Get
    End Property

    Public ReadOnly Property ShowStudyGrid As Boolean
        Get
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study
        End Get
    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

    ''' <summary>
    ''' Builds a new list from ServiceTypeLK on every read. The view therefore sees newly loaded
    ''' items only when LoadLookups raises PropertyChanged for this property. It returns Nothing
    ''' until ServiceTypeLK has been assigned.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then
                Return (From x In ServiceTypeLK
                        Where x.Archive = False And x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Audition Or
                        x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events Or
                        x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession Or
                        x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study
                        ).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' After a real change, only the Study category starts a load. The other categories
            ' fall through without loading anything. The Show...Grid notifications are raised for
            ' every category so the view can swap the visible grid.
            If ChangePropertyValue(Of LKServiceTypeViewModel)(m_ServiceType_ServiceTypeLK, value, "") Then
                Select Case value.ServiceTypeCategory
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Audition
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Events
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Study
                        LoadAvailableStudies()
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.LicenceFee
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Transportation
                End Select
                RaisePropertyChanged("ServiceType_ServiceTypeLK")
                RaisePropertyChanged("ShowAuditionGrid")
                RaisePropertyChanged("ShowEventGrid")
                RaisePropertyChanged("ShowExamSessionGrid")
                RaisePropertyChanged("ShowStudyGrid")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only the Study category produces text, namely the display name of the currently selected
    ''' study. Every other category, and no service type at all, yields an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityDsc As String
        Get
            If ServiceType_ServiceTypeLK Is Nothing Then Return ""
            Select Case ServiceType_ServiceTypeLK.ServiceTypeCategory
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Audition
                    Return ""
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Events
                    Return ""
                Case ServiceTypeModel.ServiceTypeCategoryEnum.ExamSession
                    Return ""
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Study
                    Return LKStudyViewModelCollection.CurrentLKModel.DisplayName
                Case ServiceTypeModel.ServiceTypeCategoryEnum.LicenceFee
                    Return ""
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Transportation
                    Return ""
            End Select
            Return ""
        End Get
    End Property


#End Region

#Region " Design Instance Property "
    ''' <summary>
    ''' Returns a new instance on every read, so each access runs the full constructor, including
    ''' the lookup loads.
    ''' </summary>
    Public Shared ReadOnly Property AddPupilToActivityViewModel_DesignMode As AddPupilToActivityViewModel
        Get
            Dim AddPupilToActivityViewModel = New AddPupilToActivityViewModel


            Return AddPupilToActivityViewModel
        End Get
    End Property
#End Region

#Region " Member Functions "
    ''' <summary>
    ''' The collection and its handler are created only on the first call, so a repeated call does
    ''' not subscribe RefreshToolBar twice.
    ''' </summary>
    Private Sub LoadAvailableDebtors()
        If LKDebtorViewModelCollection Is Nothing Then
            LKDebtorViewModelCollection = New LKDebtorViewModelCollection
            LKDebtorViewModelCollection.HelpPopupEnabled = False
            ' Picking a debtor changes CurrentLKModel, and the toolbar is refreshed because
            ' SaveAndCloseRecord depends on a debtor being selected.
            AddHandler LKDebtorViewModelCollection.PropertyChanged, Sub(Sender As Object, e As PropertyChangedEventArgs)
                                                                        Select Case e.PropertyName
                                                                            Case "CurrentLKModel"
                                                                                RefreshToolBar()
                                                                        End Select
                                                                    End Sub

            ' The load runs on a background task that is not awaited, so the constructor does not
            ' wait for debtors. Success or failure is reported through PropertyChanged or
            ' DisplayErrorMessage later.
            Task.Run(Async Function()
                         'After collection has been initialised you can Modify the filter

                         'Load LK lookups, when done raise event
                         Dim Response = Await LKDebtorViewModelCollection.LoadLookupItemsAsync("Archive=0", False)
                         If Not Response.Success Then
                             DisplayErrorMessage("Get Debtors", Response.ErrorContext, Nothing)
                         Else
                             RaisePropertyChanged("LKDebtorViewModelCollection")
                         End If
                         Return Response

                     End Function)
        End If
        ' Runs right after the background load is started, not after it completes, so the filtered
        ' view is refreshed with whatever the collection holds at that moment.
        LKDebtorViewModelCollection.RaisePropertyChanged("vmFilteredLK")
    End Sub


    ''' <summary>
    ''' The base toolbar items come first, and then Back and Next are appended. Their visibility is
    ''' decided lazily through ShowToolBarTool each time the toolbar is refreshed.
    ''' </summary>
    Protected Overrides Sub DefineMenuToolBar()
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "Back",
                         .ToolBarToolTip = "Back",
                         .ButtonPath = "M15.854048,0L17.272997,1.4100033 2.8199543,15.950011 17.351,30.587004 15.932051,31.996001 0,15.949004z",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("Back")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "Next",
                         .ToolBarToolTip = "Next",
                         .ButtonPath = "M1.4200482,0L17.351001,16.046996 1.4980513,31.996001 0.078979631,30.585997 14.531046,16.046019 0,1.4089964z",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("Next")})


    End Sub

    ''' <summary>
    ''' Visibility rules per key. Save is always shown, and Back is shown on every tab except tab 0.
    ''' Next is shown only before the last tab and only once a study is selected. SaveAndCloseRecord
    ''' is shown only on the last tab with both a study and a debtor selected. For example, on tab 0
    ''' with a study chosen, Back is hidden and Next is shown. On tab 2 with a study and debtor
    ''' chosen, Next is hidden and SaveAndCloseRecord is shown. Other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean
        Select Case ToolBarItemKey
            Case "Save"
                Return True
            Case "Back"
                If SelectedTabIndex = 0 Then
                    Return False
                Else
                    Return True
                End If
            Case "Next"
                If SelectedTabIndex = MaxTabIndex Then
                    Return False
                Else
                    If LKStudyViewModelCollection IsNot Nothing AndAlso LKStudyViewModelCollection.CurrentLKModel IsNot Nothing Then
                        Return True
                    Else
                        Return False
                    End If

                End If
            Case "SaveAndCloseRecord"
                If SelectedTabIndex = MaxTabIndex Then
                    If LKStudyViewModelCollection Is Nothing OrElse LKStudyViewModelCollection.CurrentLKModel Is Nothing Then Return False
                    If LKDebtorViewModelCollection Is Nothing OrElse LKDebtorViewModelCollection.CurrentLKModel Is Nothing Then Return False
                    Return True
                Else
                    Return False
                End If


        End Select

        Return MyBase.ShowToolBarTool(ToolBarItemKey)

    End Function

    ''' <summary>
    ''' Saving always proceeds, and the only effect here is setting AddActivityConfirmed.
    ''' </summary>
    Protected Overrides Function OKToSave() As Boolean
        AddActivityConfirmed = True
        Return True
    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String

        ' An empty control name asks for the dialog-level help text. Any other name gets an empty
        ' string.
        Select Case ControlName
            Case ""
                Return "This dialog allows you to add members to an Activity. Select the Service Type from the drop down and then pick the Activity.  Use the Next and Previous Icons to move through the wizard answering the questions. When complete click on the save button"
        End Select
        Return ""

    End Function

    ''' <summary>
    ''' Replaces the study collection on every call, so a previously selected study is dropped when
    ''' the service type changes. The new handler also re-raises ActivityDsc, because that text
    ''' depends on the current study.
    ''' </summary>
    Private Async Sub LoadAvailableStudies()
        LKStudyViewModelCollection = New LKStudyViewModelCollection
        AddHandler LKStudyViewModelCollection.PropertyChanged, Sub(Sender As Object, e As PropertyChangedEventArgs)
                                                                   Select Case e.PropertyName
                                                                       Case "CurrentLKModel"
                                                                           RefreshToolBar()
                                                                           RaisePropertyChanged("ActivityDsc")
                                                                   End Select
                                                               End Sub

        ' The filter combines non-archived rows with the chosen type's ID. An ID of 7, for
        ' example, gives "Archive=0 and ServiceType='7'".
        Dim Response = Await LKStudyViewModelCollection.LoadLookupItemsAsync("Archive=0 and ServiceType='" &
                                                                        ServiceType_ServiceTypeLK.ID.ToString & "'", False)
        If Not Response.Success Then
            DisplayErrorMessage("Get Studies", Response.ErrorContext, Nothing)
        Else
            ' PropertyChanged for the collection is raised only after a successful load, so the
            ' view binds to it once its items are present.
            RaisePropertyChanged("LKStudyViewModelCollection")
            LKStudyViewModelCollection.HelpPopupEnabled = False
            LKStudyViewModelCollection.RaisePropertyChanged("vmFilteredLK")
        End If

    End Sub

    ''' <summary>
    ''' Fills ServiceTypeLK from the service type proxy and then notifies AvailableServiceTypeLK,
    ''' which derives its list from it.
    ''' </summary>
    Private Async Sub LoadLookups()
        Dim DBProxy As ServiceTypeProxy = Nothing
        Try


            DBProxy = Nothing
            DBProxy = New ServiceTypeProxy

            Dim Response = Await DBProxy.ServiceTypeLookupAsync("Archive=0", False)
            ' The list is assigned before the response is checked. An unsuccessful response
            ' therefore leaves an empty list, and AvailableServiceTypeLK returns an empty list
            ' rather than Nothing.
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            If Response.Success Then
                ' Each returned model is wrapped in its own LKServiceTypeViewModel, in the order
                ' the proxy returned them.
                For Each Student In Response.ModelList
                    Dim LKServiceType As New LKServiceTypeViewModel
                    LKServiceType.LKServiceTypeModel = Student
                    ServiceTypeLK.Add(LKServiceType)
                Next

            End If

            RaisePropertyChanged("AvailableServiceTypeLK")

        Catch ex As Exception
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' Values mirror SelectedTabIndex, with SummaryTab equal to MaxTabIndex.
    ''' </summary>
    Private Enum TabEnum
        SelectActivityTab = 0
        SelectDebtorTab = 1
        SummaryTab = 2
    End Enum
    Protected Overrides Async Function ProcessCommand(Param As String) As Task(Of CommandReplyContext)

        ' The base class handles its commands first, and only unprocessed ones fall through to the
        ' wizard navigation below.
        Dim CommandResponse = Await MyBase.ProcessCommand(Param)
        If CommandResponse.CommandProcessed Then Return CommandResponse

        Select Case Param
            Case "Next"
                ' No bounds check is made here. The index stays within 0 to MaxTabIndex only
                ' because ShowToolBarTool hides Next on the last tab and Back on the first.
                SelectedTabIndex = SelectedTabIndex + 1
                Return New CommandReplyContext(True)


            Case "Back"
                SelectedTabIndex = SelectedTabIndex - 1
                Return New CommandReplyContext(True)

            Case Else
                ' An unrecognised command is reported as not processed, leaving it to the caller.
                Return New CommandReplyContext(False)


        End Select
    End Function


End Class
