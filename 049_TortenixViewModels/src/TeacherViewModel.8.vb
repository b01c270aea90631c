' Backs the teacher record card with display labels, visibility rules, two live-access toolbar
' buttons and server loading. GetItem(ID) stores the ID and then calls the mask overload. That
' overload only contacts the server when UpdateRequired returns True. It then loads lookups, runs
' BeforeGetItem, fetches the teacher through TeacherProxy and, when a model comes back, stores it
' in ItemModel, loads linked tables, runs AfterGetItem, notifies bindings and clears Modified.
' ReadBioText fetches the biography text in a separate call, with ItemModel.BioText_Reading set
' while it runs.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class TeacherViewModel
  Inherits RecordCardBaseViewModel(Of TeacherModel)
  Implements IContactTypeViewModel

#Region " Display Properties "

  ''' <summary>
  ''' Rebuilt on every read from the title, first name and last name held by ContactViewModel, so it
  ''' follows later edits to the contact without a stored copy.
  ''' </summary>
  Public ReadOnly Property FullName As String
    Get
      Return Tortenix.Core.CoreFunctions.CombineNames(ContactViewModel.Title, ContactViewModel.FirstName, ContactViewModel.LastName)
    End Get
  End Property

  ''' <summary>
  ''' These label properties look up the language string on every read, passing the key together
  ''' with plain English text; nothing is cached here.
  ''' </summary>
  Public ReadOnly Property Claims_Label As String
    Get
      Return Language.GetLanguageString("Claims_Label", "Claims")
    End Get
  End Property

  Public ReadOnly Property Contract_Label As String
    Get
      Return Language.GetLanguageString("Contract_Label", "Contract")
    End Get
  End Property

  Public ReadOnly Property SubContract_Label As String
    Get
      Return Language.GetLanguageString("SubContract_Label", "Sub Contract")
    End Get
  End Property

#End Region

