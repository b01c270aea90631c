Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The columns of tblAuditionApplicantItem, the typed ItemModel and ParentCollection, the
''' constructor and the lookup lists that the lookup piece of this class reads.
''' </summary>
Partial Public Class AuditionApplicantItemViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    Private m_ParentCollection As AuditionApplicantItemViewModelCollection

    Public Property ParentCollection As AuditionApplicantItemViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As AuditionApplicantItemViewModelCollection)
            ' The base ParentListCollection follows only a real change of reference.
            If ChangePropertyValue(Of AuditionApplicantItemViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>A typed view over ItemModelBase.</summary>
    Public Shadows Property ItemModel() As AuditionApplicantItemModel
        Get
            Return CType(MyBase.ItemModelBase, AuditionApplicantItemModel)
        End Get
        Set(ByVal value As AuditionApplicantItemModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property LKAuditionApplicantItemViewModel As LKAuditionApplicantItemViewModel
        Get
            Return CType(LKViewModel, LKAuditionApplicantItemViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Property AuditionApplicantItemTimeSlotViewModelCollection As AuditionApplicantItemTimeSlotViewModelCollection

#Region "Constructors"
    ''' <summary>
    ''' ParentCollection is assigned first because its setter also sets ParentListCollection. Only
    ''' attached rows are added to the parent's list.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As AuditionApplicantItemViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "AuditionApplicantItems"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
        AuditionApplicantItemTimeSlotViewModelCollection = New AuditionApplicantItemTimeSlotViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
    End Sub
#End Region

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' A lookup view model with an empty model, so the getters' lookup fallback has an object to
    ''' read.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim x As New LKAuditionApplicantItemViewModel
        x.LKAuditionApplicantItemModel = New LKAuditionApplicantItemModel
        Me.LKViewModel = x
    End Sub

    Public Shared ReadOnly Property AuditionApplicantItemViewModel_DesignMode As AuditionApplicantItemViewModel
        Get
            Dim vm As New AuditionApplicantItemViewModel(New AuditionApplicantItemViewModelCollection(), True)
            vm.ItemModelBase = New AuditionApplicantItemModel()
            Return vm
        End Get
    End Property

    Private m_GenreLK As List(Of LKGenreViewModel)

    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            ' The parent collection's shared list comes first; the item's own list serves a
            ' stand-alone item.
            If ParentCollection IsNot Nothing Then Return ParentCollection.GenreLK Else Return m_GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            If ChangePropertyValue(m_GenreLK, value, "") Then RaisePropertyChanged("GenreLK")
        End Set
    End Property

    Private m_SubjectLK As List(Of LKSubjectViewModel)

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            ' The parent collection's shared list comes first; the item's own list serves a
            ' stand-alone item.
            If ParentCollection IsNot Nothing Then Return ParentCollection.SubjectLK Else Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then RaisePropertyChanged("SubjectLK")
        End Set
    End Property

    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)

    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' The parent collection's shared list comes first; the item's own list serves a
            ' stand-alone item.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardLK Else Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            If ChangePropertyValue(m_ExamBoardLK, value, "") Then RaisePropertyChanged("ExamBoardLK")
        End Set
    End Property

    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            ' The parent collection's shared list comes first; the item's own list serves a
            ' stand-alone item.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardGradeLK Else Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            If ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then RaisePropertyChanged("ExamBoardGradeLK")
        End Set
    End Property

    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)

    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            ' The parent collection's shared list comes first; the item's own list serves a
            ' stand-alone item.
            If ParentCollection IsNot Nothing Then Return ParentCollection.LearningDurationLK Else Return m_LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            If ChangePropertyValue(m_LearningDurationLK, value, "") Then RaisePropertyChanged("LearningDurationLK")
        End Set
    End Property

#Region " Standard Properties for SQL Table  "

    <VSEditor("tblAuditionApplicantItem", "AuditionApplicantItem")>
    Public Property [AuditionApplicantItem]() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.AuditionApplicantItem
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid)("ID")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim OldValue As Guid = Me.ItemModel.AuditionApplicantItem
            If Me.ChangePropertyValue(Me.ItemModel.AuditionApplicantItem, value, "AuditionApplicantItem") Then
                RaisePropertyChanged("AuditionApplicantItem")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("AuditionApplicantItem", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicantItem_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicantItem", sysCol) Then
                sysCol = Me.GetTextString("AuditionApplicantItem", "Audition Applicant Item")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicantItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If AuditionApplicantItem = Guid.Empty Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("AuditionApplicantItem")
            If sysCol = "" Then
                Return "Enter AuditionApplicantItem"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "AuditionApplicant")>
    Public Property [AuditionApplicant]() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.AuditionApplicant
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid)("AuditionApplicant")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim OldValue As Guid = Me.ItemModel.AuditionApplicant
            If Me.ChangePropertyValue(Me.ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
                RaisePropertyChanged("AuditionApplicant")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("AuditionApplicant", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant", sysCol) Then
                sysCol = Me.GetTextString("AuditionApplicant", "Audition Applicant")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If AuditionApplicant = Guid.Empty Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("AuditionApplicant")
            If sysCol = "" Then
                Return "Enter AuditionApplicant"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "AuditionItem")>
    Public Property [AuditionItem]() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.AuditionItem
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid)("AuditionItem")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim OldValue As Guid = Me.ItemModel.AuditionItem
            If Me.ChangePropertyValue(Me.ItemModel.AuditionItem, value, "AuditionItem") Then
                RaisePropertyChanged("AuditionItem")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("AuditionItem", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionItem_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("AuditionItem", sysCol) Then
                sysCol = Me.GetTextString("AuditionItem", "Audition Item")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If AuditionItem = Guid.Empty Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionItem_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("AuditionItem")
            If sysCol = "" Then
                Return "Enter AuditionItem"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "Genre")>
    Public Property [Genre]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Genre
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("Genre")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.Genre
            If Me.ChangePropertyValue(Me.ItemModel.Genre, value, "Genre") Then
                RaisePropertyChanged("Genre")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Genre", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Genre_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Genre", sysCol) Then
                sysCol = Me.GetTextString("Genre", "Genre")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Genre_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Genre Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Genre_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Genre")
            If sysCol = "" Then
                Return "Enter Genre"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "Subject")>
    Public Property [Subject]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Subject
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("Subject")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.Subject
            If Me.ChangePropertyValue(Me.ItemModel.Subject, value, "Subject") Then
                RaisePropertyChanged("Subject")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Subject", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Subject", sysCol) Then
                sysCol = Me.GetTextString("Subject", "Subject")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Subject Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Subject")
            If sysCol = "" Then
                Return "Enter Subject"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "ExamBoard")>
    Public Property [ExamBoard]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamBoard
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("ExamBoard")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.ExamBoard
            If Me.ChangePropertyValue(Me.ItemModel.ExamBoard, value, "ExamBoard") Then
                RaisePropertyChanged("ExamBoard")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamBoard", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoard_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("ExamBoard", sysCol) Then
                sysCol = Me.GetTextString("ExamBoard", "Exam Board")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ExamBoard Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoard_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("ExamBoard")
            If sysCol = "" Then
                Return "Enter ExamBoard"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "ExamBoardGrade")>
    Public Property [ExamBoardGrade]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamBoardGrade
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("ExamBoardGrade")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.ExamBoardGrade
            If Me.ChangePropertyValue(Me.ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamBoardGrade", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("ExamBoardGrade", sysCol) Then
                sysCol = Me.GetTextString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ExamBoardGrade Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("ExamBoardGrade")
            If sysCol = "" Then
                Return "Enter ExamBoardGrade"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "ExamBoardGradeCurrentEstimate")>
    Public Property [ExamBoardGradeCurrentEstimate]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamBoardGradeCurrentEstimate
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("ExamBoardGradeCurrentEstimate")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.ExamBoardGradeCurrentEstimate
            If Me.ChangePropertyValue(Me.ItemModel.ExamBoardGradeCurrentEstimate, value, "ExamBoardGradeCurrentEstimate") Then
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamBoardGradeCurrentEstimate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("ExamBoardGradeCurrentEstimate", sysCol) Then
                sysCol = Me.GetTextString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ExamBoardGradeCurrentEstimate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("ExamBoardGradeCurrentEstimate")
            If sysCol = "" Then
                Return "Enter ExamBoardGradeCurrentEstimate"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "ExamYear")>
    Public Property [ExamYear]() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamYear
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Integer)("ExamYear")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            Dim OldValue As Integer = Me.ItemModel.ExamYear
            If Me.ChangePropertyValue(Me.ItemModel.ExamYear, value, "ExamYear") Then
                RaisePropertyChanged("ExamYear")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamYear", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ExamYear_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("ExamYear", sysCol) Then
                sysCol = Me.GetTextString("ExamYear", "Exam Year")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property ExamYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ExamYear = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamYear_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("ExamYear")
            If sysCol = "" Then
                Return "Enter ExamYear"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "LearningDuration")>
    Public Property [LearningDuration]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.LearningDuration
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("LearningDuration")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.LearningDuration
            If Me.ChangePropertyValue(Me.ItemModel.LearningDuration, value, "LearningDuration") Then
                RaisePropertyChanged("LearningDuration")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("LearningDuration", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LearningDuration_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("LearningDuration", sysCol) Then
                sysCol = Me.GetTextString("LearningDuration", "Learning Duration")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property LearningDuration_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LearningDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If LearningDuration Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LearningDuration_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("LearningDuration")
            If sysCol = "" Then
                Return "Enter LearningDuration"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "CurrentlyLearningAt", MaxLength:=100)>
    Public Property [CurrentlyLearningAt]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CurrentlyLearningAt Value)"
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.CurrentlyLearningAt
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of String)("CurrentlyLearningAt")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim OldValue As String = Me.ItemModel.CurrentlyLearningAt
            If Me.ChangePropertyValue(Me.ItemModel.CurrentlyLearningAt, value, "CurrentlyLearningAt") Then
                RaisePropertyChanged("CurrentlyLearningAt")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("CurrentlyLearningAt", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CurrentlyLearningAt_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("CurrentlyLearningAt", sysCol) Then
                sysCol = Me.GetTextString("CurrentlyLearningAt", "Currently Learning At")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property CurrentlyLearningAt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CurrentlyLearningAt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If CurrentlyLearningAt = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CurrentlyLearningAt_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("CurrentlyLearningAt")
            If sysCol = "" Then
                Return "Enter CurrentlyLearningAt"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicantItem", "CurrentTeacherName", MaxLength:=100)>
    Public Property [CurrentTeacherName]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CurrentTeacherName Value)"
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.CurrentTeacherName
                ElseIf Me.LKAuditionApplicantItemViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantItemViewModel.GetValue(Of String)("CurrentTeacherName")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim OldValue As String = Me.ItemModel.CurrentTeacherName
            If Me.ChangePropertyValue(Me.ItemModel.CurrentTeacherName, value, "CurrentTeacherName") Then
                RaisePropertyChanged("CurrentTeacherName")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("CurrentTeacherName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CurrentTeacherName_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("CurrentTeacherName", sysCol) Then
                sysCol = Me.GetTextString("CurrentTeacherName", "Current Teacher Name")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property CurrentTeacherName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CurrentTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If CurrentTeacherName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CurrentTeacherName_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("CurrentTeacherName")
            If sysCol = "" Then
                Return "Enter CurrentTeacherName"
            End If
            Return sysCol
        End Get
    End Property

#End Region

End Class
