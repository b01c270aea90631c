' Wraps one exam-session-grade lookup model so a view can bind to it. For each field it exposes
' the value, a caption, a visibility flag and, for money fields, a formatted string. Every value
' getter reads through the model held in the base class. At design time, or while no model is set,
' each getter returns a fixed placeholder instead, so bindings never dereference a missing model.
' Captions, formatting and visibility are first offered to per-user hooks, and built-in defaults
' apply only when a hook supplies nothing. The model arrives through the property setter or from
' EnsureItemLoadedAsync, which fetches it once; the other getters read whatever model is current
' when they run.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKExamSessionGradeViewModel
    Inherits LKBaseViewModel
    Implements ILKExamSessionGradeViewModel

#Region "Constructor"
    Public Sub New()
        ' None provided
    End Sub
#End Region

#Region "LKExamSessionGradeModel View Model Properties"

    ''' <summary>
    ''' Reads and writes the base class's LKBaseModel, so the typed model and the base model are the
    ''' same object, cast back to LKExamSessionGradeModel on read.
    ''' </summary>
    Public Property LKExamSessionGradeModel As LKExamSessionGradeModel Implements ILKExamSessionGradeViewModel.LKExamSessionGradeModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKExamSessionGradeModel)
            LKBaseModel = value

            ' Only this property's name is raised, so getters derived from the model such as Cost
            ' or ExamBoardName get no change notice of their own from this setter.
            RaisePropertyChanged("LKExamSessionGradeModel")
        End Set
    End Property

    Public Overloads Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or with no model loaded, ID is a fixed placeholder Guid. Every Guid
            ' getter below follows the same pattern.
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionGradeModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionGrade_Label() As String
        Get
            Dim strLabel As String = ""

            ' UserGetLabelDsc fills strLabel by reference and returns True when it supplies a
            ' caption. Otherwise the language lookup runs with the field key and an English
            ' default, a pattern every _Label property repeats.
            If Not UserGetLabelDsc("ExamSessionGrade", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified is the per-field default, which
            ' is True here but depends on the value for Cost, AccompanistCost and the two strings.
            Select Case UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            ' Reached only for an enum value none of the cases match, which hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamSession() As Guid Implements ILKExamSessionGradeViewModel.ExamSession
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionGradeModel.ExamSession
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ExamSession", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade() As Guid Implements ILKExamSessionGradeViewModel.ExamBoardGrade
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamSessionGradeModel.ExamBoardGrade
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ExamBoardGrade", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The design-time value is 1 rather than 0, so Cost_Visible's default case shows the field in
    ''' the designer.
    ''' </summary>
    Public ReadOnly Property Cost() As Decimal Implements ILKExamSessionGradeViewModel.Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                Return 1
            Else
                Return LKExamSessionGradeModel.Cost
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim strValue As String = ""

            ' A per-user formatter gets the first chance, and the currency fallback below applies
            ' only when it returns False.
            If Not UserGetFormattedValue("Cost", strValue) Then
                ' "{0:c}" uses the current culture's currency format; for example, 12.5 under
                ' en-GB becomes "£12.50".
                strValue = String.Format("{0:c}", Cost)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Cost_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("Cost", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user setting, a zero cost hides the field, so 0 hides it while 12.5 or
                ' the design placeholder 1 shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return Cost <> 0
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist() As Boolean Implements ILKExamSessionGradeViewModel.OfferAccompanist
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                ' False both at design time and with no model, so a missing row reads as not
                ' offering an accompanist.
                Return False
            Else
                Return LKExamSessionGradeModel.OfferAccompanist
            End If
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("OfferAccompanist", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property AccompanistCost() As Decimal Implements ILKExamSessionGradeViewModel.AccompanistCost
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                ' Returns 1 for the same reason as Cost, keeping the field visible in the
                ' designer.
                Return 1
            Else
                Return LKExamSessionGradeModel.AccompanistCost
            End If
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_Formatted() As String
        Get
            Dim strValue As String = ""

            If Not UserGetFormattedValue("AccompanistCost", strValue) Then
                ' Same currency fallback as Cost_Formatted, applied to AccompanistCost.
                strValue = String.Format("{0:c}", AccompanistCost)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("AccompanistCost", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A zero accompanist cost hides the field unless a user setting says Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return AccompanistCost <> 0
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeDsc() As String Implements ILKExamSessionGradeViewModel.ExamBoardGradeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                ' The non-empty placeholder keeps ExamBoardGradeDsc_Visible true in the designer.
                Return "(ExamBoardGradeDsc Value)"
            Else
                Return LKExamSessionGradeModel.ExamBoardGradeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeDsc_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ExamBoardGradeDsc", strLabel) Then
                ' The default caption is the same text as ExamBoardGrade's, so both read alike
                ' unless a user hook gives them different labels.
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Visual Basic's string <> treats Nothing as "", so both a missing and an empty
                ' description hide the field by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return ExamBoardGradeDsc <> ""
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoardName() As String Implements ILKExamSessionGradeViewModel.ExamBoardName
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamSessionGradeModel Is Nothing Then
                Return "(ExamBoardName Value)"
            Else
                Return LKExamSessionGradeModel.ExamBoardName
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Label() As String
        Get
            Dim strLabel As String = ""

            If Not UserGetLabelDsc("ExamBoardName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As with the description, a Nothing or empty board name hides the field when no
                ' user setting applies.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return ExamBoardName <> ""
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Interface Method Override Support"
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Delegates to the base class's GetDisplayName.
            Return GetDisplayName()
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The lookup runs only when no model is held, so the ID argument is ignored once a model
        ' is loaded and repeat calls cost nothing.
        If LKExamSessionGradeModel Is Nothing Then
            ' A fresh proxy is created for each fetch.
            Dim objReply As ServerLKModelReplyContext(Of LKExamSessionGradeModel) = Await (New ExamSessionGradeProxy).ExamSessionGradeLookupItemAsync(ID)
            ' On failure the proxy reply is converted and returned, and the model stays Nothing,
            ' so a later call will try the fetch again.
            If Not objReply.Success Then Return objReply.ToServerReplyContext
            LKExamSessionGradeModel = objReply.Model
        End If

        ' An already-loaded model and a successful fetch both return a new ServerReplyContext, so
        ' callers cannot tell the two cases apart from the reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' A grade lookup holds no lookups beyond its own row, so this waits for that row's model
    ''' (fetched only when none is held yet).
    ''' </summary>
    Public Async Function EnsureAllLookupsLoadedAsync() As Task
        ' The reply is awaited but not passed on; after a failed load LKExamSessionGradeModel is
        ' still Nothing, which callers can test.
        Await EnsureItemLoadedAsync(ID)
    End Function
#End Region

End Class
