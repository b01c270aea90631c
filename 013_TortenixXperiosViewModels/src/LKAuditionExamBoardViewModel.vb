' A view model that wraps one audition-to-exam-board link model and exposes its ID, Audition and
' ExamBoard Guids, plus a label and a visibility flag for each field. The model is kept in the
' base class's LKBaseModel slot. Any Guid read returns the all-zero Guid while in design mode or
' while no model is set. EnsureItemLoadedAsync fills that slot through the proxy on first use.
' Assigning the model raises a change notification so bindings can pick it up.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKAuditionExamBoardViewModel
	Inherits LKBaseViewModel
	Implements ILKAuditionExamBoardViewModel

    Public Property LKAuditionExamBoardModel As LKAuditionExamBoardModel Implements ILKAuditionExamBoardViewModel.LKAuditionExamBoardModel
        Get
            ' The value is stored in the base class's LKBaseModel, so this property and any
            ' base-class code that uses LKBaseModel share one model instance.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKAuditionExamBoardModel)
            MyBase.LKBaseModel = value
            ' Only this property's name is raised here.
            RaisePropertyChanged(NameOf(LKAuditionExamBoardModel))
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionExamBoardModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKAuditionExamBoardModel.ID
        End Get
    End Property


    Public ReadOnly Property AuditionExamBoard_Label As String
        Get
            Dim res_ As String = ""
            ' UserGetLabelDsc fills res_ and returns True when a user-defined label exists.
            ' Otherwise the language lookup is used, with the English text as its default, so the
            ' label is never left blank by this branch.
            If UserGetLabelDsc("AuditionExamBoard", res_) = False Then
                Return XperiosLanguage.GetLanguageString("AuditionExamBoard", "Audition Exam Board")
            End If
            Return res_
        End Get
    End Property

    Public ReadOnly Property AuditionExamBoard_Visible As Boolean
        Get
            ' Both Show and Notspecified make the field visible, so fields without a user setting
            ' stay shown. Any other enum value falls through to the final Return False.
            Select Case UserCodeCheckVisibility("AuditionExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' uuid1 #current_value# @LKAuditionModel.ReadOnly
    ''' </summary>
    Public ReadOnly Property Audition() As Guid Implements ILKAuditionExamBoardViewModel.Audition
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionExamBoardModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKAuditionExamBoardModel.Audition
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim res_ As String = ""
            If UserGetLabelDsc("Audition", res_) = False Then
                Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return res_
        End Get
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' uuid1 #current_value# @LKExamBoardModel.ReadOnly
    ''' </summary>
    Public ReadOnly Property ExamBoard() As Guid Implements ILKAuditionExamBoardViewModel.ExamBoard
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionExamBoardModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKAuditionExamBoardModel.ExamBoard
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim res_ As String = ""
            If UserGetLabelDsc("ExamBoard", res_) = False Then
                Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return res_
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' The ID parameter shadows the ID property and is used only for the lookup. If a model is
    ''' already set, nothing is fetched, even when its ID differs. For example, with model A loaded,
    ''' a call with B's ID returns at once and A stays.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKAuditionExamBoardModel IsNot Nothing Then Return New ServerReplyContext()

        Dim svrResp = Await New AuditionExamBoardProxy().AuditionExamBoardLookupItemAsync(ID)
        ' On failure the model stays Nothing, so a later call tries the lookup again.
        If svrResp.Success = False Then
            Return svrResp.ToServerReplyContext()
        End If
        ' Assigning through the property, not the base field, raises the change notification.
        Me.LKAuditionExamBoardModel = svrResp.Model

        ' The same new reply context is returned here as when the model was already present.
        Return New ServerReplyContext()
    End Function
End Class
