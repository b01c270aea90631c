' Wraps one group evidence record for binding, with each value property reading through to the
' model held in the base class's LKBaseModel. In design mode, or when no model is set, each value
' property returns a fixed literal instead of reading the model. Every value has a _Label
' property, taken from UserGetLabelDsc or else from XperiosLanguage with an English default. It
' also has a _Visible property driven by UserCodeCheckVisibility. EnsureItemLoadedAsync fills the
' model from GroupEvidenceProxy only while it is still empty, and assigning the model raises
' PropertyChanged so bound views can re-read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class LKGroupEvidenceViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupEvidenceViewModel

    ''' <summary>
    ''' Typed view of the base LKBaseModel: the getter casts with CType, so a base model of another
    ''' type throws InvalidCastException, while Nothing passes through as Nothing.
    ''' </summary>
    Public Property LKGroupEvidenceModel As LKGroupEvidenceModel Implements ILKGroupEvidenceViewModel.LKGroupEvidenceModel
        Get
            Return CType(Me.LKBaseModel, LKGroupEvidenceModel)
        End Get
        Set(ByVal value As LKGroupEvidenceModel)

            Me.LKBaseModel = value
            ' Only this property's name is raised here; ID, the values and their _Visible flags
            ' get no separate notification from this setter.
            RaisePropertyChanged("LKGroupEvidenceModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or without a model, this returns the parsed constant instead of
            ' touching the model, so designers and unloaded items never dereference Nothing.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKGroupEvidenceModel.ID
        End Get
    End Property

    Public ReadOnly Property GroupEvidence_Label() As String
        Get
            Dim _returnString As String = ""
            ' The label comes back through _returnString when UserGetLabelDsc returns True; only
            ' on False does the language lookup run, with the English text as its fallback
            ' argument.
            If UserGetLabelDsc("GroupEvidence", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("GroupEvidence", "Group Evidence")
            Return _returnString
        End Get
    End Property
    Public ReadOnly Property GroupEvidence_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True, Notspecified shows this field unconditionally,
            ' and any other enum value hides it.
            Select Case UserCodeCheckVisibility("GroupEvidence")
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

    Public ReadOnly Property GroupMemberID() As Guid Implements ILKGroupEvidenceViewModel.GroupMemberID
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKGroupEvidenceModel.GroupMemberID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Label() As String
        Get
            Dim _returnString As String = ""
            If UserGetLabelDsc("GroupMemberID", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            Return _returnString
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Visible() As Boolean
        Get
            ' Same mapping as GroupEvidence_Visible: an unspecified setting shows the ID whatever
            ' its value.
            Select Case UserCodeCheckVisibility("GroupMemberID")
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

    Public ReadOnly Property GroupEvidenceDsc() As String Implements ILKGroupEvidenceViewModel.GroupEvidenceDsc
        Get
            ' The literal text returned in design mode or without a model is non-empty, so
            ' GroupEvidenceDsc_Visible treats the designer preview as filled and shows it.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return "(GroupEvidenceDsc Value)"
            Return Me.LKGroupEvidenceModel.GroupEvidenceDsc
        End Get
    End Property

    Public ReadOnly Property GroupEvidenceDsc_Label() As String
        Get
            Dim _returnString As String = ""
            ' Uses its own key but the same English default as GroupEvidence_Label, so both read
            ' "Group Evidence" unless one of them is overridden.
            If UserGetLabelDsc("GroupEvidenceDsc", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("GroupEvidenceDsc", "Group Evidence")
            Return _returnString
        End Get
    End Property

    Public ReadOnly Property GroupEvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the field hides itself when the description is
                    ' empty; a Nothing description also counts, since VB's = compares Nothing
                    ' equal to "". For example, a model whose GroupEvidenceDsc is "" gives False,
                    ' while any text gives True.
                    If Me.GroupEvidenceDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType() As String Implements ILKGroupEvidenceViewModel.MediaType
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return "(MediaType Value)"
            Return Me.LKGroupEvidenceModel.MediaType
        End Get
    End Property

    Public ReadOnly Property MediaType_Label() As String
        Get
            Dim _returnString As String = ""
            If UserGetLabelDsc("MediaType", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            Return _returnString
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the description, an empty or Nothing media type hides the field when
                    ' visibility is unspecified.
                    If Me.MediaType = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FileExtension() As String Implements ILKGroupEvidenceViewModel.FileExtension
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return "(FileExtension Value)"
            Return Me.LKGroupEvidenceModel.FileExtension
        End Get
    End Property

    Public ReadOnly Property FileExtension_Label() As String
        Get
            Dim _returnString As String = ""
            If UserGetLabelDsc("FileExtension", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            Return _returnString
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing extension hides the field under Notspecified.
                    If Me.FileExtension = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkURL() As String Implements ILKGroupEvidenceViewModel.LinkURL
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return "(LinkURL Value)"
            Return Me.LKGroupEvidenceModel.LinkURL
        End Get
    End Property

    Public ReadOnly Property LinkURL_Label() As String
        Get
            Dim _returnString As String = ""
            If UserGetLabelDsc("LinkURL", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            Return _returnString
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing link hides the field under Notspecified.
                    If Me.LinkURL = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided() As Date Implements ILKGroupEvidenceViewModel.DateEvidenceProvided
        Get
            ' CDate parses this text by the current culture's rules, and the result differs from
            ' Date.MinValue, so design-time previews keep DateEvidenceProvided visible.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKGroupEvidenceModel Is Nothing Then Return CDate("01-Jan-2000")
            Return Me.LKGroupEvidenceModel.DateEvidenceProvided
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Formatted() As String
        Get
            Dim _returnString As String = ""
            ' Without a user-supplied format, the date renders as a two-digit day, the UI
            ' culture's abbreviated month name and a two-digit year, joined by dashes. The
            ' formatting culture is CurrentUICulture, not CurrentCulture.
            If UserGetFormattedValue("DateEvidenceProvided", _returnString) = False Then _returnString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateEvidenceProvided)
            Return _returnString
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label() As String
        Get
            Dim _returnString As String = ""
            If UserGetLabelDsc("DateEvidenceProvided", _returnString) = False Then _returnString = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            Return _returnString
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Date.MinValue, the default of an unassigned Date, counts as no value and
                    ' hides the field when visibility is unspecified.
                    If Me.DateEvidenceProvided = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the model by ID only when none is held yet. When a model already exists, the ID
    ''' argument is not compared with it, and a new ServerReplyContext is returned as it stands.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        '
        ' Get Model as part of view model
        '
        Dim _returnContext As ServerLKModelReplyContext(Of LKGroupEvidenceModel)
        '
        ' Lookup based on ID
        '
        If Me.LKGroupEvidenceModel Is Nothing Then
            ' A new proxy is created per call, and the await completes before the model is
            ' assigned, so the setter's PropertyChanged fires only after a successful lookup.
            _returnContext = Await New GroupEvidenceProxy().GroupEvidenceLookupItemAsync(ID)
            ' On failure the reply is converted and returned while the model stays Nothing, so the
            ' value properties keep returning their literal defaults.
            If _returnContext.Success = False Then Return _returnContext.ToServerReplyContext
            Me.LKGroupEvidenceModel = _returnContext.Model
        End If
        Return New ServerReplyContext
    End Function

End Class
