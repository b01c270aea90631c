Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel


#Region " User Code Properties "

    ''Start of Default Code
    Public Overrides ReadOnly Property TransValue_Visible As Boolean
        Get
            ' User code decides first. Hidden and Shown are final, and any other result falls
            ' back to the view mode.
            Select Case UserCodeCheckVisibility("TransValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse a zero transaction value is hidden. Every other mode shows
                        ' it.
                        If TransValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            ' Whatever user code supplies is returned unchanged, including an empty string.
            Dim ToolTipText = UserDefinedToolTip("TransValue")
            If ToolTipText = "" Then ToolTipText = ""
            Return ToolTipText
        End Get
    End Property
    ''End of Default Code

#End Region

    Public ReadOnly Property LKDLJournalViewModel() As LKDLJournalViewModel
        Get
            Return LKViewModel
        End Get
    End Property


#Region " Constructor "

    ''' <summary>
    ''' The parent, model and lookup references are set before InitialiseViewModel runs, so
    ''' initialisation can use them. Attaching adds this item to the parent's VmList before
    ''' initialisation.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ContactLedgerViewModelCollection,
                   ByVal Attach As Boolean,
                   ByVal ItemModel As Tortenix.Core.IBaseModel,
                   Optional ByVal LKViewModel As Tortenix.Core.ViewModels.ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = True)

        '' Set parent referances
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        ' A non-Nothing lookup view model here makes EnsureItemLoadedAsync skip the fetch.
        Me.LKViewModel = LKViewModel

        '' Set Attached Property
        Me.Attached = Attach
        ' ComplexViewModel decides whether GetItemAsync may load at all and whether loading by
        ' ID forces the full dependants mask.
        Me.ComplexViewModel = ComplexViewModel

        '' Attach to Parent ViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)

        '' Set Description of ItemType
        Me.ItemTypeDsc = "DLJournals"

        '' Initialise the ViewModel
        InitialiseViewModel()

    End Sub

#End Region

