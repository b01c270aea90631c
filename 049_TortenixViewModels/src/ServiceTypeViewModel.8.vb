' Exposes, for a service type record card, the email templates chosen for several purposes as
' resolved lookup objects, plus text, label and visibility properties for each template field.
' Each purpose keeps a nullable template ID on the record. Its _EmailTemplateLK property finds the
' matching LKEmailTemplateViewModel in the shared EmailTemplateLK list and caches it in an m_
' field. Its setter writes the chosen template's ID back and sets Modified. The other properties
' in a region read through that lookup, so they only yield data once both the ID and
' EmailTemplateLK are populated. Labels and visibility first ask user-code hooks and fall back to
' defaults when a hook declines.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)

#Region "EmailTemplateApplicationRejected_EmailTemplateLK"

    ''' <summary>
    ''' HTML body of the template picked for rejected applications. The attribute binds it to the
    ''' EmailTemplateHTML column of tblEmailTemplate with a 10000-character limit.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplateHTML As String
        Get
            ' In design mode a fixed placeholder is returned so the designer has text to render.
            ' At run time the null-conditional yields Nothing when no template resolves, instead
            ' of throwing.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateHTML Value)", EmailTemplateApplicationRejected_EmailTemplateLK?.EmailTemplateHTML)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the HTML field, which user code can override using this exact field name as the
    ''' key.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplateHTML_Label As String
        Get
            Dim v = ""
            ' UserGetLabelDsc fills v and returns True when user code supplies a caption. Only a
            ' False result falls through to the shared text lookup, so an override with empty text
            ' is still returned as is.
            If Not UserGetLabelDsc("EmailTemplateApplicationRejected_EmailTemplateHTML", v) Then
                ' The first argument is the text key shared by every purpose's HTML field, and the
                ' second is the default caption passed along with it.
                Return EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows a three-way answer from user code: explicit hide, explicit show, or use
    ''' the default rule below.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationRejected_EmailTemplateHTML")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                ' Default rule: in ViewMode the field hides when it has no value, and in any other
                ' mode it is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' VB string equality treats Nothing as equal to "", so a missing template,
                        ' whose HTML value is Nothing, hides the field just like an empty body.
                        Return Not EmailTemplateApplicationRejected_EmailTemplateHTML = ""
                    End If
                    Return True
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Plain-text body of the rejection template, following the same design-mode and null rules as
    ''' the HTML body.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplatePlain As String
        Get
            Return If(Bootstrapper.isDesignMode, "(EmailTemplatePlain Value)", EmailTemplateApplicationRejected_EmailTemplateLK?.EmailTemplatePlain)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplatePlain_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateApplicationRejected_EmailTemplatePlain", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationRejected_EmailTemplatePlain")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' For example, with no template resolved, EmailTemplatePlain is Nothing
                        ' and Nothing = "" is True, so this returns False in ViewMode.
                        Return Not EmailTemplateApplicationRejected_EmailTemplatePlain = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Archive flag of the rejection template, exposed as a plain Boolean even when the lookup is
    ''' missing.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "Archive")> _
    Public ReadOnly Property EmailTemplateApplicationRejected_Archive As Boolean
        Get
            ' Archive comes through the null-conditional as a nullable Boolean. The inner If turns
            ' Nothing into False, so a missing template reads as not archived, which matches the
            ' design-mode value.
            Return If(Bootstrapper.isDesignMode, False, If(EmailTemplateApplicationRejected_EmailTemplateLK?.Archive, False))
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationRejected_Archive_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateApplicationRejected_Archive", v) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationRejected_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationRejected_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                ' Under the default rule the archive flag is shown whether or not the card is in
                ' ViewMode, since both branches return True. Only user code can hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region  'EmailTemplateApplicationRejected_EmailTemplateLK

#Region "EmailTemplateWaitingList_EmailTemplateLK"

    ''' <summary>
    ''' Resolves the nullable EmailTemplateWaitingList ID to its entry in EmailTemplateLK. The match
    ''' is cached in m_EmailTemplateWaitingList_EmailTemplateLK so repeated reads skip the scan.
    ''' </summary>
    Public Property EmailTemplateWaitingList_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            ' Without an ID or a loaded lookup list there is nothing to match. Nothing is returned
            ' and the cache is left untouched.
            If EmailTemplateWaitingList.HasValue AndAlso EmailTemplateLK IsNot Nothing Then
                ' The cache is reused only while its ID still equals the current foreign key. If
                ' the ID was changed elsewhere, say from 5 to 7, the cached entry 5 fails this
                ' test and the list is searched again.
                If (m_EmailTemplateWaitingList_EmailTemplateLK Is Nothing) OrElse (m_EmailTemplateWaitingList_EmailTemplateLK.ID <> EmailTemplateWaitingList) Then
                    ' The cache is cleared first so a failed search leaves Nothing rather than the
                    ' outdated entry. With no match the cache stays Nothing, and every later read
                    ' repeats the search.
                    m_EmailTemplateWaitingList_EmailTemplateLK = Nothing
                    ' Linear search in which the first entry with a matching ID wins, so duplicate
                    ' IDs in the list resolve to the earliest one.
                    For Each l In EmailTemplateLK
                        If l.ID = EmailTemplateWaitingList Then
                            m_EmailTemplateWaitingList_EmailTemplateLK = l
                            Exit For
                        End If
                    Next
                End If
                ' This can still be Nothing when the ID is set but absent from EmailTemplateLK.
                ' Every dependent property then shows Nothing or False.
                Return m_EmailTemplateWaitingList_EmailTemplateLK
            End If
            Return Nothing
        End Get
        Set(value As LKEmailTemplateViewModel)
            ' The assigned lookup is stored in the cache first, and its ID is then compared with
            ' the record's foreign key.
            m_EmailTemplateWaitingList_EmailTemplateLK = value
            ' The Is Nothing test is needed because, when the current ID is Nothing, the <>
            ' comparison yields Nothing rather than True, and an If treats that as False. Without
            ' it, a first selection on a record with no template would never set the ID. Assigning
            ' Nothing only clears the cache and leaves the ID alone, so the next read resolves the
            ' old template again.
            If (m_EmailTemplateWaitingList_EmailTemplateLK IsNot Nothing) AndAlso (EmailTemplateWaitingList <> m_EmailTemplateWaitingList_EmailTemplateLK.ID OrElse EmailTemplateWaitingList Is Nothing) Then
                EmailTemplateWaitingList = m_EmailTemplateWaitingList_EmailTemplateLK.ID
                ' Modified is set only when the ID actually changes, so choosing the
                ' already-selected template does not mark the record changed.
                Me.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the chosen waiting-list template. It is Nothing when the ID is empty or does
    ''' not resolve.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingList_DisplayName As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", EmailTemplateWaitingList_EmailTemplateLK?.DisplayName)
        End Get
    End Property


    ''' <summary>
    ''' Description column of the template, limited by the attribute to 30 characters.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)> _
    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplateDsc As String
        Get
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateDsc Value)", EmailTemplateWaitingList_EmailTemplateLK?.EmailTemplateDsc)
        End Get
    End Property

    ''' <summary>
    ''' Uses the shared EmailTemplateDsc key, so every purpose shows the same default caption unless
    ''' user code overrides this particular field name.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplateDsc_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingList_EmailTemplateDsc", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Same hide, show and default rule as the rejection fields. It is keyed by this field's own
    ''' name, so each purpose's fields can be overridden separately.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingList_EmailTemplateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A blank or unresolved description hides the field in ViewMode but not in
                        ' other modes.
                        Return Not EmailTemplateWaitingList_EmailTemplateDsc = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplateHTML As String
        Get
            ' Reads through the waiting-list lookup, so it changes as soon as
            ' EmailTemplateWaitingList points at a different template.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateHTML Value)", EmailTemplateWaitingList_EmailTemplateLK?.EmailTemplateHTML)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplateHTML_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingList_EmailTemplateHTML", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingList_EmailTemplateHTML")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' An unresolved template gives Nothing here, which compares equal to ""
                        ' and hides the field in ViewMode.
                        Return Not EmailTemplateWaitingList_EmailTemplateHTML = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplatePlain As String
        Get
            ' Plain-text counterpart of the HTML body above, with the same placeholder and null
            ' behaviour.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplatePlain Value)", EmailTemplateWaitingList_EmailTemplateLK?.EmailTemplatePlain)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplatePlain_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingList_EmailTemplatePlain", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingList_EmailTemplatePlain")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' For example, a template with an empty plain body stays hidden in
                        ' ViewMode even though its HTML body may be shown.
                        Return Not EmailTemplateWaitingList_EmailTemplatePlain = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "Archive")> _
    Public ReadOnly Property EmailTemplateWaitingList_Archive As Boolean
        Get
            ' A missing waiting-list template reads as False here, the same value design mode
            ' shows.
            Return If(Bootstrapper.isDesignMode, False, If(EmailTemplateWaitingList_EmailTemplateLK?.Archive, False))
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_Archive_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingList_Archive", v) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingList_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Both branches return True, so under the default rule the archive flag
                        ' ignores ViewMode.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region  'EmailTemplateWaitingList_EmailTemplateLK

