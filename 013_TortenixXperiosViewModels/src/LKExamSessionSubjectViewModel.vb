' A view model that exposes one exam-session/subject link record to the UI, holding the model in
' the base class's model slot. The three Guid properties read from that model, but give the empty
' Guid in design mode or before a model is set. Each field has a label property and a visibility
' property, which consult user settings first. EnsureItemLoadedAsync fills the model from the data
' proxy when none is held yet, so the Guid properties return real values only after it succeeds or
' after the model is assigned directly.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKExamSessionSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKExamSessionSubjectViewModel

#Region "Underliggende model"

    ''' <summary>
    ''' The getter and setter use MyBase.LKBaseModel, so base-class members see the same object. The
    ''' setter raises a change notice only for this property name, not for ID, ExamSession or
    ''' Subject.
    ''' </summary>
    Public Property LKExamSessionSubjectModel() As LKExamSessionSubjectModel Implements ILKExamSessionSubjectViewModel.LKExamSessionSubjectModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(ByVal value As LKExamSessionSubjectModel)
            MyBase.LKBaseModel = value
            Me.RaisePropertyChanged("LKExamSessionSubjectModel")

        End Set
    End Property

#End Region

#Region "Egenskaber"

    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' The empty-Guid fallback here, and in ExamSession and Subject, avoids a null
            ' dereference both in the designer and before loading.
            If Bootstrapper.IsDesignMode OrElse LKExamSessionSubjectModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKExamSessionSubjectModel.ID
        End Get
    End Property

    Public ReadOnly Property ExamSessionSubject_Label() As String
        Get
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, result keeps the label it wrote. Otherwise the
            ' language lookup runs with the key and an English default text.
            If UserGetLabelDsc("ExamSessionSubject", result) = False Then
                result = XperiosLanguage.GetLanguageString("ExamSessionSubject", "Exam Session Subject")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSessionSubject_Visible() As Boolean
        Get
            ' Both Show and Notspecified make the field visible, so a field with no user setting
            ' is shown.
            Select Case UserCodeCheckVisibility("ExamSessionSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any enum value not matched above hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamSession() As System.Guid Implements ILKExamSessionSubjectViewModel.ExamSession
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionSubjectModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKExamSessionSubjectModel.ExamSession
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ExamSession", result) = False Then
                result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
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

    Public ReadOnly Property Subject() As System.Guid Implements ILKExamSessionSubjectViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionSubjectModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKExamSessionSubjectModel.Subject
        End Get
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Subject", result) = False Then
                result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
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
    ''' The text comes entirely from GetDisplayName; this property adds nothing of its own.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Return Me.GetDisplayName
        End Get
    End Property


    'END PROPERTIES ----------------------------------------------------

#End Region

#Region "Methods"

    ''' <summary>
    ''' The parameter ID shadows the ID property inside this method. The method returns a
    ''' ServerReplyContext and does not throw on a failed lookup.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        ' If a model is already held, no lookup is made and success is returned, whatever ID is
        ' passed.
        If (Me.LKExamSessionSubjectModel Is Nothing) Then

            Dim prx As New DataProxy.ExamSessionSubjectProxy
            Dim m = Await prx.ExamSessionSubjectLookupItemAsync(ID)

            If (m.Success = False) Then
                ' The proxy's failure reply is converted and returned, and the current model stays
                ' Nothing.
                Return m.ToServerReplyContext
            Else
                ' Assigning through the property, not MyBase, also raises the change notice.
                Me.LKExamSessionSubjectModel = m.Model
            End If
        End If
        ' A new default ServerReplyContext signals success for both the already-loaded path and
        ' the freshly-loaded path.
        Return New ServerReplyContext
    End Function

#End Region

End Class
