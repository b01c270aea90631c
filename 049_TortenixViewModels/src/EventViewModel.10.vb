' Exposes read-only display data for an event's creator and approver, and resolves its VAT code,
' on the partial EventViewModel. Most fields come as a trio. A value getter reads through a lookup
' view model (CreatedBy_UserLK, ApprovedBy_UserLK or VATCode_VATCodeLK). A _Label getter tries a
' per-property override and falls back to shared text. A _Visible getter combines a user-code
' visibility check with the current view mode and the value's emptiness. The two read-write lookup
' properties find the entry whose ID matches the foreign key in UserLK or VATCodeLK and cache it.
' When assigned, they write the key back and mark the record modified. Every value getter returns
' a placeholder in design mode before touching any lookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

' DB Table: Event
Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region " Class Variables "

#End Region

#Region " View Model Properties "

    ''' <summary>
    ''' The override is keyed by the full property name "CreatedBy_Title". Only when UserGetLabelDsc
    ''' returns False does the shared text lookup get the bare column key "Title", with "Title" as
    ''' its default. So the CreatedBy and ApprovedBy versions of a field share one fallback text but
    ''' can be relabelled separately.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            ' ret_Label starts as an empty string, so that is what comes back if UserGetLabelDsc
            ' reports True but leaves the variable unchanged.
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_Title", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' The user-code check decides first: Visible_True and Visible_False are final. Visible_Blank
    ''' defers to content, hiding the field only when the card is in ViewMode and CreatedBy_Title is
    ''' empty. In any other ViewMode value the field stays visible even when empty.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            ' return_bool starts at the Boolean default False, so an enum value not handled by the
            ' three cases below hides the field.
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' VB's string = operator treats Nothing as equal to "". A creator that
                        ' fails to resolve makes CreatedBy_Title return Nothing, so the field is
                        ' hidden here as well. Example: no matching user, Nothing = "" is True,
                        ' result False.
                        If CreatedBy_Title = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        ' Outside ViewMode an empty value does not hide the field; emptiness only
                        ' matters when the card is in ViewMode.
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this value to column FirstName of tblContact with a 30-character limit;
    ''' the property is read-only, so nothing in this getter enforces that limit.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            ' At design time a fixed placeholder is returned before CreatedBy_UserLK is read, so
            ' no lookup data is needed to render the designer.
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            ' The lookup is read once into a local so the null test and the member access below
            ' use the same instance.
            Dim model = CreatedBy_UserLK
            ' With no resolved creator the value is Nothing, which CreatedBy_FirstName_Visible
            ' then treats as empty.
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.FirstName
        End Get
    End Property

    ''' <summary>
    ''' The same override-then-fallback scheme as the title label. The key passed on fallback is
    ''' "FirstName" and the supplied default is "First Name".
    ''' </summary>
    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_FirstName", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Example: Visible_Blank in ViewMode with a first name of "Ann" gives True; in ViewMode with
    ''' Nothing gives False. In any other view mode it gives True for either value.
    ''' </summary>
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If CreatedBy_FirstName = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the first name: column LastName of tblContact, 30-character limit,
    ''' placeholder in design mode, Nothing when the creator does not resolve.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            Dim model = CreatedBy_UserLK
            ' Returning Nothing here, not an empty string, keeps "no creator" distinguishable for
            ' callers, though the Visible getter treats both alike.
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.LastName
        End Get
    End Property

    ''' <summary>
    ''' Override key "CreatedBy_LastName"; fallback key "LastName" with default "Last Name".
    ''' </summary>
    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_LastName", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Three-way rule as above; an empty or unresolved last name is hidden only in ViewMode under
    ''' Visible_Blank.
    ''' </summary>
    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If CreatedBy_LastName = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Column Mobile1 of tblContact with a 20-character limit, read from the creator lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Dim model = CreatedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' The fallback text key "Mobile1" is shared with ApprovedBy_Mobile1_Label; the default "Mobile
    ''' 1" adds a space for display.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_Mobile1", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing mobile number hides the field only in ViewMode when the user-code check
    ''' returns Visible_Blank.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If CreatedBy_Mobile1 = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' This value is a nullable Guid with no MaxLength on its attribute, so emptiness is expressed
    ''' by the nullable having no value rather than by an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
        Get
            ' The design-time placeholder is a parsed fixed Guid, so HasValue is True in the
            ' designer and the Visible getter shows the field there.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim model = CreatedBy_UserLK
            If model Is Nothing Then
                ' Nothing returned from a Guid? getter yields an empty nullable, not a default
                ' Guid, so HasValue is False for an unresolved creator.
                Return Nothing
            End If
            Return model.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Override key "CreatedBy_ZendevioContactID"; fallback key "ZendevioContactID" with default
    ''' "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_ZendevioContactID", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, the Visible_Blank check tests HasValue. Example: an unresolved
    ''' creator gives an empty nullable, so the field is hidden in ViewMode.
    ''' </summary>
    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not CreatedBy_ZendevioContactID.HasValue Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' A Boolean cannot be Nothing, so both design mode and an unresolved creator report False,
    ''' which looks the same as a real False from the lookup.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim model = CreatedBy_UserLK
            If model Is Nothing Then
                Return False
            End If
            Return model.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Override key "CreatedBy_BlockAllCommunication"; fallback key "BlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_BlockAllCommunication", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Both branches under Visible_Blank yield True, so this flag is hidden only by an explicit
    ''' Visible_False or an enum value outside the three cases.
    ''' </summary>
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    ' Both branches assign True; the view-mode test does not change the outcome
                    ' for a Boolean field.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        return_bool = True
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' This attribute names tblUser rather than tblContact, so the creator lookup carries columns
    ''' from both tables.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property CreatedBy_Archive As Boolean
        Get
            ' Design mode and a missing creator both yield False for the archive flag.
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim model = CreatedBy_UserLK
            If model Is Nothing Then
                Return False
            End If
            Return model.Archive
        End Get
    End Property

    ''' <summary>
    ''' Override key "CreatedBy_Archive"; fallback key "Archive" with the same default text.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("CreatedBy_Archive", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean fields, Visible_Blank always shows the archive flag whatever the
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("CreatedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        return_bool = True
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property


    ' "ApprovedBy" - Foreign Key Lookup
    Public Property [ApprovedBy_UserLK] As LKUserViewModel
        Get
            ' An event with no approver key returns Nothing at once. The cached entry is neither
            ' consulted nor cleared, so it may still hold an earlier user until the key is set
            ' again.
            If ApprovedBy Is Nothing Then
                Return Nothing
            End If

            ' Without the candidate list nothing can be resolved, so the result is Nothing while
            ' the cache keeps whatever it held.
            If UserLK Is Nothing Then
                Return Nothing
            End If
            ' The cached entry is reused while its ID still equals ApprovedBy. Example: the cache
            ' holds ID 3 and ApprovedBy has changed to 5, so the cache is cleared and the list is
            ' searched for 5.
            If m_ApprovedBy_UserLK Is Nothing OrElse m_ApprovedBy_UserLK.ID <> ApprovedBy Then
                ' Clearing before the scan means a failed search yields Nothing rather than the
                ' previous approver.
                m_ApprovedBy_UserLK = Nothing

                ' A linear scan in list order. The first entry whose ID equals the key wins, so
                ' later duplicates are ignored. If none matches, the cache stays Nothing and the
                ' next read scans again.
                For Each model In UserLK
                    If model.ID = ApprovedBy Then
                        m_ApprovedBy_UserLK = model
                        Exit For
                    End If
                Next
            End If
            Return m_ApprovedBy_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' The assigned entry is stored before any comparison, so an immediate read returns it.
            ' Once the key below is updated, its ID matches and the cache holds.
            m_ApprovedBy_UserLK = value
            ' With a nullable ApprovedBy, the <> comparison yields Nothing when the key is empty.
            ' The explicit Is Nothing test, joined with Or, makes the whole condition True so an
            ' empty key still gets assigned. Assigning Nothing only clears the cache and leaves
            ' ApprovedBy as it was.
            If m_ApprovedBy_UserLK IsNot Nothing AndAlso (ApprovedBy <> m_ApprovedBy_UserLK.ID Or ApprovedBy Is Nothing) Then
                ApprovedBy = m_ApprovedBy_UserLK.ID
                ' Modified is raised only when the key actually changes; assigning the entry that
                ' already matches leaves the record unmodified.
                MyBase.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The approver's display name comes straight from the resolved lookup entry, or Nothing when
    ''' there is no approver.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Going through ApprovedBy_UserLK means each read re-checks the cached entry against
            ' the current key before use.
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Column EmailSignature of tblUser, with a 10000-character limit noted on the attribute.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property ApprovedBy_EmailSignature As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.EmailSignature
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_EmailSignature"; fallback key "EmailSignature" with default "Email
    ''' Signature".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_EmailSignature_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_EmailSignature", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the creator fields, applied to the approver's signature.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_EmailSignature_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A Nothing signature from an unresolved approver compares equal to ""
                        ' here, so it is hidden in ViewMode.
                        If ApprovedBy_EmailSignature = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Boolean column LicenceAllocated of tblUser; an unresolved approver reports False.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property ApprovedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return False
            End If
            Return model.LicenceAllocated
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_LicenceAllocated"; fallback key "LicenceAllocated" with default
    ''' "Licence Allocated".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_LicenceAllocated_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_LicenceAllocated", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field is never empty, so Visible_Blank shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_LicenceAllocated_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        return_bool = True
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Column Theme of tblUser, 50-character limit, read from the approver lookup.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property ApprovedBy_Theme As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Theme
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_Theme"; fallback key "Theme".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Theme_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_Theme", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode under Visible_Blank, an empty or missing theme hides the field.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Theme_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_Theme = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Column WorkEmail of tblContact with a 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ApprovedBy_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_WorkEmail"; fallback key "WorkEmail" with default "Work Email".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_WorkEmail_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_WorkEmail", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Empty work email is hidden only in ViewMode when the user-code check leaves the decision to
    ''' content.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_WorkEmail_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_WorkEmail = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Column Email of tblContact, also limited to 100 characters; it is separate from WorkEmail on
    ''' the same lookup entry.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ApprovedBy_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Email
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_Email"; fallback key "Email".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Email_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_Email", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' The same emptiness rule as WorkEmail, applied to the Email value.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Email_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_Email = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Column Title of tblContact with a 10-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ApprovedBy_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Title
        End Get
    End Property

    ''' <summary>
    ''' This shares the fallback key "Title" with CreatedBy_Title_Label, so only the override key
    ''' tells them apart.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Title_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_Title", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' An untitled or unresolved approver hides this field in ViewMode under Visible_Blank.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Title_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_Title = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Approver counterpart of CreatedBy_FirstName, read through ApprovedBy_UserLK instead of the
    ''' creator lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ApprovedBy_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_FirstName"; fallback key "FirstName".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_FirstName_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_FirstName", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' The three-way visibility rule applied to the approver's first name.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_FirstName_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_FirstName = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Approver counterpart of CreatedBy_LastName; Nothing when no approver resolves.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ApprovedBy_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.LastName
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_LastName"; fallback key "LastName".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_LastName_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_LastName", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' The three-way visibility rule applied to the approver's last name.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_LastName_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_LastName = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Column Mobile1 of tblContact, 20-character limit, from the approver lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ApprovedBy_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_Mobile1"; fallback key "Mobile1".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Mobile1_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_Mobile1", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' An empty mobile number hides the field only in ViewMode when the check returns
    ''' Visible_Blank.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Mobile1_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ApprovedBy_Mobile1 = "" Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid again. An approver with no contact ID and an unresolved approver both come
    ''' back without a value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ApprovedBy_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' The parsed Guid gives the designer a value, so HasValue is True at design time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_ZendevioContactID"; fallback key "ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_ZendevioContactID_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_ZendevioContactID", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Emptiness is tested with HasValue, matching the creator version of this field.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_ZendevioContactID_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not ApprovedBy_ZendevioContactID.HasValue Then
                            return_bool = False
                        Else
                            return_bool = True
                        End If
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' Boolean column BlockAllCommunication; design mode and an unresolved approver both report
    ''' False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ApprovedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return False
            End If
            Return model.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_BlockAllCommunication"; fallback key "BlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_BlockAllCommunication_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_BlockAllCommunication", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Visible_Blank yields True in both branches, so only an explicit Visible_False or an
    ''' unhandled enum value hides this flag.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_BlockAllCommunication_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        return_bool = True
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property

    ''' <summary>
    ''' The approver's archive flag comes from tblUser per the attribute, and is False when no
    ''' approver resolves.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property ApprovedBy_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim model = ApprovedBy_UserLK
            If model Is Nothing Then
                Return False
            End If
            Return model.Archive
        End Get
    End Property

    ''' <summary>
    ''' Override key "ApprovedBy_Archive"; fallback key "Archive".
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Archive_Label As String
        Get
            Dim ret_Label = ""
            If Not UserGetLabelDsc("ApprovedBy_Archive", ret_Label) Then
                ret_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return ret_Label
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule: Visible_Blank shows the flag regardless of view mode.
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Archive_Visible As Boolean
        Get
            Dim return_bool As Boolean
            Select Case UserCodeCheckVisibility("ApprovedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    return_bool = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    return_bool = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Blank
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        return_bool = True
                    Else
                        return_bool = True
                    End If
            End Select
            Return return_bool
        End Get
    End Property


    ' "VATCode" - Foreign Key Lookup
    Public Property [VATCode_VATCodeLK] As LKVATCodeViewModel
        Get
            ' Unlike the approver lookup, there is no early exit for an empty VATCode. Resolution
            ' depends only on VATCodeLK being loaded and an entry's ID equalling VATCode.
            If VATCodeLK Is Nothing Then
                Return Nothing
            End If

            ' Update the Model if reference does not.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                ' Clearing first ensures a key with no matching entry yields Nothing instead of
                ' the previously cached VAT code.
                m_VATCode_VATCodeLK = Nothing

                ' A linear scan of VATCodeLK in order; the first entry with a matching ID is
                ' cached and returned.
                For Each model In VATCodeLK
                    If model.ID = VATCode Then
                        m_VATCode_VATCodeLK = model
                        Exit For
                    End If
                Next
            End If
            ' The cached entry is reused on later reads until VATCode changes, which avoids
            ' rescanning the list on each access.
            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Assigning Nothing only clears the cache; VATCode keeps its value, so the next read
            ' finds the same entry again.
            m_VATCode_VATCodeLK = value
            ' There is no Is Nothing clause here, unlike the ApprovedBy setter; the key is
            ' compared directly with the entry's ID.
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (VATCode <> m_VATCode_VATCodeLK.ID) Then
                VATCode = m_VATCode_VATCodeLK.ID
                ' The record is flagged modified only when the VAT key actually changes.
                MyBase.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The VAT code's display name is read through VATCode_VATCodeLK, so it reflects the current
    ''' key on each read.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Taking a local copy keeps the null check and the DisplayName read on the same
            ' resolved entry.
            Dim model = VATCode_VATCodeLK
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.DisplayName
        End Get
    End Property

#End Region


End Class
