' Presents one audition applicant item record to the UI. Each field has three getters: one that
' reads the value through the model held in the base class, one for the label (_Label) and one for
' visibility (_Visible). EnsureItemLoadedAsync fills LKAuditionApplicantItemModel through a proxy
' lookup on its first successful call. Until then, and in design mode, the value getters return
' fixed literal values instead of reading the model. Labels try a per-user description first and
' otherwise use the language table with an English default. Visibility follows the per-field
' setting from UserCodeCheckVisibility, and for nullable, numeric or string fields an unspecified
' setting shows the field only when it holds a value.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKAuditionApplicantItemViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionApplicantItemViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel. The getter returns that base value as this model
    ''' type and the setter writes it back, so both names share one storage and every value getter
    ''' below reads through it.
    ''' </summary>
    Public Property LKAuditionApplicantItemModel() As LKAuditionApplicantItemModel Implements ILKAuditionApplicantItemViewModel.LKAuditionApplicantItemModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKAuditionApplicantItemModel)
            LKBaseModel = value
            ' Only this property's name is raised here. ID, Genre and the other getters that read
            ' through the model get no notification of their own from this setter.
            RaisePropertyChanged("LKAuditionApplicantItemModel")
        End Set
    End Property
    ''' <summary>
    ''' ID
    ''' </summary>
    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' Design mode is tested first, so designer previews never touch the model. A missing
            ' model takes the same branch, so reading ID before EnsureItemLoadedAsync succeeds
            ' returns this fixed parsed Guid rather than dereferencing Nothing.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reached only with a loaded model outside design mode, and returns the record's
                ' own ID unchanged.
                Return LKAuditionApplicantItemModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_Label() As String
        Get
            ' strLabel starts empty. If UserGetLabelDsc reports True, strLabel is returned as it
            ' stands after that call. If it reports False, the language lookup by key
            ' AuditionApplicantItem, with the English text as default, supplies the label. Every
            ' _Label getter below follows this pattern with its own key and default.
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("AuditionApplicantItem", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("AuditionApplicantItem", "Audition Applicant Item")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_Visible() As Boolean
        Get
            ' Hide gives False, and Show gives True. Notspecified also gives True, because this
            ' field has no empty state to test. Any other enum value falls to Case Else and hides
            ' the field.
            Select Case UserCodeCheckVisibility("AuditionApplicantItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' AuditionApplicant
    ''' </summary>
    Public ReadOnly Property AuditionApplicant() As System.Guid Implements ILKAuditionApplicantItemViewModel.AuditionApplicant
        Get
            ' Same rule as ID: a fixed parsed Guid in design mode or before a model is loaded,
            ' otherwise the model's AuditionApplicant value.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemModel.AuditionApplicant
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("AuditionApplicant", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get
            ' Notspecified shows this plain Guid field unconditionally, as
            ' AuditionApplicantItem_Visible does.
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' AuditionItem
    ''' </summary>
    Public ReadOnly Property AuditionItem() As System.Guid Implements ILKAuditionApplicantItemViewModel.AuditionItem
        Get
            ' Returns the model's AuditionItem Guid once a model is present, otherwise the same
            ' fixed parsed Guid as ID.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemModel.AuditionItem
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("AuditionItem", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Visible() As Boolean
        Get
            ' Same mapping as the other plain Guid fields: only Hide and unknown settings hide the
            ' field.
            Select Case UserCodeCheckVisibility("AuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Genre
    ''' </summary>
    Public ReadOnly Property Genre() As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.Genre
        Get
            ' The fallback returns a Guid that has a value. So with no model, or in design mode,
            ' Genre is never Nothing, and Genre_Visible under Notspecified shows the field.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Inside the Else branch the model is already non-null. The HasValue test passes
                ' the model's Genre through only when it is set.
                If (LKAuditionApplicantItemModel IsNot Nothing) Then
                    If (LKAuditionApplicantItemModel.Genre.HasValue) Then
                        Return LKAuditionApplicantItemModel.Genre
                    End If
                End If

                ' Reached when the loaded model's Genre has no value. Returning Nothing here is
                ' what lets Genre_Visible hide an unset Genre.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Genre_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("Genre", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Genre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, visibility follows the data. For example, a loaded model
                    ' with Genre unset makes Genre return Nothing and the field is hidden, while
                    ' any set Guid shows it. Hide and Show override this test either way.
                    If (Genre Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Subject
    ''' </summary>
    Public ReadOnly Property Subject() As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.Subject
        Get
            ' Follows the Genre pattern: a fixed parsed Guid without a model, the model's Subject
            ' when it has one, and Nothing when it is unset.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKAuditionApplicantItemModel IsNot Nothing) Then
                    If (LKAuditionApplicantItemModel.Subject.HasValue) Then
                        Return LKAuditionApplicantItemModel.Subject
                    End If
                End If

                ' An unset Subject on a loaded model comes back as Nothing, which Subject_Visible
                ' treats as empty.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("Subject", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If

            Return strLabel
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
                    ' Same data-driven rule as Genre_Visible, applied to Subject.
                    If (Subject Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ExamBoard
    ''' </summary>
    Public ReadOnly Property ExamBoard() As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.ExamBoard
        Get
            ' Follows the Genre pattern for ExamBoard: a fixed parsed Guid without a model,
            ' otherwise the model's nullable value.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKAuditionApplicantItemModel IsNot Nothing) Then
                    If (LKAuditionApplicantItemModel.ExamBoard.HasValue) Then
                        Return LKAuditionApplicantItemModel.ExamBoard
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("ExamBoard", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ExamBoard is hidden under Notspecified only when a loaded model leaves it
                    ' unset.
                    If (ExamBoard Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ExamBoardGrade
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade() As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.ExamBoardGrade
        Get
            ' Follows the Genre pattern for ExamBoardGrade, including the non-null fallback when
            ' no model is loaded.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKAuditionApplicantItemModel IsNot Nothing) Then
                    If (LKAuditionApplicantItemModel.ExamBoardGrade.HasValue) Then
                        Return LKAuditionApplicantItemModel.ExamBoardGrade
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("ExamBoardGrade", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same data-driven rule as Genre_Visible, applied to ExamBoardGrade.
                    If (ExamBoardGrade Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ExamBoardGradeCurrentEstimate
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate() As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.ExamBoardGradeCurrentEstimate
        Get
            ' Follows the Genre pattern for ExamBoardGradeCurrentEstimate. It is read separately
            ' from ExamBoardGrade, so either can be set while the other is Nothing.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKAuditionApplicantItemModel IsNot Nothing) Then
                    If (LKAuditionApplicantItemModel.ExamBoardGradeCurrentEstimate.HasValue) Then
                        Return LKAuditionApplicantItemModel.ExamBoardGradeCurrentEstimate
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same data-driven rule as Genre_Visible, applied to
                    ' ExamBoardGradeCurrentEstimate.
                    If (ExamBoardGradeCurrentEstimate Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ExamYear
    ''' </summary>
    Public ReadOnly Property ExamYear() As Integer Implements ILKAuditionApplicantItemViewModel.ExamYear
        Get
            ' With no model, or in design mode, ExamYear is 1. Because that is non-zero,
            ' ExamYear_Visible shows the field in that state under Notspecified.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return 1
            Else
                ' Passes the model's Integer through unchanged. No range check is applied here, so
                ' 0 or negative years reach the UI as stored.
                Return LKAuditionApplicantItemModel.ExamYear
            End If
        End Get
    End Property

    Public ReadOnly Property ExamYear_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("ExamYear", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamYear", "Exam Year")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as empty for this Integer field. A loaded model with ExamYear 0
                    ' hides the field under Notspecified, while 2, or the fallback 1, shows it.
                    If (ExamYear = 0) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LearningDuration
    ''' </summary>
    Public ReadOnly Property LearningDuration() As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.LearningDuration
        Get
            ' Follows the Genre pattern for LearningDuration: a fixed parsed Guid without a model,
            ' the model's value when set, Nothing otherwise.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKAuditionApplicantItemModel IsNot Nothing) Then
                    If (LKAuditionApplicantItemModel.LearningDuration.HasValue) Then
                        Return LKAuditionApplicantItemModel.LearningDuration
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property LearningDuration_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("LearningDuration", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property LearningDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same data-driven rule as Genre_Visible, applied to LearningDuration.
                    If (LearningDuration Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CurrentlyLearningAt
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt() As String Implements ILKAuditionApplicantItemViewModel.CurrentlyLearningAt
        Get
            ' Design mode or a missing model yields a fixed non-empty literal, so
            ' CurrentlyLearningAt_Visible shows the field in that state. Otherwise the model's
            ' string is returned as is, including Nothing.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return "(CurrentlyLearningAt Value)"
            Else
                Return LKAuditionApplicantItemModel.CurrentlyLearningAt
            End If
        End Get
    End Property

    Public ReadOnly Property CurrentlyLearningAt_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("CurrentlyLearningAt", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("CurrentlyLearningAt", "Currently Learning At")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CurrentlyLearningAt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentlyLearningAt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "". So both an unset and an
                    ' empty CurrentlyLearningAt hide the field under Notspecified, and any other
                    ' text shows it.
                    If (CurrentlyLearningAt = "") Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CurrentTeacherName
    ''' </summary>
    Public ReadOnly Property CurrentTeacherName() As String Implements ILKAuditionApplicantItemViewModel.CurrentTeacherName
        Get
            ' Same pattern as CurrentlyLearningAt: a fixed non-empty literal without a model,
            ' otherwise the model's string untouched.
            If (Bootstrapper.IsDesignMode OrElse LKAuditionApplicantItemModel Is Nothing) Then
                Return "(CurrentTeacherName Value)"
            Else
                Return LKAuditionApplicantItemModel.CurrentTeacherName
            End If
        End Get
    End Property

    Public ReadOnly Property CurrentTeacherName_Label() As String
        Get
            Dim strLabel As String = ""

            If (Not UserGetLabelDsc("CurrentTeacherName", strLabel)) Then
                strLabel = XperiosLanguage.GetLanguageString("CurrentTeacherName", "Current Teacher Name")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CurrentTeacherName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with CurrentlyLearningAt, Nothing and "" both count as empty here, so a
                    ' teacher name is shown under Notspecified only when it has text.
                    If (CurrentTeacherName = "") Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' Delegates to the base class's GetDisplayName, so this type adds no display text of
            ' its own.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the model at most once. When a model is already present, it returns a new
    ''' ServerReplyContext without calling the server, even if that model's ID differs from the
    ''' argument. Inside this method the ID parameter shadows the ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        If (LKAuditionApplicantItemModel Is Nothing) Then

            ' A new proxy instance is created for each lookup and awaited. The reply carries both
            ' a Success flag and the model found for the given ID.
            Dim objReply As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKAuditionApplicantItemModel) = Await (New Tortenix.Xperios.DataProxy.AuditionApplicantItemProxy).AuditionApplicantItemLookupItemAsync(ID)

            ' On failure the reply is converted and returned before any assignment. The model
            ' therefore stays Nothing, and a later call will attempt the lookup again.
            If (objReply.Success = False) Then Return objReply.ToServerReplyContext()

            ' Assigning through the property raises the LKAuditionApplicantItemModel change
            ' notification. From here on the value getters read this model instead of their fixed
            ' fallbacks.
            LKAuditionApplicantItemModel = objReply.Model

        End If

        ' Callers receive a new ServerReplyContext both when the model was already loaded and when
        ' it has just been loaded. Only the failure path returns the server's own reply.
        Return New ServerReplyContext
    End Function

End Class
