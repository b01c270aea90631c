' Links the service type record's stored lookup IDs (one department and three email-template
' slots) to their items in lookup lists, and exposes those items' fields with labels and
' visibility flags for binding. In each region a resolver property turns the stored ID into a
' lookup view model and caches it in a backing field until the ID changes. Every field property
' reads through that resolver, so an unresolved ID gives Nothing or False everywhere at once.
' Label and visibility properties let user code override before defaults apply. Writing a resolver
' stores the chosen item's ID and flags the record Modified.
#Region "Imports"
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
#End Region


Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)
#Region "Department_DepartmentLK"
    ''' <summary>
    ''' Resolves the Department ID to its item in DepartmentLK. The backing field serves as a cache
    ''' that is trusted only while its ID still equals Department, so a read after the ID changes
    ''' picks up the new item without any explicit invalidation.
    ''' </summary>
    Public Property Department_DepartmentLK As LKDepartmentViewModel
        Get
            ' With no ID or no lookup list the getter returns Nothing but leaves the cached item
            ' in place; it is checked against the ID again on the next read that gets past these
            ' guards.
            If Department Is Nothing Then Return Nothing
            If DepartmentLK Is Nothing Then Return Nothing
            ' Rescan only when nothing is cached or the cached item belongs to another ID.
            ' Example: the cache holds the item with ID 3 and Department is now 5, so the cache is
            ' cleared and the list is searched for 5.
            If ReferenceEquals(m_Department_DepartmentLK, Nothing) OrElse m_Department_DepartmentLK.ID <> Department Then
                m_Department_DepartmentLK = Nothing
                ' Linear scan in which the first item with a matching ID wins, so duplicate IDs in
                ' the list resolve to the earliest one. If no item matches, the field stays
                ' Nothing and every later read scans the list again.
                For Each m As LKDepartmentViewModel In DepartmentLK
                    If m.ID = Department Then
                        m_Department_DepartmentLK = m
                        Exit For
                    End If
                Next
            End If
            Return m_Department_DepartmentLK
        End Get
        Set(value As LKDepartmentViewModel)
            ' The value is stored before the check, so it is what the getter returns next if its
            ' ID matches Department. Assigning Nothing only empties the cache: Department keeps
            ' its value, Modified is untouched, and the next read resolves the same item again
            ' from the ID.
            m_Department_DepartmentLK = value
            ' The Is Nothing test makes sure an empty Department is filled from the chosen item
            ' even when the <> comparison against an empty value does not report a difference.
            If Not ReferenceEquals(m_Department_DepartmentLK, Nothing) AndAlso (Me.Department <> m_Department_DepartmentLK.ID OrElse Me.Department Is Nothing) Then
                Me.Department = m_Department_DepartmentLK.ID
                ' Modified is raised only when the ID actually changes; choosing the item that is
                ' already selected leaves the record unmarked.
                Me.Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property Department_DisplayName As String
        Get
            ' Design-time placeholder so a designer can render the binding without any lookup
            ' data.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Null-conditional access gives Nothing whenever the resolver finds no item, which a
            ' bound control shows as empty.
            Return Department_DepartmentLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblDepartment", "DepartmentDsc", MaxLength:=30)>
    Public ReadOnly Property Department_DepartmentDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DepartmentDsc Value)"
            Return Department_DepartmentLK?.DepartmentDsc
        End Get
    End Property
    Public ReadOnly Property Department_DepartmentDsc_Label As String
        Get
            Dim label As String = ""
            ' User code gets first say: when UserGetLabelDsc returns True the text it wrote into
            ' label is used; otherwise the text store is asked for the DepartmentDsc key, with
            ' Department passed as the second argument.
            If Not UserGetLabelDsc("Department_DepartmentDsc", label) Then label = EnsembleViewModel.GetTextString("DepartmentDsc", "Department")
            Return label
        End Get
    End Property
    Public ReadOnly Property Department_DepartmentDsc_Visible As Boolean
        Get
            ' User code can force Hide or Show; UseDefault falls through to the view-mode rule
            ' below.
            Select Case UserCodeCheckVisibility("Department_DepartmentDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        ' In Search mode an empty description hides the field. VB string equality
                        ' treats Nothing as equal to an empty string, so a missing lookup item,
                        ' which makes Department_DepartmentDsc Nothing, hides it as well.
                        If Department_DepartmentDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached for any value from UserCodeCheckVisibility other than the three handled
            ' cases, which hides the field.
            Return False
        End Get
    End Property
    <VSEditor("tblDepartment", "Archive")>
    Public ReadOnly Property Department_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' If(...) turns the Nothing produced by a missing lookup item into False, so an
            ' unresolved department reads as not archived.
            Return If(Department_DepartmentLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Department_Archive_Label As String
        Get
            Dim label As String = ""
            ' The Archive text key is the same one the email-template regions use, so all Archive
            ' labels change together unless user code overrides one by its full property name.
            If Not UserGetLabelDsc("Department_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property
    Public ReadOnly Property Department_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' A Boolean has no empty-value test, so in the default case this field shows
                    ' in Search mode and in every other mode alike.
                    If ViewMode = ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "EmailTemplateApplicationSuccess_EmailTemplateLK"
    ''' <summary>
    ''' Same caching pattern as the department resolver. The three email-template resolvers search
    ''' the same EmailTemplateLK list but each keeps its own backing field, so they can hold
    ''' different items and a change to one ID invalidates only its own cache.
    ''' </summary>
    Public Property EmailTemplateApplicationSuccess_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            If EmailTemplateApplicationSuccess Is Nothing Then Return Nothing
            ' Returning here does not clear the cached item; the ID comparison below discards it
            ' once the list is available again and the IDs differ.
            If EmailTemplateLK Is Nothing Then Return Nothing
            If ReferenceEquals(m_EmailTemplateApplicationSuccess_EmailTemplateLK, Nothing) OrElse m_EmailTemplateApplicationSuccess_EmailTemplateLK.ID <> EmailTemplateApplicationSuccess Then
                m_EmailTemplateApplicationSuccess_EmailTemplateLK = Nothing
                For Each m As LKEmailTemplateViewModel In EmailTemplateLK
                    If m.ID = EmailTemplateApplicationSuccess Then
                        m_EmailTemplateApplicationSuccess_EmailTemplateLK = m
                        Exit For
                    End If
                Next
            End If
            Return m_EmailTemplateApplicationSuccess_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            m_EmailTemplateApplicationSuccess_EmailTemplateLK = value
            ' Example: with EmailTemplateApplicationSuccess at 7 and an item with ID 9 assigned,
            ' the ID becomes 9 and Modified turns True; assigning the item with ID 7 instead
            ' changes nothing.
            If Not ReferenceEquals(m_EmailTemplateApplicationSuccess_EmailTemplateLK, Nothing) AndAlso (Me.EmailTemplateApplicationSuccess <> m_EmailTemplateApplicationSuccess_EmailTemplateLK.ID OrElse Me.EmailTemplateApplicationSuccess Is Nothing) Then
                Me.EmailTemplateApplicationSuccess = m_EmailTemplateApplicationSuccess_EmailTemplateLK.ID
                Me.Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return EmailTemplateApplicationSuccess_EmailTemplateLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)>
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateDsc Value)"
            Return EmailTemplateApplicationSuccess_EmailTemplateLK?.EmailTemplateDsc
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplateDsc_Label As String
        Get
            Dim label As String = ""
            ' The EmailTemplateDsc text key is shared by all three template slots, so they show
            ' the same default label unless user code overrides one by its full property name.
            If Not UserGetLabelDsc("EmailTemplateApplicationSuccess_EmailTemplateDsc", label) Then label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationSuccess_EmailTemplateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        ' Example: in Search mode with EmailTemplateApplicationSuccess unset, the
                        ' resolver returns Nothing, the description is Nothing, Nothing = "" is
                        ' True, and the field is hidden; in any other mode it would still show.
                        If EmailTemplateApplicationSuccess_EmailTemplateDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplateHTML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateHTML Value)"
            ' The HTML body is read from the resolved item on each access, so it follows whichever
            ' template the ID currently points at.
            Return EmailTemplateApplicationSuccess_EmailTemplateLK?.EmailTemplateHTML
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplateHTML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateApplicationSuccess_EmailTemplateHTML", label) Then label = EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationSuccess_EmailTemplateHTML")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        ' The HTML and plain-text bodies each get their own emptiness test, so in
                        ' Search mode a template with HTML but no plain text shows only the HTML
                        ' field.
                        If EmailTemplateApplicationSuccess_EmailTemplateHTML = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplatePlain As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplatePlain Value)"
            Return EmailTemplateApplicationSuccess_EmailTemplateLK?.EmailTemplatePlain
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplatePlain_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateApplicationSuccess_EmailTemplatePlain", label) Then label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationSuccess_EmailTemplatePlain")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        If EmailTemplateApplicationSuccess_EmailTemplatePlain = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "Archive")>
    Public ReadOnly Property EmailTemplateApplicationSuccess_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Design mode and an unresolved template both give False, so the archived flag is True
            ' only when a resolved item says so.
            Return If(EmailTemplateApplicationSuccess_EmailTemplateLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateApplicationSuccess_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationSuccess_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "EmailTemplateWelcomeMessage_EmailTemplateLK"
    ''' <summary>
    ''' Resolver for the welcome-message slot; it reads EmailTemplateWelcomeMessage and writes only
    ''' that ID and its own backing field, apart from the other template slots.
    ''' </summary>
    Public Property EmailTemplateWelcomeMessage_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            If EmailTemplateWelcomeMessage Is Nothing Then Return Nothing
            If EmailTemplateLK Is Nothing Then Return Nothing
            If ReferenceEquals(m_EmailTemplateWelcomeMessage_EmailTemplateLK, Nothing) OrElse m_EmailTemplateWelcomeMessage_EmailTemplateLK.ID <> EmailTemplateWelcomeMessage Then
                m_EmailTemplateWelcomeMessage_EmailTemplateLK = Nothing
                For Each m As LKEmailTemplateViewModel In EmailTemplateLK
                    If m.ID = EmailTemplateWelcomeMessage Then
                        m_EmailTemplateWelcomeMessage_EmailTemplateLK = m
                        Exit For
                    End If
                Next
            End If
            Return m_EmailTemplateWelcomeMessage_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            m_EmailTemplateWelcomeMessage_EmailTemplateLK = value
            ' Writing this ID marks the record Modified but leaves the other template IDs alone,
            ' even when they refer to the same template.
            If Not ReferenceEquals(m_EmailTemplateWelcomeMessage_EmailTemplateLK, Nothing) AndAlso (Me.EmailTemplateWelcomeMessage <> m_EmailTemplateWelcomeMessage_EmailTemplateLK.ID OrElse Me.EmailTemplateWelcomeMessage Is Nothing) Then
                Me.EmailTemplateWelcomeMessage = m_EmailTemplateWelcomeMessage_EmailTemplateLK.ID
                Me.Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return EmailTemplateWelcomeMessage_EmailTemplateLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)>
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateDsc Value)"
            Return EmailTemplateWelcomeMessage_EmailTemplateLK?.EmailTemplateDsc
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplateDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateWelcomeMessage_EmailTemplateDsc", label) Then label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWelcomeMessage_EmailTemplateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        If EmailTemplateWelcomeMessage_EmailTemplateDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplateHTML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateHTML Value)"
            Return EmailTemplateWelcomeMessage_EmailTemplateLK?.EmailTemplateHTML
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplateHTML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateWelcomeMessage_EmailTemplateHTML", label) Then label = EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWelcomeMessage_EmailTemplateHTML")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        ' In Search mode this hides the HTML field for an unset welcome-message ID
                        ' as well as for a template whose HTML body is empty.
                        If EmailTemplateWelcomeMessage_EmailTemplateHTML = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)>
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplatePlain As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplatePlain Value)"
            Return EmailTemplateWelcomeMessage_EmailTemplateLK?.EmailTemplatePlain
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplatePlain_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateWelcomeMessage_EmailTemplatePlain", label) Then label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWelcomeMessage_EmailTemplatePlain")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        If EmailTemplateWelcomeMessage_EmailTemplatePlain = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "Archive")>
    Public ReadOnly Property EmailTemplateWelcomeMessage_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Reads through the welcome-message resolver only, so the application-success and
            ' withdrawal slots can report different archive states for the same record.
            Return If(EmailTemplateWelcomeMessage_EmailTemplateLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateWelcomeMessage_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWelcomeMessage_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "EmailTemplateWithdrawalProcessed_EmailTemplateLK"
    ''' <summary>
    ''' Resolver for the withdrawal-processed slot. This region exposes only its display name and
    ''' description, and like the others it returns Nothing until both the ID and EmailTemplateLK
    ''' are set.
    ''' </summary>
    Public Property EmailTemplateWithdrawalProcessed_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            If EmailTemplateWithdrawalProcessed Is Nothing Then Return Nothing
            If EmailTemplateLK Is Nothing Then Return Nothing
            If ReferenceEquals(m_EmailTemplateWithdrawalProcessed_EmailTemplateLK, Nothing) OrElse m_EmailTemplateWithdrawalProcessed_EmailTemplateLK.ID <> EmailTemplateWithdrawalProcessed Then
                m_EmailTemplateWithdrawalProcessed_EmailTemplateLK = Nothing
                For Each m As LKEmailTemplateViewModel In EmailTemplateLK
                    If m.ID = EmailTemplateWithdrawalProcessed Then
                        m_EmailTemplateWithdrawalProcessed_EmailTemplateLK = m
                        Exit For
                    End If
                Next
            End If
            Return m_EmailTemplateWithdrawalProcessed_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            m_EmailTemplateWithdrawalProcessed_EmailTemplateLK = value
            ' Same write-back rule: an item whose ID already matches leaves Modified unchanged,
            ' and Nothing only clears the cache.
            If Not ReferenceEquals(m_EmailTemplateWithdrawalProcessed_EmailTemplateLK, Nothing) AndAlso (Me.EmailTemplateWithdrawalProcessed <> m_EmailTemplateWithdrawalProcessed_EmailTemplateLK.ID OrElse Me.EmailTemplateWithdrawalProcessed Is Nothing) Then
                Me.EmailTemplateWithdrawalProcessed = m_EmailTemplateWithdrawalProcessed_EmailTemplateLK.ID
                Me.Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return EmailTemplateWithdrawalProcessed_EmailTemplateLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)>
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EmailTemplateDsc Value)"
            ' Reads through the resolver on every access, so the lookup scan runs here too
            ' whenever the cached item is stale.
            Return EmailTemplateWithdrawalProcessed_EmailTemplateLK?.EmailTemplateDsc
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplateDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EmailTemplateWithdrawalProcessed_EmailTemplateDsc", label) Then label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            Return label
        End Get
    End Property
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWithdrawalProcessed_EmailTemplateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.Search Then
                        ' Example: in Search mode with EmailTemplateWithdrawalProcessed = 4 and no
                        ' list item with ID 4, the description is Nothing and the field hides;
                        ' with a match whose description is not empty it shows.
                        If EmailTemplateWithdrawalProcessed_EmailTemplateDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
End Class
