' Wraps one exam-session-grade lookup model for display, exposing each of its fields as a value, a
' caption (_Label) and a visibility flag (_Visible), plus a text form (_Formatted) for the two
' decimal amounts. Every value getter reads LKExamSessionGradeModel, which GetItem fills from
' ExamSessionGradeProxy. Until that succeeds, or while in design mode, each value getter returns a
' fixed default instead of touching the model. Captions, visibility and formatting first ask a
' base-class user hook under the field's key, such as "Cost", and use built-in behaviour only when
' the hook declines.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKExamSessionGradeViewModel
    Inherits LKBaseViewModel
    Implements ILKExamSessionGradeViewModel

    Public Sub New
        MyBase.New()
    End Sub


    ''' <summary>
    ''' GetItem sets this, and so can outside code; the value getters below read it on every call,
    ''' so replacing it changes every exposed value at once.
    ''' </summary>
    Public Property LKExamSessionGradeModel As LKExamSessionGradeModel Implements ILKExamSessionGradeViewModel.LKExamSessionGradeModel

    'User Props

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' The design-mode test comes first, so a designer surface never reads the model, and a
            ' missing model also yields this fixed Guid instead of a null dereference.
            If isDesignMode OrElse LKExamSessionGradeModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionGradeModel.ID
        End Get
    End Property

    Public ReadOnly Property ExamSessionGrade_Label As String
        Get
            Dim strDsc As String = ""
            ' UserGetLabelDsc supplies strDsc only when it returns True; on False the caption
            ' comes from Language.GetLanguageString, whose second argument is the English default.
            If Not UserGetLabelDsc("ExamSessionGrade", strDsc) Then
                strDsc = Language.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            ' Maps the three-state visibility onto a Boolean: Hidden gives False, while Visible
            ' and ReadOnly both give True, so a read-only field is still shown.
            Select Case UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                ' Any value outside the three named states hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ExamSession As System.Guid Implements ILKExamSessionGradeViewModel.ExamSession
        Get
            If isDesignMode OrElse LKExamSessionGradeModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionGradeModel.ExamSession
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ExamSession", strDsc) Then
                strDsc = Language.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade As System.Guid Implements ILKExamSessionGradeViewModel.ExamBoardGrade
        Get
            If isDesignMode OrElse LKExamSessionGradeModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionGradeModel.ExamBoardGrade
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGrade", strDsc) Then
                strDsc = Language.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Cost As System.Decimal Implements ILKExamSessionGradeViewModel.Cost
        Get
            ' Design mode and a missing model give 1 rather than 0, so the zero rule in
            ' Cost_Visible does not hide a ReadOnly field in that state.
            If isDesignMode OrElse LKExamSessionGradeModel Is Nothing Then Return 1
            Return LKExamSessionGradeModel.Cost
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim strDsc As String = ""
            If Not UserGetFormattedValue("Cost", strDsc) Then
                ' The "c" format uses the current culture's currency pattern; for example, Cost =
                ' 12.5 under an en-GB culture gives "£12.50". A True result from the user hook
                ' replaces this entirely.
                strDsc = Format(Me.Cost, "c")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property Cost_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("Cost", strDsc) Then
                strDsc = Language.GetLanguageString("Cost", "Cost")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    ' Only the cost fields add this rule. A ReadOnly cost of exactly 0 is hidden
                    ' and a ReadOnly 5.00 is shown, while in the Visible state a 0 still shows.
                    If Me.Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist As System.Boolean Implements ILKExamSessionGradeViewModel.OfferAccompanist
        Get
            ' With no model, or in design mode, OfferAccompanist reads as False.
            If isDesignMode OrElse LKExamSessionGradeModel Is Nothing Then Return False
            Return LKExamSessionGradeModel.OfferAccompanist
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("OfferAccompanist", strDsc) Then
                strDsc = Language.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property OfferAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AccompanistCost As System.Decimal Implements ILKExamSessionGradeViewModel.AccompanistCost
        Get
            If isDesignMode OrElse LKExamSessionGradeModel Is Nothing Then Return 1
            Return LKExamSessionGradeModel.AccompanistCost
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_Formatted As String
        Get
            Dim strDsc As String = ""
            If Not UserGetFormattedValue("AccompanistCost", strDsc) Then
                strDsc = Format(Me.AccompanistCost, "c")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property AccompanistCost_Label As String
        Get
            Dim strDsc As String = ""
            If Not UserGetLabelDsc("AccompanistCost", strDsc) Then
                strDsc = Language.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If
            Return strDsc
        End Get
    End Property


    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    ' Applies the same zero rule as Cost_Visible to AccompanistCost.
                    If Me.AccompanistCost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A non-empty result from GetAbbrv wins; otherwise the abbreviation is derived from
            ' DisplayName, which comes solely from GetDisplayName.
            Dim strText As String = GetAbbrv()
            If strText = "" Then strText = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return strText
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strText As String = GetDisplayName()
            Return strText
        End Get
    End Property


    ''' <summary>
    ''' Loads one record by ID and makes it this view model's model; callers should await it before
    ''' reading values, since the getters return their defaults until it succeeds.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim dp As New ExamSessionGradeProxy
        Dim Reply As ServerLKModelReplyContext(Of LKExamSessionGradeModel) = Await dp.ExamSessionGradeLookupItemAsync(ID, False)
        ' On failure the proxy reply is converted and returned, and LKExamSessionGradeModel is
        ' left untouched, so any earlier model stays in place.
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        LKExamSessionGradeModel = Reply.Model
        ' Success is reported with a newly constructed ServerReplyContext, not the proxy's reply.
        Return New ServerReplyContext
    End Function

End Class
