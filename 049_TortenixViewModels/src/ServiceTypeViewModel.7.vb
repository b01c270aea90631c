' Exposes, on a service type record card, the read-only columns of the email templates chosen for
' several template slots. Each slot has a lookup property that matches a stored template ID
' against the shared EmailTemplateLK list and caches the matching entry in a backing field. Every
' column getter reads through that lookup with null propagation, so a missing ID, a missing list
' or an unmatched ID gives Nothing rather than an error, and design mode returns placeholders
' first. Each column also has a Label property, which prefers a user-supplied caption over
' localized text, and a Visible property, which lets a user visibility rule decide before
' view-mode rules apply. The lookup setters are the only members here that write back: they copy
' the chosen entry's ID into the stored template ID and raise Modified.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Models.TortenixEnums
Imports Zendevio.ViewModels
Imports Zendevio.ViewModels.ZendevioEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)


    ''' <summary>
    ''' The VSEditor attribute names tblEmailTemplate, EmailTemplateHTML and a MaxLength of 10000.
    ''' The value comes from the entry resolved by EmailTemplateWithdrawalProcessed_EmailTemplateLK,
    ''' so it is Nothing whenever that lookup finds no entry.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplateHTML As String
        Get
            ' In design mode a fixed placeholder is returned before the lookup is touched, so the
            ' field renders even without loaded lookup data.
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateHTML Value)"
            Return EmailTemplateWithdrawalProcessed_EmailTemplateLK?.EmailTemplateHTML
        End Get
    End Property


    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplateHTML_Label As String
        Get
            ' Whatever label holds after UserGetLabelDsc returns True is returned as is. Only when
            ' that call returns False is it replaced by the localized text for key
            ' EmailTemplateHTML, with "Email Template HTML" as the default.
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateWithdrawalProcessed_EmailTemplateHTML), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplateHTML_Visible As Boolean
        Get
            ' A user rule that answers Hide or Show decides the result outright. Any other answer
            ' falls through to the view-mode check below.
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateWithdrawalProcessed_EmailTemplateHTML))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            ' In View mode an empty template hides the row. Visual Basic's = treats a Nothing
            ' string as equal to "", so an unresolved lookup hides the row as well. In every other
            ' mode the row is shown even when empty.
            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    If (EmailTemplateWithdrawalProcessed_EmailTemplateHTML = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same source as the HTML column above, but read from the EmailTemplatePlain member of the
    ''' resolved entry, with the same 10000 character limit in its attribute.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplatePlain As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplatePlain Value)"
            Return EmailTemplateWithdrawalProcessed_EmailTemplateLK?.EmailTemplatePlain
        End Get
    End Property


    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplatePlain_Label As String
        Get
            Dim label As String = ""
            ' The NameOf key passed here is the column property's own name, so a user caption is
            ' looked up per slot and per column. The fallback key EmailTemplatePlain is shared by
            ' every slot.
            If Not UserGetLabelDsc(NameOf(EmailTemplateWithdrawalProcessed_EmailTemplatePlain), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplatePlain_Visible As Boolean
        Get
            ' The user rule is consulted on every read, so its answer can change from one binding
            ' refresh to the next without any cached state here.
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateWithdrawalProcessed_EmailTemplatePlain))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' Example: in View mode, with no matching template for the stored ID, the
                    ' column yields Nothing, Nothing = "" is True, and the row is hidden.
                    If (EmailTemplateWithdrawalProcessed_EmailTemplatePlain = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' A Boolean column, so design mode below returns False rather than a placeholder string.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "Archive")>
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return EmailTemplateWithdrawalProcessed_EmailTemplateLK?.Archive
        End Get
    End Property


    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Archive_Label As String
        Get
            Dim label As String = ""
            ' Label key and default are both "Archive", and they are shared by every template slot
            ' in this class.
            If Not UserGetLabelDsc(NameOf(EmailTemplateWithdrawalProcessed_Archive), label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateWithdrawalProcessed_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            ' Both ViewMode branches return True, so only a Hide from the user rule can hide this
            ' row. Unlike the text columns, an unresolved lookup does not hide it.
            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    Return True
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Resolves the stored EmailTemplateApplicationAccepted ID to its entry in EmailTemplateLK. The
    ''' get caches the match in m_EmailTemplateApplicationAccepted_EmailTemplateLK, and every column
    ''' property of this slot reads through it.
    ''' </summary>
    Public Property EmailTemplateApplicationAccepted_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            ' Without a stored ID or without the list there is nothing to match. Both guards
            ' return Nothing and leave the cached field as it was.
            If EmailTemplateApplicationAccepted Is Nothing Then
                Return Nothing
            End If

            If EmailTemplateLK Is Nothing Then
                Return Nothing
            End If

            ' The cached entry is reused only while its ID still equals the stored template ID.
            ' Once the ID differs, EmailTemplateLK is searched again. If nothing matches, the
            ' field is left empty and Nothing is returned.
            If m_EmailTemplateApplicationAccepted_EmailTemplateLK Is Nothing OrElse m_EmailTemplateApplicationAccepted_EmailTemplateLK.ID <> EmailTemplateApplicationAccepted Then
                m_EmailTemplateApplicationAccepted_EmailTemplateLK = Nothing
                ' The scan stops at the first entry whose ID matches. If EmailTemplateLK ever held
                ' duplicate IDs, the earliest one would be used.
                For Each LK As LKEmailTemplateViewModel In EmailTemplateLK
                    If LK.ID = EmailTemplateApplicationAccepted Then
                        m_EmailTemplateApplicationAccepted_EmailTemplateLK = LK
                        Exit For
                    End If
                Next
            End If

            Return m_EmailTemplateApplicationAccepted_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            ' Example: with stored ID 4, assigning the entry with ID 9 writes 9 and sets Modified.
            ' Assigning the entry with ID 4 again changes nothing. Assigning Nothing clears only
            ' the cache, so the stored ID stays and the next read resolves the same entry again.
            m_EmailTemplateApplicationAccepted_EmailTemplateLK = value
            ' The separate Is Nothing test covers a record whose stored ID is still empty, so
            ' choosing its first template also writes the ID and marks the record modified.
            If m_EmailTemplateApplicationAccepted_EmailTemplateLK IsNot Nothing AndAlso (EmailTemplateApplicationAccepted <> m_EmailTemplateApplicationAccepted_EmailTemplateLK.ID OrElse EmailTemplateApplicationAccepted Is Nothing) Then
                EmailTemplateApplicationAccepted = m_EmailTemplateApplicationAccepted_EmailTemplateLK.ID
                Modified = True
            End If
        End Set
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_DisplayName As String
        Get
            ' The display name comes straight from the resolved entry. Design mode returns the
            ' literal "(DisplayName)" instead.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return EmailTemplateApplicationAccepted_EmailTemplateLK?.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' The description column's attribute carries a MaxLength of 30, unlike the 10000 on the
    ''' template body columns.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)>
    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateDsc Value)"
            Return EmailTemplateApplicationAccepted_EmailTemplateLK?.EmailTemplateDsc
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplateDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationAccepted_EmailTemplateDsc), label) Then
                ' Falls back to the localized text for key EmailTemplateDsc, with "Email Template"
                ' as the default, when no user caption is supplied.
                label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationAccepted_EmailTemplateDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' An Accepted slot with no template chosen has a Nothing description, so in
                    ' View mode its row disappears instead of showing a blank value.
                    If (EmailTemplateApplicationAccepted_EmailTemplateDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplateHTML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateHTML Value)"
            ' Reads the HTML body through the Accepted lookup. Each read can trigger a rescan of
            ' EmailTemplateLK when the cached entry's ID no longer matches the stored one.
            Return EmailTemplateApplicationAccepted_EmailTemplateLK?.EmailTemplateHTML
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplateHTML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationAccepted_EmailTemplateHTML), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplateHTML_Visible As Boolean
        Get
            ' Same two-stage rule as the other text columns: a user Hide or Show decides first,
            ' then View mode hides an empty value.
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationAccepted_EmailTemplateHTML))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    If (EmailTemplateApplicationAccepted_EmailTemplateHTML = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplatePlain As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplatePlain Value)"
            ' The plain text body of the Accepted template; Nothing when the stored ID is empty,
            ' the list is missing or no entry matches.
            Return EmailTemplateApplicationAccepted_EmailTemplateLK?.EmailTemplatePlain
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplatePlain_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationAccepted_EmailTemplatePlain), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationAccepted_EmailTemplatePlain))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' Plain and HTML bodies are checked separately, so in View mode a template
                    ' with only an HTML body shows that row and hides this one.
                    If (EmailTemplateApplicationAccepted_EmailTemplatePlain = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "Archive")>
    Public ReadOnly Property EmailTemplateApplicationAccepted_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Archive is read from the entry resolved for the Accepted slot, not from the service
            ' type record itself.
            Return EmailTemplateApplicationAccepted_EmailTemplateLK?.Archive
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationAccepted_Archive), label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationAccepted_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationAccepted_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            ' As with the other Archive rows, View mode does not test the value, so this row stays
            ' visible in every mode unless the user rule hides it.
            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    Return True
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same resolve-and-cache lookup as the Accepted slot, keyed on the
    ''' EmailTemplateApplicationForApprovalSucesss ID and cached in its own field, so the slots
    ''' never share a cached entry.
    ''' </summary>
    Public Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            If EmailTemplateApplicationForApprovalSucesss Is Nothing Then
                Return Nothing
            End If

            If EmailTemplateLK Is Nothing Then
                Return Nothing
            End If

            ' Example: stored ID 12 with cached entry ID 7 fails the ID test, so the cache is
            ' cleared and the list is scanned. If an entry with ID 12 exists it is cached;
            ' otherwise Nothing is returned, and the next read scans again.
            If m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK Is Nothing OrElse m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK.ID <> EmailTemplateApplicationForApprovalSucesss Then
                m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK = Nothing
                For Each LK As LKEmailTemplateViewModel In EmailTemplateLK
                    If LK.ID = EmailTemplateApplicationForApprovalSucesss Then
                        m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK = LK
                        Exit For
                    End If
                Next
            End If

            Return m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            ' The cache takes the assigned entry before any comparison, so the next get sees a
            ' matching ID and returns it without scanning.
            m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK = value
            If m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK IsNot Nothing AndAlso (EmailTemplateApplicationForApprovalSucesss <> m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK.ID OrElse EmailTemplateApplicationForApprovalSucesss Is Nothing) Then
                ' Writing the ID goes through the EmailTemplateApplicationForApprovalSucesss
                ' property, and Modified is set only on this path, when the ID actually changes or
                ' was empty.
                EmailTemplateApplicationForApprovalSucesss = m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK.ID
                Modified = True
            End If
        End Set
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Null propagation returns Nothing for the display name whenever the lookup resolves
            ' nothing.
            Return EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK?.DisplayName
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)>
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateDsc Value)"
            ' The description of the ForApprovalSucesss template, read from the cached lookup
            ' entry.
            Return EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK?.EmailTemplateDsc
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateDsc_Label As String
        Get
            Dim label As String = ""
            ' Looks up a user caption under this property's own name, falling back to localized
            ' "EmailTemplateDsc" text.
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplateDsc), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplateDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' An empty or unresolved description hides this row in View mode. Any other
                    ' view mode keeps it visible.
                    If (EmailTemplateApplicationForApprovalSucesss_EmailTemplateDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateHTML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateHTML Value)"
            ' HTML body of the ForApprovalSucesss template, with the same design-mode placeholder
            ' as the other HTML columns.
            Return EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK?.EmailTemplateHTML
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateHTML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplateHTML), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplateHTML))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' Hidden in View mode when no HTML body is present for the resolved template.
                    If (EmailTemplateApplicationForApprovalSucesss_EmailTemplateHTML = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplatePlain As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplatePlain Value)"
            ' Plain text body read through the ForApprovalSucesss lookup.
            Return EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK?.EmailTemplatePlain
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplatePlain_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplatePlain), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplatePlain))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' Example: in View mode, a resolved template whose plain body is "" hides this
                    ' row, while a non-empty body shows it.
                    If (EmailTemplateApplicationForApprovalSucesss_EmailTemplatePlain = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "Archive")>
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The Archive flag of the ForApprovalSucesss template entry; design mode returns False
            ' before the lookup runs.
            Return EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK?.Archive
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationForApprovalSucesss_Archive), label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationForApprovalSucesss_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            ' View mode and every other mode both show this row, so only a user Hide rule can hide
            ' it.
            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    Return True
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Lookup for the Rejected slot: it maps EmailTemplateApplicationRejected onto an
    ''' EmailTemplateLK entry and caches the match in
    ''' m_EmailTemplateApplicationRejected_EmailTemplateLK.
    ''' </summary>
    Public Property EmailTemplateApplicationRejected_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            If EmailTemplateApplicationRejected Is Nothing Then
                Return Nothing
            End If

            If EmailTemplateLK Is Nothing Then
                Return Nothing
            End If

            ' A rescan happens only when nothing is cached or the cached ID differs from the
            ' stored one. Repeated reads with an unchanged ID reuse the cached entry without
            ' walking the list.
            If m_EmailTemplateApplicationRejected_EmailTemplateLK Is Nothing OrElse m_EmailTemplateApplicationRejected_EmailTemplateLK.ID <> EmailTemplateApplicationRejected Then
                m_EmailTemplateApplicationRejected_EmailTemplateLK = Nothing
                For Each LK As LKEmailTemplateViewModel In EmailTemplateLK
                    If LK.ID = EmailTemplateApplicationRejected Then
                        m_EmailTemplateApplicationRejected_EmailTemplateLK = LK
                        Exit For
                    End If
                Next
            End If

            Return m_EmailTemplateApplicationRejected_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            ' Same write-back rule as the other slots: a non-Nothing entry with a new ID, or any
            ' entry when the stored ID is empty, updates the stored ID and sets Modified.
            m_EmailTemplateApplicationRejected_EmailTemplateLK = value
            If m_EmailTemplateApplicationRejected_EmailTemplateLK IsNot Nothing AndAlso (EmailTemplateApplicationRejected <> m_EmailTemplateApplicationRejected_EmailTemplateLK.ID OrElse EmailTemplateApplicationRejected Is Nothing) Then
                EmailTemplateApplicationRejected = m_EmailTemplateApplicationRejected_EmailTemplateLK.ID
                Modified = True
            End If
        End Set
    End Property


    Public ReadOnly Property EmailTemplateApplicationRejected_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Rejected slot display name, taken from the resolved entry, or Nothing when there is
            ' none.
            Return EmailTemplateApplicationRejected_EmailTemplateLK?.DisplayName
        End Get
    End Property


    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)>
    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateDsc Value)"
            ' Description of the Rejected template, with a MaxLength of 30 in its attribute.
            Return EmailTemplateApplicationRejected_EmailTemplateLK?.EmailTemplateDsc
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplateDsc_Label As String
        Get
            Dim label As String = ""
            ' The user caption key is this property's own name. Otherwise the localized "Email
            ' Template" text is used.
            If Not UserGetLabelDsc(NameOf(EmailTemplateApplicationRejected_EmailTemplateDsc), label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property EmailTemplateApplicationRejected_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationRejected_EmailTemplateDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case Me.ViewMode
                Case ViewModeEnum.View
                    ' In View mode the Rejected description row is hidden when no template
                    ' resolves or its description is empty.
                    If (EmailTemplateApplicationRejected_EmailTemplateDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select

            Return False
        End Get
    End Property

End Class