#Region "EmailTemplateWaitingListInvitation_EmailTemplateLK"

    ''' <summary>
    ''' Same cached resolution as the waiting-list lookup, but driven by
    ''' EmailTemplateWaitingListInvitation and its own m_ field. The two purposes can therefore
    ''' point at different entries of the one shared EmailTemplateLK list.
    ''' </summary>
    Public Property EmailTemplateWaitingListInvitation_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            If EmailTemplateWaitingListInvitation.HasValue AndAlso EmailTemplateLK IsNot Nothing Then
                ' For example, with ID 12 and a cached entry 12 the cache is returned at once.
                ' With ID 12 and an empty cache the list is scanned.
                If (m_EmailTemplateWaitingListInvitation_EmailTemplateLK Is Nothing) OrElse (m_EmailTemplateWaitingListInvitation_EmailTemplateLK.ID <> EmailTemplateWaitingListInvitation) Then
                    m_EmailTemplateWaitingListInvitation_EmailTemplateLK = Nothing
                    For Each l In EmailTemplateLK
                        If l.ID = EmailTemplateWaitingListInvitation Then
                            m_EmailTemplateWaitingListInvitation_EmailTemplateLK = l
                            Exit For
                        End If
                    Next
                End If
                Return m_EmailTemplateWaitingListInvitation_EmailTemplateLK
            End If
            ' Nothing is returned even if the cache still holds an entry, so clearing the ID hides
            ' the template from every dependent property.
            Return Nothing
        End Get
        Set(value As LKEmailTemplateViewModel)
            m_EmailTemplateWaitingListInvitation_EmailTemplateLK = value
            ' Same Nothing-safe comparison as the waiting-list setter. A new ID is written only
            ' when it differs from the current one or the current one is empty.
            If (m_EmailTemplateWaitingListInvitation_EmailTemplateLK IsNot Nothing) AndAlso (EmailTemplateWaitingListInvitation <> m_EmailTemplateWaitingListInvitation_EmailTemplateLK.ID OrElse EmailTemplateWaitingListInvitation Is Nothing) Then
                EmailTemplateWaitingListInvitation = m_EmailTemplateWaitingListInvitation_EmailTemplateLK.ID
                ' Marks the record changed only after the foreign key has really been updated.
                Me.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_DisplayName As String
        Get
            ' The placeholder lets the designer show a name when no data is loaded. At run time
            ' the value follows the invitation lookup.
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", EmailTemplateWaitingListInvitation_EmailTemplateLK?.DisplayName)
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)> _
    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplateDsc As String
        Get
            ' Description of the invitation template, limited to 30 characters by the attribute.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateDsc Value)", EmailTemplateWaitingListInvitation_EmailTemplateLK?.EmailTemplateDsc)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplateDsc_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingListInvitation_EmailTemplateDsc", v) Then
                ' Falls back to the shared description key and default caption when user code
                ' gives no label for this field name.
                Return EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingListInvitation_EmailTemplateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In ViewMode an empty or unresolved invitation description hides the
                        ' field.
                        Return Not EmailTemplateWaitingListInvitation_EmailTemplateDsc = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplateHTML As String
        Get
            ' HTML body of the invitation template, Nothing when no template resolves.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateHTML Value)", EmailTemplateWaitingListInvitation_EmailTemplateLK?.EmailTemplateHTML)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplateHTML_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingListInvitation_EmailTemplateHTML", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingListInvitation_EmailTemplateHTML")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Nothing and "" count as equal here, so both a missing template and an
                        ' empty body hide the field in ViewMode.
                        Return Not EmailTemplateWaitingListInvitation_EmailTemplateHTML = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplatePlain As String
        Get
            ' Plain body of the invitation template, read through the same cached lookup.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplatePlain Value)", EmailTemplateWaitingListInvitation_EmailTemplateLK?.EmailTemplatePlain)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplatePlain_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingListInvitation_EmailTemplatePlain", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingListInvitation_EmailTemplatePlain")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return Not EmailTemplateWaitingListInvitation_EmailTemplatePlain = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "Archive")> _
    Public ReadOnly Property EmailTemplateWaitingListInvitation_Archive As Boolean
        Get
            ' Nullable Archive is coalesced to False, so a missing invitation template is not
            ' reported as archived.
            Return If(Bootstrapper.isDesignMode, False, If(EmailTemplateWaitingListInvitation_EmailTemplateLK?.Archive, False))
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_Archive_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateWaitingListInvitation_Archive", v) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return v
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_Archive_Visible As Boolean
        Get
            ' Keyed by this field's own name, so user code can hide the invitation archive flag
            ' independently of the other purposes.
            Select Case UserCodeCheckVisibility("EmailTemplateWaitingListInvitation_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region  'EmailTemplateWaitingListInvitation_EmailTemplateLK

#Region "EmailTemplateStudyOffer_EmailTemplateLK"

    ''' <summary>
    ''' Resolves the study offer template ID against EmailTemplateLK with the same cache-and-rescan
    ''' logic. The description, HTML and label properties that follow read through this property.
    ''' </summary>
    Public Property EmailTemplateStudyOffer_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            ' Both the ID and the shared lookup list must be present, otherwise the result is
            ' Nothing.
            If EmailTemplateStudyOffer.HasValue AndAlso EmailTemplateLK IsNot Nothing Then
                If (m_EmailTemplateStudyOffer_EmailTemplateLK Is Nothing) OrElse (m_EmailTemplateStudyOffer_EmailTemplateLK.ID <> EmailTemplateStudyOffer) Then
                    m_EmailTemplateStudyOffer_EmailTemplateLK = Nothing
                    For Each l In EmailTemplateLK
                        If l.ID = EmailTemplateStudyOffer Then
                            m_EmailTemplateStudyOffer_EmailTemplateLK = l
                            Exit For
                        End If
                    Next
                End If
                Return m_EmailTemplateStudyOffer_EmailTemplateLK
            End If
            Return Nothing
        End Get
        Set(value As LKEmailTemplateViewModel)
            m_EmailTemplateStudyOffer_EmailTemplateLK = value
            ' As in the other setters, the Is Nothing check lets a first choice fill an empty
            ' study offer ID.
            If (m_EmailTemplateStudyOffer_EmailTemplateLK IsNot Nothing) AndAlso (EmailTemplateStudyOffer <> m_EmailTemplateStudyOffer_EmailTemplateLK.ID OrElse EmailTemplateStudyOffer Is Nothing) Then
                EmailTemplateStudyOffer = m_EmailTemplateStudyOffer_EmailTemplateLK.ID
                Me.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_DisplayName As String
        Get
            ' Display name of the study offer template, or Nothing when the ID does not match any
            ' entry in EmailTemplateLK.
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", EmailTemplateStudyOffer_EmailTemplateLK?.DisplayName)
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)> _
    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplateDsc As String
        Get
            ' In design mode a placeholder is returned in place of the description.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateDsc Value)", EmailTemplateStudyOffer_EmailTemplateLK?.EmailTemplateDsc)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplateDsc_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateStudyOffer_EmailTemplateDsc", v) Then
                Return EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If
            Return v
        End Get
    End Property

    ''' <summary>
    ''' Visibility again comes from user code first, and the empty-value rule applies only in
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyOffer_EmailTemplateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' For example, with the ID set but missing from the lookup list, the
                        ' description is Nothing, so this returns False.
                        Return Not EmailTemplateStudyOffer_EmailTemplateDsc = ""
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)> _
    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplateHTML As String
        Get
            ' HTML body of the study offer template, limited by the attribute to 10000 characters.
            Return If(Bootstrapper.isDesignMode, "(EmailTemplateHTML Value)", EmailTemplateStudyOffer_EmailTemplateLK?.EmailTemplateHTML)
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplateHTML_Label As String
        Get
            Dim v = ""
            If Not UserGetLabelDsc("EmailTemplateStudyOffer_EmailTemplateHTML", v) Then
                ' Falls back to the shared EmailTemplateHTML key and its default caption when user
                ' code gives no label for this field name.
                Return EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If
            Return v
        End Get
    End Property


#End Region  'EmailTemplateStudyOffer_EmailTemplateLK

End Class
