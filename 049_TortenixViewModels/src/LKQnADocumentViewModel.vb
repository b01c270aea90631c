''' <summary>
''' Wraps one LKQnADocumentModel for lookup display and exposes each of its fields as a read-only
''' value. Each value comes with _Label and _Visible companions, and the two byte fields also get
''' _Formatted text. Every value getter checks Bootstrapper.isDesignMode first and then whether the
''' model is Nothing, returning a fixed default in either case, so bindings can read values before a
''' model is assigned. Labels, visibility and formatting each ask a base-class hook
''' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) first, and fall back to
''' built-in logic only when the hook declines. The model is set either directly, as the
''' collection's loader does, or by awaiting GetItem.
''' </summary>
Public Class LKQnADocumentViewModel
    Inherits Core.ViewModels.LKBaseViewModel
    Implements ILKQnADocumentViewModel

    ''' <summary>
    ''' Backing data for every value property; it may stay Nothing until it is assigned or GetItem
    ''' succeeds, and the getters allow for that.
    ''' </summary>
    Public Property LKQnADocumentModel As Models.LKQnADocumentModel Implements ILKQnADocumentViewModel.LKQnADocumentModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the model so the designer never reads model data; both
            ' branches return the same fixed Guid.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKQnADocumentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKQnADocumentModel.ID
        End Get
    End Property

    Public ReadOnly Property QnADocument_Label As String
        Get
            Dim strLabel As String = ""
            ' When UserGetLabelDsc returns True, its label in strLabel is used; only on False is
            ' the language lookup called with the field key and a fallback text, and every _Label
            ' property below repeats this pattern.
            If Not UserGetLabelDsc("QnADocument", strLabel) Then
                strLabel = Language.GetLanguageString("QnADocument", "Qn ADocument")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property QnADocument_Visible As Boolean
        Get
            ' Hidden and any unlisted enum value give False; there is no matching value property
            ' to test, so IfNotNullOrEmpty is treated like Visible.
            Dim checkVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("QnADocument")
            Select Case checkVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotNullOrEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QnADocumentDsc As String Implements ILKQnADocumentViewModel.QnADocumentDsc
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(QnADocumentDsc Value)"
            If LKQnADocumentModel Is Nothing Then Return "(QnADocumentDsc Value)"
            Return LKQnADocumentModel.QnADocumentDsc
        End Get
    End Property

    Public ReadOnly Property QnADocumentDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("QnADocumentDsc", strLabel) Then
                strLabel = Language.GetLanguageString("QnADocumentDsc", "QnA Document")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property QnADocumentDsc_Visible As Boolean
        Get
            Dim checkVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("QnADocumentDsc")
            Select Case checkVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotNullOrEmpty
                    ' IfNotNullOrEmpty is the only mode that depends on data; in VB a Nothing
                    ' string also equals "", so a missing description hides the field too.
                    If QnADocumentDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QnADocumentType As Byte Implements ILKQnADocumentViewModel.QnADocumentType
        Get
            ' Without a model the type defaults to the Document member, returned as a Byte like
            ' the model's own value.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return TortenixEnums.QnADocumentTypeEnum.Document
            If LKQnADocumentModel Is Nothing Then Return TortenixEnums.QnADocumentTypeEnum.Document
            Return LKQnADocumentModel.QnADocumentType
        End Get
    End Property

    Public ReadOnly Property QnADocumentType_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' Unless the hook supplies text, the two known enum members map to fixed English text
            ' and any other byte gives an empty string.
            If Not UserGetFormattedValue("QnADocumentType", strFormatted) Then
                Select Case QnADocumentType
                    Case TortenixEnums.QnADocumentTypeEnum.Document
                        strFormatted = "Document"
                    Case TortenixEnums.QnADocumentTypeEnum.SetOfAnswers
                        strFormatted = "Set of Answers"
                    Case Else
                        strFormatted = ""
                End Select
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property QnADocumentType_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("QnADocumentType", strLabel) Then
                strLabel = Language.GetLanguageString("QnADocumentType", "Qn ADocument Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property QnADocumentType_Visible As Boolean
        Get
            Dim checkVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("QnADocumentType")
            Select Case checkVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotNullOrEmpty
                    ' A Byte can never be null or empty, so IfNotNullOrEmpty counts as visible
                    ' here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QnADocumentFileName As String Implements ILKQnADocumentViewModel.QnADocumentFileName
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(QnADocumentFileName Value)"
            If LKQnADocumentModel Is Nothing Then Return "(QnADocumentFileName Value)"
            Return LKQnADocumentModel.QnADocumentFileName
        End Get
    End Property

    Public ReadOnly Property QnADocumentFileName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("QnADocumentFileName", strLabel) Then
                strLabel = Language.GetLanguageString("QnADocumentFileName", "Qn ADocument File Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property QnADocumentFileName_Visible As Boolean
        Get
            Dim checkVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("QnADocumentFileName")
            Select Case checkVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotNullOrEmpty
                    ' As with the description, a file name that is "" or Nothing hides the field
                    ' under IfNotNullOrEmpty.
                    If QnADocumentFileName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QnADocumentAudience As Byte Implements ILKQnADocumentViewModel.QnADocumentAudience
        Get
            ' Without a model the audience defaults to the Parent member.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return TortenixEnums.QnADocumentAudienceEnum.Parent
            If LKQnADocumentModel Is Nothing Then Return TortenixEnums.QnADocumentAudienceEnum.Parent
            Return LKQnADocumentModel.QnADocumentAudience
        End Get
    End Property

    Public ReadOnly Property QnADocumentAudience_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("QnADocumentAudience", strFormatted) Then
                ' The audience is read as bit flags: each enum member is ANDed in, and a nonzero
                ' result counts as True. Names are appended in a fixed order (Parent, Teacher,
                ' User, Pupil), so if the Teacher and Pupil bits are set the result is "Teacher Or
                ' Pupil", and if no bits match it is an empty string.
                If (QnADocumentAudience And TortenixEnums.QnADocumentAudienceEnum.Parent) Then
                    ' The separator is added only after an earlier name, so the text never starts
                    ' with " Or ".
                    If strFormatted <> "" Then strFormatted &= " Or "
                    strFormatted &= "Parent"
                End If
                If (QnADocumentAudience And TortenixEnums.QnADocumentAudienceEnum.Teacher) Then
                    If strFormatted <> "" Then strFormatted &= " Or "
                    strFormatted &= "Teacher"
                End If
                If (QnADocumentAudience And TortenixEnums.QnADocumentAudienceEnum.User) Then
                    If strFormatted <> "" Then strFormatted &= " Or "
                    strFormatted &= "User"
                End If
                If (QnADocumentAudience And TortenixEnums.QnADocumentAudienceEnum.Pupil) Then
                    If strFormatted <> "" Then strFormatted &= " Or "
                    strFormatted &= "Pupil"
                End If
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property QnADocumentAudience_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("QnADocumentAudience", strLabel) Then
                strLabel = Language.GetLanguageString("QnADocumentAudience", "QnA Document Audience")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property QnADocumentAudience_Visible As Boolean
        Get
            Dim checkVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("QnADocumentAudience")
            Select Case checkVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotNullOrEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This overrides the base Archive so that the base class and the collection's archive filters
    ''' see the model's flag; it is False when there is no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            If LKQnADocumentModel Is Nothing Then Return False
            Return LKQnADocumentModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Archive", strLabel) Then
                strLabel = Language.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim checkVisible As Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
            Select Case checkVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotNullOrEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Fallback chain: the hook's abbreviation, otherwise one derived from DisplayName,
            ' which may itself come from the description.
            Dim ReturnAbbr As String = GetAbbrv()
            If ReturnAbbr = "" Then ReturnAbbr = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return ReturnAbbr
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' When GetDisplayName gives an empty string the description becomes the display name,
            ' and that also feeds AbbrvDsc.
            Dim GetDN As String = GetDisplayName()
            If GetDN = "" Then GetDN = QnADocumentDsc
            Return GetDN
        End Get
    End Property

    ''' <summary>
    ''' Loads a single model by ID through QnADocumentProxy and, only on success, replaces
    ''' LKQnADocumentModel so every getter reflects the new data.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim Proxy As New DataProxy.QnADocumentProxy
        Dim R As Models.ServerLKModelReplyContext(Of Models.LKQnADocumentModel) = Await Proxy.QnADocumentLookupItemAsync(ID, False)
        ' On failure the current model is left unchanged and the proxy reply is converted and
        ' returned to the caller.
        If Not R.Success Then Return R.ToServerReplyContext

        Me.LKQnADocumentModel = R.Model

        ' Success is reported with a newly constructed context, not the proxy's reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function

End Class
