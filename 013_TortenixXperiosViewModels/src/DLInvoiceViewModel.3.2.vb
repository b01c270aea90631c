Imports Tortenix.Core
Imports Tortenix.Core.ServerReplyContext
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


    Public Property CurrentDLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return CType(Me.DLInvoiceLineViewModelCollection.CurrentListViewModel, DLInvoiceLineViewModel)
        End Get
        Set(ByVal value As DLInvoiceLineViewModel)
            If ChangePropertyValue(Me.DLInvoiceLineViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged("CurrentDLInvoiceLineViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property LKDLInvoiceViewModel As LKDLInvoiceViewModel
        Get
            Return CType(Me.LKViewModel, LKDLInvoiceViewModel)
        End Get
    End Property

    Public Sub New(ByVal ParentCollection As ContactLedgerViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel,
Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then Me.ParentCollection.VmList.Add(Me)

        Me.ItemTypeDsc = "DLInvoices"

        'create collections
        Me.DLInvoiceLineViewModelCollection = New DLInvoiceLineViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me, True)

        'initialise viewmodel
        Me.InitialiseViewModel()

    End Sub

    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.EnsureItemLoadedAsync()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'trap design mode
        If Bootstrapper.IsDesignMode Then
            Return New ServerReplyContext(ReplyCode.ecOK)
        End If

        'are we already connected to a live data item - if so exit
        If ItemConnectedToDataAndNotModified Then
            Return New ServerReplyContext(ReplyCode.ecOK)
        End If

        Dim ServerReply As Tortenix.Core.ServerReplyContext = Await MyBase.GetItemAsync(IncludeDependantsMask)

        Return ServerReply
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReply As Tortenix.Core.ServerReplyContext = Await MyBase.GetItemAsync(ID, IncludeDependantsMask)

        Return ServerReply
    End Function

    Protected Friend Shadows Async Function GetLinkedTablesAsync() As Task(Of Tortenix.Core.ServerReplyContext)
        Return Await MyBase.GetLinkedTablesAsync()
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Tortenix.Core.ServerReplyContext)
        Return Await MyBase.LoadLinkedTablesAsync()
    End Function

    Public Function AddDLInvoiceLine() As DLInvoiceLineViewModel

        Dim NewDataModel As DLInvoiceLineModel = Me.ItemModel.AddDLInvoiceLine()
        Dim ViewModel As New DLInvoiceLineViewModel(Me.DLInvoiceLineViewModelCollection, True, NewDataModel, Nothing)

        'flag record as new and modified
        Me.Modified = True

        Me.DLInvoiceLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.MovetoLastRec)

        Return ViewModel
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await MyBase.SaveDataAsync()
        If Reply.ReplyCode <> ReplyCode.ecOK Then Return Reply

        'Save changes in LK table
        Await UpdateLKDataAsync(CType(Me.DataProxy, DLInvoiceProxy))

        Return Reply

    End Function

    Public Shadows Async Function UpdateLKDataAsync(DLInvoiceProxy As DLInvoiceProxy) As Task
        Await MyBase.UpdateLKDataAsync()
    End Function

    Protected Overrides Sub InitLookupViewModel()
        Dim LKViewModel As New LKDLInvoiceViewModel With {.LKDLInvoiceModel = New LKDLInvoiceModel}
        MyBase.LKViewModel = LKViewModel
    End Sub

#Region "LK Columns"
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            'check if we have entry in AcademicYearLK table
            If Me.ParentCollection IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                Return (CType(Me.ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel)).LKAcademicYearViewModel

            Else
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.AcademicYearLK Is Nothing Then Return Nothing
                If Me.ParentCollection Is Nothing AndAlso Me.AcademicYearLK Is Nothing Then Return Nothing
            End If

            'check if we have can resuse current entry
            Dim Reuse As Boolean
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso m_AcademicYear_AcademicYearLK.ID = Me.AcademicYear Then

                Reuse = True
            End If

            'get LK
            If Not Reuse Then
                If Me.ParentCollection IsNot Nothing Then
                    For Each LK In Me.ParentCollection.AcademicYearLK
                        If LK.ID = Me.AcademicYear Then
                            m_AcademicYear_AcademicYearLK = LK
                            Exit For
                        End If
                    Next
                Else
                    For Each LK In Me.AcademicYearLK
                        If LK.ID = Me.AcademicYear Then
                            m_AcademicYear_AcademicYearLK = LK
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                If Me.AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                    Me.AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Dim m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.AcademicYear_AcademicYearLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_AcademicYearDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.AcademicYear_AcademicYearDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_AcademicYearNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_AcademicYearNo")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.AcademicYear_AcademicYearNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            'load the current appropriate format for the property value
            'this can be specified via a userCode using the Format attribute or by adding the data format to the entry in the coreSchema_Descriptions (data manager)
            'the userCode Format takes precedence over any data manager format
            Dim Formatted As String = ""
            If Not Me.UserGetFormattedValue("AcademicYear_DefaultFirstSession", Formatted) Then

                'use current thread uiCulture setting to display date respecting localisation
                Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
            End If

            Return Formatted
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_DefaultFirstSession", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.AcademicYear_DefaultFirstSession = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_DefaultSessions", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_DefaultSessions")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenSchedule", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_OpenSchedule")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenPupilProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenPupilProgression", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_Archive")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "LKAcademicYearTerm Columns"
    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            'check if we have entry in AcademicYearTermLK table
            If Me.AcademicYearTerm IsNot Nothing Then
                If Me.ParentCollection IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearTermViewModel) Then
                    Return (CType(Me.ParentCollection.ParentUpdateableViewModel, AcademicYearTermViewModel)).LKAcademicYearTermViewModel

                Else
                    If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.AcademicYearTermLK Is Nothing Then Return Nothing
                    If Me.ParentCollection Is Nothing AndAlso Me.AcademicYearTermLK Is Nothing Then Return Nothing
                End If

                'check if we have can resuse current entry
                If m_AcademicYearTerm_AcademicYearTermLK Is Nothing OrElse
                m_AcademicYearTerm_AcademicYearTermLK.ID <> Me.AcademicYearTerm Then

                    'get LK
                    If Me.ParentCollection IsNot Nothing Then
                        For Each LK In Me.ParentCollection.AcademicYearTermLK
                            If LK.ID = Me.AcademicYearTerm Then
                                m_AcademicYearTerm_AcademicYearTermLK = LK
                                Exit For
                            End If
                        Next
                    Else
                        For Each LK In Me.AcademicYearTermLK
                            If LK.ID = Me.AcademicYearTerm Then
                                m_AcademicYearTerm_AcademicYearTermLK = LK
                                Exit For
                            End If
                        Next
                    End If
                End If

                Return m_AcademicYearTerm_AcademicYearTermLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAcademicYearTermViewModel)
            m_AcademicYearTerm_AcademicYearTermLK = value
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso
                (Me.AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID OrElse Me.AcademicYearTerm Is Nothing) Then
                Me.AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Dim m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel

    Public ReadOnly Property AcademicYearTerm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.AcademicYearTerm_AcademicYearTermLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearTermDsc Value)"
            Else
                Return Me.AcademicYearTerm_AcademicYearTermLK?.AcademicYearTermDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.AcademicYearTerm_AcademicYearTermDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.AcademicYearTerm_AcademicYearTermLK?.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYearTerm_AcademicYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYearTerm_AcademicYearTermLK?.TermNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AcademicYearTerm_TermNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return LabelDsc
        End Get
    End Property

#End Region
End Class
