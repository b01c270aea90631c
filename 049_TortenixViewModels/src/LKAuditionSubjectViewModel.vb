' Wraps one audition-subject lookup record for binding, exposing its ID, Audition and Subject
' Guids together with a caption and a visibility flag for each field. The Guid getters read from
' LKAuditionSubjectModel, which stays Nothing until GetItem or the owning collection assigns it.
' Captions come from UserGetLabelDsc, with Language.GetLanguageString as the fallback. Visibility
' turns the result of UserCodeCheckVisibility into a Boolean. GetItem is the asynchronous path
' that fetches the record by ID and stores it on this instance.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKAuditionSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionSubjectViewModel

#Region "Properties"
    Public Property LKAuditionSubjectModel As LKAuditionSubjectModel Implements ILKAuditionSubjectViewModel.LKAuditionSubjectModel

    ''' <summary>
    ''' In design mode, or before a model is assigned, this returns the parsed constant Guid instead
    ''' of reading the model, so bindings never dereference Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAuditionSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionSubjectModel.ID
        End Get
    End Property

    Public ReadOnly Property AuditionSubject_Label As String
        Get
            Dim lbl As String = ""
            ' When UserGetLabelDsc returns True, lbl is returned as that call left it; otherwise
            ' the language lookup for key "AuditionSubject" supplies the caption, with "Audition
            ' Subject" as its default text.
            If Not UserGetLabelDsc("AuditionSubject", lbl) Then lbl = Language.GetLanguageString("AuditionSubject", "Audition Subject")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuditionSubject_Visible As Boolean
        Get
            ' Pass and SuperPass both show the field; Fail and any other enum value hide it.
            Select Case UserCodeCheckVisibility("AuditionSubject")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Fail
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Pass
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.SuperPass
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same design-mode and missing-model guards as ID.
    ''' </summary>
    Public ReadOnly Property Audition As Guid Implements ILKAuditionSubjectViewModel.Audition
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAuditionSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionSubjectModel.Audition
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim lbl As String = ""
            ' The same label fallback as AuditionSubject_Label, under the key "Audition".
            If Not UserGetLabelDsc("Audition", lbl) Then lbl = Language.GetLanguageString("Audition", "Audition")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            ' The mapping matches AuditionSubject_Visible, checked under the name "Audition".
            Select Case UserCodeCheckVisibility("Audition")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Fail
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Pass
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.SuperPass
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same guards as ID, then reads the model's Subject Guid.
    ''' </summary>
    Public ReadOnly Property Subject As Guid Implements ILKAuditionSubjectViewModel.Subject
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAuditionSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionSubjectModel.Subject
        End Get
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim lbl As String = ""
            ' The same label fallback, under the key "Subject".
            If Not UserGetLabelDsc("Subject", lbl) Then lbl = Language.GetLanguageString("Subject", "Subject")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            ' The mapping matches the other visibility properties, checked under the name
            ' "Subject".
            Select Case UserCodeCheckVisibility("Subject")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Fail
                    Return False

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Pass
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.SuperPass
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            'Get abbreviation from Core
            Dim Value As String = Me.GetAbbrv
            ' If GetAbbrv yields "" (VB's = also treats Nothing as ""), the abbreviation is
            ' derived from DisplayName.
            If Value = "" Then Value = CoreFunctions.GetAbbreviation(DisplayName)
            Return Value
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            'Get display from Core
            Dim Value As String = Me.GetDisplayName
            Return Value
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Loads one record by ID and replaces the model only on success, so the Guid properties keep
    ''' their previous values if the call fails.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        'Call the data proxy and get the details using the ID
        Dim lproxy As New DataProxy.AuditionSubjectProxy()
        Dim replycontext As ServerLKModelReplyContext(Of LKAuditionSubjectModel) = Await lproxy.AuditionSubjectLookupItemAsync(ID, False)

        ' On failure the proxy's reply is converted and returned so the caller can see Success and
        ' the error details.
        If Not replycontext.Success Then
            Return replycontext.ToServerReplyContext
        Else
            'Assign the model to the VM
            Me.LKAuditionSubjectModel = replycontext.Model
        End If

        ' On success a new ServerReplyContext is returned in place of the proxy's reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function

End Class
