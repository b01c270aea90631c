' Wraps one audition applicant item model for display. Each data field is exposed read-only from
' the wrapped model and has two companions: a _Label property that resolves a caption and a
' _Visible property that turns the per-field visibility setting into a boolean. In design mode, or
' while no model is set, every value property returns a placeholder instead of reading the model,
' so bindings always have something to show. GetItem fetches the record by ID through a data proxy
' and stores the result; until it succeeds, the placeholders are what callers see. For optional
' fields, visibility under InheritParent also depends on whether a value is present.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels
Imports Zendevio.Models
''' <summary>
''' The members marked Implements satisfy ILKAuditionApplicantItemViewModel: the model property and
''' the value properties. The _Label and _Visible members and the ID, AbbrvDsc and DisplayName
''' overrides are not declared against that interface here.
''' </summary>
Public Class LKAuditionApplicantItemViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionApplicantItemViewModel

#Region "Base Properties"


#End Region

#Region "Properties"
    ''' <summary>
    ''' This is the only source of data for the value properties, and it stays Nothing until
    ''' something assigns it, such as GetItem. Any property read before then falls into the
    ''' placeholder branch.
    ''' </summary>
    Public Property LKAuditionApplicantItemModel As LKAuditionApplicantItemModel Implements ILKAuditionApplicantItemViewModel.LKAuditionApplicantItemModel

    ''' <summary>
    ''' Overrides the base ID. It returns a fixed placeholder Guid whenever the design-mode flag is
    ''' set or no model is loaded, so callers cannot tell an unloaded item from a real key by this
    ''' value alone.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' OrElse short-circuits, so in design mode the model is never touched. The second test
            ' keeps a not-yet-loaded view model from throwing a null reference.
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the item field. A user-configured label takes precedence over the localized
    ''' default.
    ''' </summary>
    Public ReadOnly Property AuditionApplicantItem_Label As String
        Get

            Dim dsc As String = ""
            ' If UserGetLabelDsc reports False, the caption comes from Language.GetLanguageString,
            ' keyed by the field name with the English text as its fallback. Otherwise dsc is
            ' returned as it stands after the user lookup call.
            If Not UserGetLabelDsc("AuditionApplicantItem", dsc) Then dsc = Language.GetLanguageString("AuditionApplicantItem", "Audition Applicant Item")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Maps the field's visibility setting to a boolean for binding. The item field is a required
    ''' Guid, so no value check is made here.
    ''' </summary>
    Public ReadOnly Property AuditionApplicantItem_Visible As Boolean
        Get

            ' UserCodeCheckVisibility is asked with the same key string used for the label.
            ' Renaming one key without the other splits label and visibility configuration.
            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicantItem")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                ' For a non-nullable field, inheriting the parent's setting simply means shown.
                Case CheckVisibilityEnum.InheritParent
                    Return True
                ' Any enum value not listed above hides the field, so a new CheckVisibilityEnum
                ' member defaults to hidden until it is handled.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Required link to the applicant; it follows the same placeholder rule as ID.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant As System.Guid Implements ILKAuditionApplicantItemViewModel.AuditionApplicant
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemModel.AuditionApplicant
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label resolution as above, with the key "AuditionApplicant".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuditionApplicant", dsc) Then dsc = Language.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as AuditionApplicantItem_Visible: InheritParent shows the field, because the
    ''' Guid always has a value.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Required link to the audition item, read straight from the model.
    ''' </summary>
    Public ReadOnly Property AuditionItem As System.Guid Implements ILKAuditionApplicantItemViewModel.AuditionItem
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemModel.AuditionItem
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuditionItem", dsc) Then dsc = Language.GetLanguageString("AuditionItem", "Audition Item")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' InheritParent again maps to True, since AuditionItem cannot be missing.
    ''' </summary>
    Public ReadOnly Property AuditionItem_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("AuditionItem")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Optional reference. Note that the design-mode branch returns a non-null placeholder, so in a
    ''' designer the field counts as present.
    ''' </summary>
    Public ReadOnly Property Genre As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.Genre
        Get
            ' Because this branch yields a value, Genre_Visible under InheritParent returns True
            ' in design mode. For example, design mode gives a Guid here, then "Is Nothing" is
            ' False, so the field is shown.
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Both branches give the same result as returning the model's nullable directly: a
                ' value when HasValue is set, Nothing otherwise.
                If LKAuditionApplicantItemModel.Genre.HasValue Then
                    Return LKAuditionApplicantItemModel.Genre
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Genre_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("Genre", dsc) Then dsc = Language.GetLanguageString("Genre", "Genre")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the required fields, InheritParent here depends on whether a genre is set.
    ''' </summary>
    Public ReadOnly Property Genre_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("Genre")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    ' Reads the Genre property, not the model, so the design-mode placeholder
                    ' applies. Example: with a loaded model whose Genre is empty, the property
                    ' returns Nothing and the field is hidden.
                    If Genre Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Optional reference, with the same null-passing and placeholder pattern as Genre.
    ''' </summary>
    Public ReadOnly Property Subject As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.Subject
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantItemModel.Subject.HasValue Then
                    Return LKAuditionApplicantItemModel.Subject
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("Subject", dsc) Then dsc = Language.GetLanguageString("Subject", "Subject")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Subject is shown under InheritParent only when it has a value.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("Subject")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    ' A missing subject hides the row rather than showing an empty reference.
                    If Subject Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Optional exam board reference. Nothing is passed through when the model has none.
    ''' </summary>
    Public ReadOnly Property ExamBoard As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.ExamBoard
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantItemModel.ExamBoard.HasValue Then
                    Return LKAuditionApplicantItemModel.ExamBoard
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamBoard", dsc) Then dsc = Language.GetLanguageString("ExamBoard", "Exam Board")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under InheritParent the exam board row disappears when no board is recorded.
    ''' </summary>
    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoard")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    If ExamBoard Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Optional grade reference. It is read independently of ExamBoard, and nothing here checks
    ''' that the two agree.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.ExamBoardGrade
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantItemModel.ExamBoardGrade.HasValue Then
                    Return LKAuditionApplicantItemModel.ExamBoardGrade
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGrade", dsc) Then dsc = Language.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden under InheritParent when ExamBoardGrade is Nothing, regardless of ExamBoard.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoardGrade")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    If ExamBoardGrade Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Optional estimated-grade reference, following the same pattern as ExamBoardGrade.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.ExamBoardGradeCurrentEstimate
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantItemModel.ExamBoardGradeCurrentEstimate.HasValue Then
                    Return LKAuditionApplicantItemModel.ExamBoardGradeCurrentEstimate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate", dsc) Then dsc = Language.GetLanguageString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The estimate row hides under InheritParent when no estimate is recorded.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    If ExamBoardGradeCurrentEstimate Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A plain Integer, so emptiness is expressed by the number 0 rather than Nothing.
    ''' </summary>
    Public ReadOnly Property ExamYear As Integer Implements ILKAuditionApplicantItemViewModel.ExamYear
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                ' The design-time placeholder is 1, which is nonzero, so ExamYear_Visible shows
                ' the field in a designer.
                Return 1
            Else
                Return LKAuditionApplicantItemModel.ExamYear
            End If
        End Get
    End Property

    Public ReadOnly Property ExamYear_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamYear", dsc) Then dsc = Language.GetLanguageString("ExamYear", "Exam Year")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The visibility check for ExamYear uses a numeric test instead of a null test.
    ''' </summary>
    Public ReadOnly Property ExamYear_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("ExamYear")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    ' Example: a loaded model with ExamYear 0 is hidden under InheritParent, while
                    ' ExamYear 2 or the design placeholder 1 is shown.
                    If ExamYear = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Optional duration reference. Nothing flows through when the model has no value.
    ''' </summary>
    Public ReadOnly Property LearningDuration As System.Nullable(Of System.Guid) Implements ILKAuditionApplicantItemViewModel.LearningDuration
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantItemModel.LearningDuration.HasValue Then
                    Return LKAuditionApplicantItemModel.LearningDuration
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property LearningDuration_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("LearningDuration", dsc) Then dsc = Language.GetLanguageString("LearningDuration", "Learning Duration")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under InheritParent the duration row appears only when a duration is set.
    ''' </summary>
    Public ReadOnly Property LearningDuration_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("LearningDuration")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    If LearningDuration Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Free-text field. In design mode it shows a descriptive placeholder rather than blank text.
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt As String Implements ILKAuditionApplicantItemViewModel.CurrentlyLearningAt
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                ' The non-empty placeholder keeps CurrentlyLearningAt_Visible True in a designer
                ' under InheritParent.
                Return "(CurrentlyLearningAt Value)"
            Else
                Return LKAuditionApplicantItemModel.CurrentlyLearningAt
            End If
        End Get
    End Property

    Public ReadOnly Property CurrentlyLearningAt_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("CurrentlyLearningAt", dsc) Then dsc = Language.GetLanguageString("CurrentlyLearningAt", "Currently Learning At")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' For strings, "present" means non-empty text.
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("CurrentlyLearningAt")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    ' In Visual Basic, = "" is also True for Nothing, so both a null and an empty
                    ' string hide the field under InheritParent.
                    If CurrentlyLearningAt = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Free-text teacher name, with a design-time placeholder like CurrentlyLearningAt.
    ''' </summary>
    Public ReadOnly Property CurrentTeacherName As String Implements ILKAuditionApplicantItemViewModel.CurrentTeacherName
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemModel Is Nothing Then
                Return "(CurrentTeacherName Value)"
            Else
                Return LKAuditionApplicantItemModel.CurrentTeacherName
            End If
        End Get
    End Property

    Public ReadOnly Property CurrentTeacherName_Label As String
        Get

            Dim dsc As String = ""
            If Not UserGetLabelDsc("CurrentTeacherName", dsc) Then dsc = Language.GetLanguageString("CurrentTeacherName", "Current Teacher Name")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property CurrentTeacherName_Visible As Boolean
        Get

            Dim visible As CheckVisibilityEnum = UserCodeCheckVisibility("CurrentTeacherName")
            Select Case visible
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.InheritParent
                    ' Nothing or empty text hides the teacher name under InheritParent, following
                    ' the same string rule as CurrentlyLearningAt.
                    If CurrentTeacherName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Short form of the item's description. A value from GetAbbrv wins; otherwise the abbreviation
    ''' is derived from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim abbrv As String = GetAbbrv()
            ' Only an empty result from GetAbbrv triggers the fallback, and the fallback goes
            ' through GetDisplayName via DisplayName.
            If abbrv = "" Then
                abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return abbrv
        End Get
    End Property

    ''' <summary>
    ''' Delegates entirely to GetDisplayName, so AbbrvDsc and DisplayName share one source for the
    ''' description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region "Commands"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Loads the record with the given ID into LKAuditionApplicantItemModel. Callers should inspect
    ''' the returned context, because a failed lookup does not throw here.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        Dim p = New DataProxy.AuditionApplicantItemProxy()
        ' A new proxy is created on every call, and the lookup is awaited, so the model is
        ' assigned only after the server replies.
        Dim res = Await p.AuditionApplicantItemLookupItemAsync(ID, False)
        ' On failure, the proxy's own result is converted and returned, and the previously loaded
        ' model, if any, is left in place.
        If Not res.Success Then Return res.ToServerReplyContext

        ' On success, the returned model replaces the old one, and every value property reads from
        ' it from then on.
        LKAuditionApplicantItemModel = res.Model
        ' Success is signalled by a freshly constructed ServerReplyContext, unlike the failure
        ' path, which carries the proxy's result.
        Return New ServerReplyContext
    End Function

#End Region

End Class