#Region " GetItemAsync "

    ''' <summary>
    ''' This returns NoError without loading when property-change subscription is already set,
    ''' when in Browse mode, or when a lookup view model was passed in. Callers cannot tell a
    ''' skip from a completed load.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(SubToPropertyChanges IsNot Nothing) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        ' A supplied lookup view model counts as enough data, so no item is fetched for it.
        If Me.LKViewModel IsNot Nothing Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)

        '' Get Item
        Return Await GetItemAsync()

    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        ' A view model built with ComplexViewModel False cannot reload itself this way and
        ' gets ItemError rather than an exception.
        If CBool(Not Me.ComplexViewModel) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.ItemError, "Invalid Operation")

        '' Set Get Mask
        If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
            IncludeDependantsMask = 255
        End If

        '' Get Item
        Return Await MyBase.GetItemAsync(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Unlike the overload without ID, this one does not reject a non-complex view model. It
    ''' only forces mask 255 when ComplexViewModel is True, in any view mode.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)

        '' Set Get Dependants Mask
        If Me.ComplexViewModel Then IncludeDependantsMask = 255

        '' Get Item
        Return Await MyBase.GetItemAsync(ID, IncludeDependantsMask)

    End Function

#End Region

#Region " GetLinkedTablesAsync "

    ''' <summary>
    ''' Exposes the protected load to friend callers with the same result and gate.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        Dim Ret = Await LoadLinkedTablesAsync()
        Return Ret

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        '' Check if we are allowed to access the Database
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)
        Return Await MyBase.LoadLinkedTablesAsync '' use .ExecAsyncTasks()

        '' LK collections are shared between many viewmodels.

    End Function

#End Region

#Region " SaveDataAsync "

    Public Overrides Async Function SaveDataAsync() As Task(Of Tortenix.Core.ServerReplyContext)

        '' Ensure
        If CBool(Not AllowDatabaseAccess) Then Return New Tortenix.Core.ServerReplyContext(Tortenix.Core.TortenixServerReply.NoError)

        '' Save Data
        Return Await MyBase.SaveDataAsync()

    End Function

#End Region

#Region " UpdateLKDataAsync "

    Public Async Function UpdateLKDataAsync(ByVal DLJournalProxy As Tortenix.Xperios.DataProxy.DLJournalProxy) As Task

    End Function

#End Region

#Region " InitLookupViewModel "

    ''' <summary>
    ''' Each call replaces LKViewModel with a fresh instance holding a new empty
    ''' LKDLJournalModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim vm As New LKDLJournalViewModel With {.LKDLJournalModel = New LKDLJournalModel}
        LKViewModel = vm

    End Sub

#End Region

#Region " LoadLookupsAsync "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        '' 1. Create Tasks
        Dim AcademicYearLKTask As Task(Of List(Of LKAcademicYearViewModel)) = Nothing
        Dim AcademicYearTermLKTask As Task(Of List(Of LKAcademicYearTermViewModel)) = Nothing
        '' 2. Populate Tasks
        '' 3. Exec Tasks
        '' 4. Return Status

    End Function

#End Region

#Region "LKAcademicYearViewModel"

    ''' <summary>
    ''' Resolution order matters. An owning AcademicYearViewModel wins outright. Otherwise a
    ''' lookup list must be loaded before any match is tried, or the result is Nothing. The
    ''' resolved item is then cached in m_AcademicYear_AcademicYearLK and looked up again only
    ''' when AcademicYear no longer matches its ID.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            'Field Name is AcademicYear below
            If AcademicYear Is Nothing Then Return Nothing
            ' GetType Is GetType is an exact type test, so a view model derived from
            ' AcademicYearViewModel does not take this path and falls through to the list
            ' lookup. This path returns the parent's lookup without comparing its ID to
            ' AcademicYear and without touching the cache.
            If ParentCollection IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
            Else
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.AcademicYearLK Is Nothing Then Return Nothing
                Else
                    If AcademicYearLK Is Nothing Then Return Nothing
                End If
            End If

            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                If m_AcademicYear_AcademicYearLK.ID <> CType(AcademicYear, System.Guid) Then
                    ' The parent collection's AcademicYearLK list is preferred when present,
                    ' else this item's own list. SingleOrDefault gives Nothing when no ID
                    ' matches and throws when the list holds the same ID twice.
                    Dim MatchedItem =
                        (From lk As LKAcademicYearViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK IsNot Nothing, ParentCollection.AcademicYearLK, AcademicYearLK)
                            Where lk.ID = CType(AcademicYear, System.Guid)
                            Select lk).SingleOrDefault
                    m_AcademicYear_AcademicYearLK = MatchedItem
                End If
            Else
                Dim MatchedItem =
                        (From lk As LKAcademicYearViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK IsNot Nothing, ParentCollection.AcademicYearLK, AcademicYearLK)
                            Where lk.ID = CType(AcademicYear, System.Guid)
                            Select lk).SingleOrDefault
                m_AcademicYear_AcademicYearLK = MatchedItem
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set
            m_AcademicYear_AcademicYearLK = Value
            ' The OrElse is needed because comparing a Nothing AcademicYear with a Guid yields
            ' Nothing, which If treats as False. Without the explicit Is Nothing test a first
            ' selection would never be written. Setting the lookup to Nothing clears only the
            ' cache: AcademicYear keeps its value and nothing is marked modified.
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso (AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse AcademicYear Is Nothing) Then

                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                ' An attached item reports the change on its parent collection, which the
                ' constructor relies on being set whenever Attach is True. A detached item
                ' flags itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' Design mode returns fixed placeholder text so a designer can lay out the screen
            ' without any data or lookups.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' The null-conditional gives Nothing when no year lookup is resolved.
            Return AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property

#Region " AcademicYearDsc "

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            '' Returns the Value of AcademicYearDsc from the selected LKAcademicYearViewModel.AcademicYearDsc value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_AcademicYearDsc_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label from user code takes priority. Otherwise the language string keyed by
            ' the field name is used, with the English text as its fallback.
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' VB's = treats Nothing and "" as equal, so a missing lookup also
                        ' hides the description in Browse mode.
                        If AcademicYear_AcademicYearDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " AcademicYearNo "

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Int32
        Get
            '' Returns the Value of AcademicYearNo from the selected LKAcademicYearViewModel.AcademicYearNo value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_AcademicYearNo_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            ' With no resolved lookup the Nothing result converts to 0 for Int32. The Browse
            ' visibility test then treats it as empty.
            Return AcademicYear_AcademicYearLK?.AcademicYearNo

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for AcademicYearNo with its default
            ' text.
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' This also hides the number when no year lookup is resolved, since
                        ' that reads as 0.
                        If AcademicYear_AcademicYearNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " DefaultFirstSession "

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            '' Returns the Value of DefaultFirstSession from the selected LKAcademicYearViewModel.DefaultFirstSession value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_DefaultFirstSession_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no resolved lookup this is DateTime.MinValue. The Browse visibility test
            ' hides that value, but the formatted property still prints it.
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            '' The return value can be changed by adding User Code for the Formatted Property.
            '' If the User Formatter returns True the value from UserCodeFormat will be used
            '' otherwise the default format will be used.

            '' Local Variables
            Dim mUserCodeFormat As String = ""

            '' UserCode Formatting
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", mUserCodeFormat) Then
                '' Successfully Formatted using UserCode
                Return mUserCodeFormat
            End If

            '' Default Formatting
            '' Culture specific Override
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for DefaultFirstSession.
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' MinValue stands for both an unset date and a missing lookup, and
                        ' both are hidden in Browse.
                        If AcademicYear_DefaultFirstSession = DateTime.MinValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " DefaultSessions "

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            '' Returns the Value of DefaultSessions from the selected LKAcademicYearViewModel.DefaultSessions value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_DefaultSessions_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            ' No resolved lookup converts to 0 for Byte. Visibility does not test this value.
            Return AcademicYear_AcademicYearLK?.DefaultSessions

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for DefaultSessions.
            If UserGetLabelDsc("AcademicYear_DefaultSessions", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    ' Both Browse and every other mode show this field, so only user code can
                    ' hide it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " OpenSchedule "

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            '' Returns the Value of OpenSchedule from the selected LKAcademicYearViewModel.OpenSchedule value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_OpenSchedule_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' No resolved lookup reads as False, which cannot be told apart from a stored
            ' False.
            Return AcademicYear_AcademicYearLK?.OpenSchedule

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for OpenSchedule.
            If UserGetLabelDsc("AcademicYear_OpenSchedule", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    ' The flag is shown in every mode, even when False, unless user code hides
                    ' it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " OpenPupilProgression "

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            '' Returns the Value of OpenPupilProgression from the selected LKAcademicYearViewModel.OpenPupilProgression value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_OpenPupilProgression_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' No resolved lookup reads as False, the same as a stored False.
            Return AcademicYear_AcademicYearLK?.OpenPupilProgression

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for OpenPupilProgression.
            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    ' Shown in every mode unless user code hides it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " Archive "

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            '' Returns the Value of Archive from the selected LKAcademicYearViewModel.Archive value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_Archive_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' No resolved lookup reads as False, the same as an unarchived year.
            Return AcademicYear_AcademicYearLK?.Archive

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for Archive.
            If UserGetLabelDsc("AcademicYear_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    ' Shown in every mode unless user code hides it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#End Region

#Region "LKAcademicYearTermViewModel"

    ''' <summary>
    ''' Same resolution order as AcademicYear_AcademicYearLK, driven by AcademicYearTerm and the
    ''' AcademicYearTermLK lists. The cached item is reused until the term ID changes.
    ''' </summary>
    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            'Field Name is AcademicYearTerm below
            If AcademicYearTerm Is Nothing Then Return Nothing
            ' Exact type test against AcademicYearTermViewModel. A derived parent type uses
            ' the list lookup instead, and this path ignores the AcademicYearTerm value.
            If ParentCollection IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearTermViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearTermViewModel).LKAcademicYearTermViewModel
            Else
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.AcademicYearTermLK Is Nothing Then Return Nothing
                Else
                    If AcademicYearTermLK Is Nothing Then Return Nothing
                End If
            End If

            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing Then
                If m_AcademicYearTerm_AcademicYearTermLK.ID <> CType(AcademicYearTerm, System.Guid) Then
                    ' SingleOrDefault yields Nothing when the term is not in the chosen list
                    ' and throws on a duplicate ID.
                    Dim MatchedItem =
                        (From lk As LKAcademicYearTermViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearTermLK IsNot Nothing, ParentCollection.AcademicYearTermLK, AcademicYearTermLK)
                            Where lk.ID = CType(AcademicYearTerm, System.Guid)
                            Select lk).SingleOrDefault
                    m_AcademicYearTerm_AcademicYearTermLK = MatchedItem
                End If
            Else
                Dim MatchedItem =
                        (From lk As LKAcademicYearTermViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearTermLK IsNot Nothing, ParentCollection.AcademicYearTermLK, AcademicYearTermLK)
                            Where lk.ID = CType(AcademicYearTerm, System.Guid)
                            Select lk).SingleOrDefault
                m_AcademicYearTerm_AcademicYearTermLK = MatchedItem
            End If
            Return m_AcademicYearTerm_AcademicYearTermLK
        End Get
        Set
            m_AcademicYearTerm_AcademicYearTermLK = Value
            ' The Is Nothing test catches an unset AcademicYearTerm, where the <> comparison
            ' alone yields Nothing and the assignment would be skipped. A Nothing value only
            ' clears the cache.
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso (AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID OrElse AcademicYearTerm Is Nothing) Then

                AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                ' Attached items mark the parent collection modified rather than themselves.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing when no term lookup is resolved.
            Return AcademicYearTerm_AcademicYearTermLK?.DisplayName
        End Get
    End Property

#Region " AcademicYearTermDsc "

    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            '' Returns the Value of AcademicYearTermDsc from the selected LKAcademicYearTermViewModel.AcademicYearTermDsc value
            '' table.name will be used to find fields in the Localisation section (AcademicYearTerm_AcademicYearTermDsc_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(AcademicYearTermDsc Value)"
            Return AcademicYearTerm_AcademicYearTermLK?.AcademicYearTermDsc

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User label first, then the language string for AcademicYearTermDsc.
            If UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' As with the year description, a missing term lookup compares equal
                        ' to "" and hides the field in Browse.
                        If AcademicYearTerm_AcademicYearTermDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " AcademicYear "

    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As System.Guid
        Get
            '' Returns the Value of AcademicYear from the selected LKAcademicYearTermViewModel.AcademicYear value
            '' table.name will be used to find fields in the Localisation section (AcademicYearTerm_AcademicYear_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return AcademicYearTerm_AcademicYearTermLK?.AcademicYear

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The key is the bare "AcademicYear", so this label shares its language entry with
            ' any other field using that key.
            If UserGetLabelDsc("AcademicYearTerm_AcademicYear", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    ' Shown in every mode unless user code hides it.
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#End Region

End Class