#Region "Initialisation"

  Public Overrides Sub InitialiseViewModel()

    ' Goes through the Assembly setter, so a change notification is raised only when
    ' ChangePropertyValue reports that the value changed.
    Assembly = System.Reflection.Assembly.GetExecutingAssembly

  End Sub

  ''' <summary>
  ''' Both items are appended to the inherited ToolBarItems list, and that same list is returned
  ''' rather than a new one.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

    ' The visible action is a lambda, so ShowToolBarTool is evaluated with this key each time the
    ' toolbar asks, not once at definition.
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EnableLiveAccess", .ToolBarToolTip = "Allow Teacher Live Access", .ButtonPath = "M16.79575,22.894002C17.695761,22.894002 18.295729,23.593984 18.295729,24.394002 18.295729,25.192983 17.695761,25.993001 16.79575,25.993001 15.895768,25.993001 15.295786,25.292989 15.295786,24.494008 15.295786,23.69399 15.995773,22.894002 16.79575,22.894002z M16.59577,17.096002L16.995758,17.096002C18.69474,17.096002 20.294724,17.895011 21.294708,19.194999 21.394682,19.395011 21.494688,19.594993 21.494688,19.795005 21.494688,20.395011 21.0947,20.895011 20.394697,20.895011L20.294724,20.895011C19.894705,20.895011 19.594721,20.694999 19.394711,20.395011 18.794745,19.594993 17.795734,19.094993 16.695776,19.194999 15.595785,19.295005 14.5958,19.795005 14.096798,20.694999L13.996809,20.895011C13.7968,21.093986 13.496816,21.193992 13.196817,21.293998 12.896818,21.293998 12.59682,21.193992 12.396826,20.99401 12.196832,20.795005 12.096827,20.594993 12.096827,20.295005 12.096827,20.094993 12.196832,19.795005 12.296821,19.594993 13.196817,18.194999 14.795794,17.195001 16.59577,17.096002z M16.095778,8.4980125C16.395762,8.5980186 16.695776,8.5980186 16.895754,8.5980186 20.594706,8.5980186 24.093649,10.296992 26.092613,13.09701 26.292624,13.39599 26.492632,13.696009 26.492632,14.096003 26.492632,15.096002 25.793636,15.895989 24.593641,15.895989 23.993645,15.895989 23.393677,15.596002 22.993658,14.995995 21.494688,12.997003 18.994722,11.896998 16.295773,11.997004 13.596806,12.097011 11.096841,13.596003 9.897853,15.696008L9.7978641,15.796014C9.7978641,15.895989 9.6978589,15.995995 9.59787,15.995995 9.2978707,16.395989 8.7978784,16.596002 8.297885,16.596002 7.2978998,16.696008 6.3989106,15.895989 6.3989106,14.995995 6.3989106,14.596002 6.4989153,14.196009 6.6989094,13.89599 8.5978843,10.697017 12.196832,8.6979942 16.095778,8.4980125z M15.49578,0L16.395762,0C22.693676,-2.2080167E-07 28.392599,3.2990097 31.591559,8.2980003 31.791538,8.5980186 31.991547,8.8980064 31.991547,9.2980003 32.091551,10.296992 31.291544,11.097011 30.191586,11.197017 29.49259,11.197017 28.992598,10.796992 28.592579,10.197017 25.793636,5.9980134 20.994694,3.2990097 15.695774,3.5989975 10.297856,3.8990154 5.6989237,7.0980191 3.1989594,11.896998 2.8999678,12.296991 2.3999749,12.59701 1.8999822,12.59701 0.89999626,12.697016 0.10000467,11.896998 0,10.896998 0,10.497004 0.10000467,10.097011 0.29999865,9.7969932 3.1989594,4.2990093 8.7978784,0.39999351 15.49578,0z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("EnableLiveAccess")})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DisableLiveAccess", .ToolBarToolTip = "Deny Teacher Live Access", .ButtonPath = "M16,18.402051C16.199997,18.402051,16.5,18.402051,16.699997,18.502086L16.600006,18.702033C16.300003,19.402036 16.199997,20.202012 16.199997,20.902015 16.199997,21.901999 16.399994,22.901984 16.800003,23.70196L16.800003,23.801995C15.699997,24.201953 14.5,24.002005 13.699997,23.101994 12.699997,21.901999 12.800003,20.202012 14,19.102052 14.600006,18.602059 15.300003,18.402051 16,18.402051z M20.699997,17.502101L19.399994,18.80207 21.5,20.902015 19.399994,23.002021 20.699997,24.301989 22.800003,22.201983 24.899994,24.301989 26.199997,23.002021 24.100006,20.902015 26.199997,18.80207 24.899994,17.502101 22.800003,19.602046z M22.699997,15.802112C25.5,15.802112 27.800003,18.102067 27.800003,20.902015 27.800003,23.70196 25.5,26.001977 22.699997,26.001977 19.899994,26.001977 17.600006,23.70196 17.600006,20.902015 17.699997,18.102067 19.899994,15.802112 22.699997,15.802112z M15.800003,9.8022002C17.300003,9.8022002 18.800003,10.102184 20.199997,10.70215 22,11.502188 23.600006,13.002166 25.199997,14.702092L25.399994,14.902101 25.199997,14.802128C24.399994,14.502144 23.600006,14.302134 22.699997,14.302134 21.199997,14.302134 19.899994,14.802128 18.800003,15.602103L18.699997,15.702078 18.600006,15.602103C15.800003,13.902116,13.5,14.502144,10,17.702048L9.8000031,17.902059 6.5,14.2021 6.6999969,14.002151C9.3000031,11.302178,12.600006,9.9021749,15.800003,9.8022002z M15.799234,0.0022701618C15.999701,-0.00077140914 16.199993,-0.00077033614 16.399994,0.0023559924 18.899994,0.0023557626 21.300003,0.50234845 23.5,1.6023077 27.600006,3.9022621 30.100006,6.1022424 32,8.2021874L28.100006,11.702136C26.300003,9.7021655 24.199997,7.8022298 21.399994,6.3022517 15.399994,3.6022789 7.6000061,6.0022682 3.6000061,10.502203L3.3999939,10.70215 0,6.8022441 0.19999695,6.6022348C3.2031279,3.1148094,9.5847654,0.096558265,15.799234,0.0022701618z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("DisableLiveAccess")})

    Return ToolBarItems
  End Function

  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

    ' The return value comes from the base class, and none of the cases below assign it, so both
    ' live-access keys and every other key get the base decision.
    ShowToolBarTool = MyBase.ShowToolBarTool(ToolBarItemKey)

    Select Case ToolBarItemKey
      Case "EnableLiveAccess"
      Case "DisableLiveAccess"
      Case Else

    End Select

  End Function

#End Region

#Region "Server Calls"

  Private Sub DisableAccess()

    RefreshToolBar()

  End Sub

  Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stored on the instance because the other overload reads Me.ID rather than taking the ID as a
    ' parameter.
    Me.ID = ID

    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

    Dim xReply As ServerModelReplyContext(Of TeacherModel)

    ' Stored before UpdateRequired runs, and the proxy call below reads it from the instance.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, an empty new ServerReplyContext is returned and ItemModel stays
    ' as it was.
    If UpdateRequired() Then
      ' The fetch goes ahead whatever LoadLookups returns; the result is only recorded in
      ' LookupsLoaded.
      LookupsLoaded = Await LoadLookups()
      BeforeGetItem()

      Dim xProxy As New TeacherProxy
      xReply = Await xProxy.GetTeacherAsync(Me.ID, Me.IncludeDependantsMask, IncludeContact, False)
      If xReply.Success Then
        ' A successful reply without a model is turned into a failure, with ResultInformation
        ' blanked, Success set False and an ErrorContext naming the ID, so callers get a not-found
        ' error rather than an empty record.
        If xReply.Model Is Nothing Then
          xReply.ResultInformation = ""
          xReply.Success = False

          xReply.ErrorContext = New ErrorContext(String.Format("Teacher with ID {0} not found", Me.ID), "", "")
          Return xReply.ToServerReplyContext
        Else
          ItemModel = xReply.Model
          LoadLinkedTables()
          AfterGetItem()

          ' An empty property name tells bindings that all properties changed. Modified is reset
          ' after this so that the newly loaded item starts out unmodified.
          RaisePropertyChanged("")
          Modified = False
        End If
      End If

      ' A reply that failed on the server also returns here, unchanged, and ItemModel is not
      ' touched.
      Return xReply.ToServerReplyContext

    Else

      Return New ServerReplyContext

    End If

  End Function

  ''' <summary>
  ''' Async Sub, so callers cannot await it and the bio text arrives after the caller has moved on.
  ''' BioText_Reading stays True for the duration of the server call.
  ''' </summary>
  Private Async Sub ReadBioText()

    Dim xReply As ServerObjectReplyContext(Of String)

    ItemModel.BioText_Reading = True

    Dim xProxy As New TeacherProxy
    ' Uses TeacherID, not Me.ID, to identify the teacher whose text is read.
    xReply = Await xProxy.GetTeacherBioTextAsync(TeacherID, False)

    ' On success, BioText_Read is set before the text is stored, and then both BioText and
    ' BioText_Visible are notified.
    If xReply.Success Then
      ItemModel.BioText_Read = True
      ItemModel.BioText = (xReply.ReplyObject)

      RaisePropertyChanged("BioText")
      RaisePropertyChanged("BioText_Visible")

      PropertyModified("BioText", "", False)

    Else
      ' On failure, BioText and BioText_Read keep their previous values and only the error is
      ' displayed.
      DisplayErrorMessage("Get Teacher BioText", xReply.ErrorContext, Nothing)
    End If

    ' Reached after both branches, so the reading flag is cleared whether or not the call
    ' succeeded.
    ItemModel.BioText_Reading = False

  End Sub

#End Region

#Region "Properties"

  Public ReadOnly Property JobRole_JobRoleDsc_Label As String
    Get
      Dim xLabel As String = ""
      ' UserGetLabelDsc fills xLabel when it returns True. Otherwise the text string "JobRoleDsc"
      ' is used, with "Job Role" as its English text.
      If Not UserGetLabelDsc("JobRole_JobRoleDsc", xLabel) Then xLabel = EnsembleViewModel.GetTextString("JobRoleDsc", "Job Role")
      Return xLabel
    End Get
  End Property

  Public ReadOnly Property JobRole_JobRoleDsc_Visible As Boolean
    Get
      ' Hidden gives False, Visible gives True and any unlisted result gives False. CheckViewMode
      ' hides the field only in View mode when the description is empty: for example, View mode
      ' with "" gives False, while Edit mode with "" gives True.
      Select Case UserCodeCheckVisibility("JobRole_JobRoleDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If JobRole_JobRoleDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblJobRole", "Archive")>
  Public ReadOnly Property JobRole_Archive As Boolean
    Get
      ' In design mode, False is returned without touching the job role lookup.
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Dim xLK As LKJobRoleViewModel = JobRole_JobRoleLK
        ' A teacher with no linked job role lookup reports not archived.
        If xLK Is Nothing Then
          Return False
        Else
          Return xLK.Archive
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property JobRole_Archive_Label As String
    Get
      Dim xLabel As String = ""
      If Not UserGetLabelDsc("JobRole_Archive", xLabel) Then xLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return xLabel
    End Get
  End Property

  Public ReadOnly Property JobRole_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("JobRole_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
          ' Both paths under CheckViewMode return True, so the archive flag is shown in every view
          ' mode unless user code hides it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Builds a new throwaway instance on each read, with an empty TeacherModel and an
  ''' LKTeacherViewModel that wraps an empty LKTeacherModel, so designers have non-null models to
  ''' bind to.
  ''' </summary>
  Public Shared ReadOnly Property TeacherViewModel_DesignMode As TeacherViewModel
    Get
      Dim xViewModel As New TeacherViewModel

      Dim xModel As New Tortenix.Models.TeacherModel

      xViewModel.ItemModel = xModel

      Dim xGridModel As New Tortenix.Models.LKTeacherModel
      Dim xGridViewModel As New LKTeacherViewModel

      xGridViewModel.LKTeacherModel = xGridModel

      xViewModel.LKViewModel = xGridViewModel

      Return xViewModel
    End Get
  End Property

  Public Property Assembly As System.Reflection.Assembly
    Get
      ' Lazily defaults to the executing assembly, so setting Nothing is replaced by that default
      ' on the next read.
      If m_Assembly Is Nothing Then m_Assembly = System.Reflection.Assembly.GetExecutingAssembly
      Return m_Assembly
    End Get
    Set(value As System.Reflection.Assembly)
      ' The Assembly notification is raised explicitly, and only when ChangePropertyValue returns
      ' True.
      If ChangePropertyValue(Of System.Reflection.Assembly)(m_Assembly, value, "") Then
        RaisePropertyChanged("Assembly")
      End If
    End Set
  End Property

  Public ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
    Get
      ' Fixed at the teacher category, which is how code working through IContactTypeViewModel
      ' tells this contact type apart.
      Return TortenixEnums.ContactCategoryEnum.ContactCategoryTeacher
    End Get
  End Property

#End Region

End Class
