' Wraps one assessment lookup record for binding. It exposes each field as a read-only value
' together with a caption and a visibility flag. The record is kept in the base class's
' LKBaseModel through the LKAssessmentModel property, and every value getter reads from it. In
' design mode, or while no record is set, the getters return fixed sample values instead. Captions
' come from a user-specific description first and the language table second. EnsureItemLoadedAsync
' fetches the record from the server when the view model was created without one.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKAssessmentViewModel
    Inherits LKBaseViewModel
    Implements ILKAssessmentViewModel

#Region "Props"
    ''' <summary>
    ''' Storage lives in the base LKBaseModel, so the base class and this property share one record.
    ''' Only this property's name is raised on set, and getters such as AssessmentCode that read
    ''' through it are not announced separately.
    ''' </summary>
    Public Property LKAssessmentModel As LKAssessmentModel Implements ILKAssessmentViewModel.LKAssessmentModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKAssessmentModel)
            LKBaseModel = value
            RaisePropertyChanged("LKAssessmentModel")
        End Set
    End Property

    ''' <summary>
    ''' Returns a constant placeholder Guid in design mode or before a record is assigned, so
    ''' callers such as the collection's ID filter do not touch a missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKAssessmentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAssessmentModel.ID
        End Get
    End Property

    ''' <summary>
    ''' A user-specific description from UserGetLabelDsc takes priority. Only when that call returns
    ''' False is the caption taken from XperiosLanguage by the field key and English wording. Each
    ''' caption property below repeats this two-step lookup.
    ''' </summary>
    Public ReadOnly Property Assessment_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Assessment", Label) Then Label = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hide gives False, Show gives True, and any value outside the three named cases gives False.
    ''' With no user setting, Assessment is shown, unlike the value fields below, which hide
    ''' themselves when empty or zero.
    ''' </summary>
    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Assessment")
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

    Public ReadOnly Property AssessmentCode() As String Implements ILKAssessmentViewModel.AssessmentCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKAssessmentModel Is Nothing Then Return "(AssessmentCode Value)"
            Return LKAssessmentModel.AssessmentCode
        End Get
    End Property
    Public ReadOnly Property AssessmentCode_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("AssessmentCode", Label) Then Label = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
            Return Label
        End Get
    End Property
    Public ReadOnly Property AssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the code is hidden only when it is the empty string.
                    ' For example, "A1" shows and "" hides.
                    Return If(AssessmentCode = "", False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Position() As Integer Implements ILKAssessmentViewModel.Position
        Get
            If Bootstrapper.IsDesignMode OrElse LKAssessmentModel Is Nothing Then Return 1
            Return LKAssessmentModel.Position
        End Get
    End Property
    Public ReadOnly Property Position_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Position", Label) Then Label = XperiosLanguage.GetLanguageString("Position", "Position")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Position of 0 counts as unset and hides the field when the user has no
                    ' setting. In design mode Position is 1, so the field shows there.
                    Return If(Position = 0, False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AssessmentValue() As Integer Implements ILKAssessmentViewModel.AssessmentValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKAssessmentModel Is Nothing Then Return 1
            Return LKAssessmentModel.AssessmentValue
        End Get
    End Property
    Public ReadOnly Property AssessmentValue_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("AssessmentValue", Label) Then Label = XperiosLanguage.GetLanguageString("AssessmentValue", "Assessment Value")
            Return Label
        End Get
    End Property
    Public ReadOnly Property AssessmentValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssessmentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same zero rule: an AssessmentValue of 0 hides the field unless the user
                    ' setting is Show.
                    Return If(AssessmentValue = 0, False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property NQEQUIV() As Integer Implements ILKAssessmentViewModel.NQEQUIV
        Get
            If Bootstrapper.IsDesignMode OrElse LKAssessmentModel Is Nothing Then Return 1
            Return LKAssessmentModel.NQEQUIV
        End Get
    End Property
    Public ReadOnly Property NQEQUIV_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("NQEQUIV", Label) Then Label = XperiosLanguage.GetLanguageString("NQEQUIV", "NQEQUIV")
            Return Label
        End Get
    End Property
    Public ReadOnly Property NQEQUIV_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NQEQUIV")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NQEQUIV also hides at 0 when no setting exists, and Hide wins even over a
                    ' nonzero value.
                    Return If(NQEQUIV = 0, False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive so the collection's archive filters read the record's flag.
    ''' Design mode and a missing record both count as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKAssessmentModel Is Nothing Then Return False
            Return LKAssessmentModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Archive", Label) Then Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive is shown by default even when its value is False, following the
                    ' Assessment rule rather than the zero-hides rule.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Prefers the base GetDisplayName result and falls back to AssessmentCode when that result is
    ''' the empty string. For example, an empty name with code "A1" displays "A1".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Name = GetDisplayName()
            If Name = "" Then
                Return AssessmentCode
            Else
                Return Name
            End If
        End Get
    End Property
#End Region

#Region "Constructors"


#End Region


#Region "Methods"
    ''' <summary>
    ''' Loads the record only if none is set yet, so a view model built from a lookup list makes no
    ''' server call. The ID parameter shadows the ID property and names the record to fetch.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKAssessmentModel Is Nothing Then
            Dim replyCtx = Await New AssessmentProxy().AssessmentLookupItemAsync(ID)
            ' On a failed lookup, the proxy's reply is converted and returned, and
            ' LKAssessmentModel stays Nothing, so the getters keep returning placeholders.
            If Not replyCtx.Success Then Return replyCtx.ToServerReplyContext()
            Me.LKAssessmentModel = replyCtx.Model
        End If
        ' Both the already-loaded path and a successful fetch return a new ServerReplyContext
        ' rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

#End Region

#Region "Implementation"


#End Region

End Class
