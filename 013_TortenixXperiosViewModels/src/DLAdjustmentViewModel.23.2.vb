' Resolves the two user keys of an adjustment record, CreatedBy and AuthorisedBy, to
' LKUserViewModel lookup entries. It exposes read-only "peek" properties that read fields of the
' resolved user, most paired with a label and a visibility property for the UI. Resolution prefers
' the owning collection's parent when that parent is a UserViewModel. Otherwise it scans the
' collection's shared UserLK list or, for a record outside a collection, its own UserLK list, and
' caches the hit in a backing field. Every peek property calls a lookup getter, so reading one may
' trigger a scan. Setting a lookup copies its ID back into the key and flags the collection or the
' record as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel

#Region " ** VisibilityCheck: Subsidy_Archive"
#End Region

#Region " ** ForeignKeyLookup: UserLK(CreatedBy)"
    ''' <summary>
    ''' Cached lookup for CreatedBy. It is reused while its ID still equals CreatedBy and is
    ''' replaced by the next successful scan once the two differ.
    ''' </summary>
    Private m_CreatedBy_UserLK As LKUserViewModel
    ''' <summary>
    ''' The getter checks in this order: the parent-user shortcut, a missing lookup list, then the
    ''' cache; only the last branch scans. The setter is the one path in this property that changes
    ''' CreatedBy and raises a modified flag.
    ''' </summary>
    Public Property CreatedBy_UserLK As LKUserViewModel
        Get
            ' When the rows belong to a UserViewModel, that parent's own lookup is returned
            ' without comparing CreatedBy and without touching the cache. GetType Is
            ' GetType(UserViewModel) matches the exact runtime type only, so a parent of a derived
            ' type falls through to the list scan.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then
                Dim parentUser As UserViewModel = ParentCollection.ParentUpdateableViewModel
                Return parentUser.LKUserViewModel

            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                ' The collection is present but its lookup list is not loaded. Nothing is returned
                ' even if the cache still holds an entry, so the peek properties read empty rather
                ' than showing an earlier user.
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso UserLK Is Nothing Then
                ' The same rule applies to a record that has no collection and whose own lookup
                ' list is not loaded.
                Return Nothing
            ElseIf m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> Me.CreatedBy Then
                ' Rows in a collection share the collection's list, and a standalone record uses
                ' its own. Example: the cache holds ID 3, CreatedBy is changed to 8, and the list
                ' has an entry with ID 8. The field now points at that entry, and later reads skip
                ' the scan until CreatedBy changes again.
                If Not ParentCollection Is Nothing Then
                    For Each lkUserVM As LKUserViewModel In ParentCollection.UserLK
                        ' This is a linear scan. The first entry with a matching ID wins and Exit
                        ' For stops there, so a list with duplicate IDs resolves to the earliest
                        ' one.
                        If lkUserVM.ID = Me.CreatedBy Then
                            Me.m_CreatedBy_UserLK = lkUserVM
                            Exit For
                        End If
                    Next
                Else
                    For Each lkUserVM As LKUserViewModel In UserLK
                        If lkUserVM.ID = Me.CreatedBy Then
                            Me.m_CreatedBy_UserLK = lkUserVM
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Returns Nothing if no scan has found a match and nothing was assigned through the
            ' setter.
            Return Me.m_CreatedBy_UserLK
        End Get
        Set(ByVal value As LKUserViewModel)
            ' The value is stored before any check. Assigning Nothing therefore clears the cache
            ' while leaving CreatedBy as it was.
            Me.m_CreatedBy_UserLK = value
            ' The key is written and a modified flag raised only when the ID actually changes, so
            ' reassigning the same user leaves the record unmodified.
            If Not m_CreatedBy_UserLK Is Nothing AndAlso CreatedBy <> Me.m_CreatedBy_UserLK.ID Then
                Me.CreatedBy = m_CreatedBy_UserLK.ID
                ' An attached row reports the change on its ParentCollection; a detached one
                ' reports it on itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ' ** Peek Values **
    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            ' In design mode a placeholder string is returned, so the designer has text to show
            ' without any lookup data.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' The null-conditional yields Nothing when no user resolves, instead of throwing.
                Return CreatedBy_UserLK?.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' UserCodeCheckVisibility is consulted first. Hidden and Visible are final, Default defers to
    ''' ViewMode, and any other value hides the field. Both ViewMode branches here return True, so
    ''' under Default the field always shows.
    ''' </summary>
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries table, column and a 50-character limit as metadata; this property
    ''' itself only reads the value from the resolved user.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            Else
                Return CreatedBy_UserLK?.Theme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label text for the CreatedBy Theme field, overridable per user code.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc gets the first chance to supply the text through label. When it
            ' returns False, the language lookup is used with key "Theme", and its second argument
            ' is the default text.
            If Not UserGetLabelDsc("CreatedBy_Theme", label) Then label = GetLanguageString("Theme", "Theme")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' This follows the same Hidden/Visible/Default pattern as the other visibility properties,
    ''' with an added empty-value rule in Search mode.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Theme")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode an empty value hides the field. VB's string "="
                            ' treats Nothing as "", so an unresolved user, which gives Nothing
                            ' here, hides it as well.
                            If CreatedBy_Theme = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This column comes from the contact table rather than the user table and is limited to 100
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return CreatedBy_UserLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim label As String = ""
            ' Falls back to the "WorkEmail" language key, with "Work Email" as the default text.
            If Not UserGetLabelDsc("CreatedBy_WorkEmail", label) Then label = GetLanguageString("WorkEmail", "Work Email")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_WorkEmail")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Nothing or "" hides the field in Search mode; every other mode shows
                            ' it regardless of content.
                            If CreatedBy_WorkEmail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is another contact-table column with a 100-character limit, read through the same
    ''' CreatedBy lookup.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return CreatedBy_UserLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim label As String = ""
            ' The language key and the default text are both "Email".
            If Not UserGetLabelDsc("CreatedBy_Email", label) Then label = GetLanguageString("Email", "Email")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Email")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode the field is hidden when the email is empty or the
                            ' user is unresolved.
                            If CreatedBy_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The contact title column is limited to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return CreatedBy_UserLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim label As String = ""
            ' Falls back to the "Title" language key when UserGetLabelDsc supplies nothing.
            If Not UserGetLabelDsc("CreatedBy_Title", label) Then label = GetLanguageString("Title", "Title")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Title")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode the field is hidden for an empty or unresolved title.
                            If CreatedBy_Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The contact first-name column is limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return CreatedBy_UserLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim label As String = ""
            ' The language key "FirstName" has the spaced default "First Name".
            If Not UserGetLabelDsc("CreatedBy_FirstName", label) Then label = GetLanguageString("FirstName", "First Name")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_FirstName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode the field is hidden when there is no first name to
                            ' show.
                            If CreatedBy_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The contact last-name column is limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return CreatedBy_UserLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CreatedBy_LastName", label) Then label = GetLanguageString("LastName", "Last Name")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_LastName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode the field is hidden when the last name is empty or
                            ' Nothing.
                            If CreatedBy_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The contact mobile column is limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return CreatedBy_UserLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CreatedBy_Mobile1", label) Then label = GetLanguageString("Mobile1", "Mobile 1")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Mobile1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode the field is hidden when there is no mobile number.
                            If CreatedBy_Mobile1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a nullable Guid, so an unresolved user gives a value without HasValue rather than a
    ''' default Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Nullable(Of Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid, so the designer gets a concrete value
                ' instead of Nothing.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return CreatedBy_UserLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            ' The language key "ZendevioContactID" has the spaced default "Zendevio Contact ID".
            If Not UserGetLabelDsc("CreatedBy_ZendevioContactID", label) Then label = GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return label
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A Guid cannot be compared with "", so the Search-mode emptiness test
                            ' uses HasValue instead; a missing ID hides the field.
                            If Not CreatedBy_ZendevioContactID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Boolean peek, and design mode returns False as its placeholder.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return CreatedBy_UserLK?.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CreatedBy_BlockAllCommunication", label) Then label = GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The visibility has no emptiness test for a Boolean, so Search mode shows the field just like
    ''' any other mode.
    ''' </summary>
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This Boolean comes from the user table, not the contact table.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property CreatedBy_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return CreatedBy_UserLK?.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CreatedBy_Archive", label) Then label = GetLanguageString("Archive", "Archive")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' As with the other Boolean peeks, the Default setting shows the field in every view mode.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " ** ForeignKeyLookup: UserLK(AuthorisedBy)"
    ''' <summary>
    ''' Cached lookup for the nullable AuthorisedBy key, refreshed by the same ID-mismatch rule as
    ''' the CreatedBy cache.
    ''' </summary>
    Private m_AuthorisedBy_UserLK As LKUserViewModel
    Public Property AuthorisedBy_UserLK As LKUserViewModel
        Get
            ' With no AuthorisedBy value there is no authoriser. Nothing is returned before any
            ' other branch, including the parent-user shortcut, and the cache is left as it is.
            If AuthorisedBy.HasValue Then
                ' Reached only when AuthorisedBy has a value; from here it behaves like the
                ' CreatedBy getter, including returning the parent user unconditionally.
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then
                    Dim parentUser As UserViewModel = ParentCollection.ParentUpdateableViewModel
                    Return parentUser.LKUserViewModel

                ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso UserLK Is Nothing Then
                    Return Nothing
                ElseIf m_AuthorisedBy_UserLK Is Nothing OrElse m_AuthorisedBy_UserLK.ID <> Me.AuthorisedBy Then
                    ' Because HasValue was checked above, the ID comparisons in both scans compare
                    ' two real values rather than a lifted Nothing.
                    If Not ParentCollection Is Nothing Then
                        For Each lkUserVM As LKUserViewModel In ParentCollection.UserLK
                            If lkUserVM.ID = Me.AuthorisedBy Then
                                Me.m_AuthorisedBy_UserLK = lkUserVM
                                Exit For
                            End If
                        Next
                    Else
                        For Each lkUserVM As LKUserViewModel In UserLK
                            If lkUserVM.ID = Me.AuthorisedBy Then
                                Me.m_AuthorisedBy_UserLK = lkUserVM
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Returns the cached or newly found entry, or Nothing if no scan has matched.
                Return Me.m_AuthorisedBy_UserLK
            Else
                ' Reached whenever AuthorisedBy is empty, whatever the cache holds.
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKUserViewModel)
            ' Assigning Nothing clears the cache but does not clear AuthorisedBy.
            Me.m_AuthorisedBy_UserLK = value
            ' The HasValue test comes first because comparing with an empty nullable yields
            ' Nothing rather than True, which If treats as False. Without the test, a first
            ' assignment would never be written. Example: AuthorisedBy is empty and the value has
            ' ID 12. Not HasValue is True, so AuthorisedBy becomes 12 and a modified flag is
            ' raised.
            If Not m_AuthorisedBy_UserLK Is Nothing AndAlso (Not AuthorisedBy.HasValue OrElse AuthorisedBy <> Me.m_AuthorisedBy_UserLK.ID) Then
                Me.AuthorisedBy = m_AuthorisedBy_UserLK.ID
                ' As with CreatedBy, an attached row flags its collection and a detached row flags
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ' ** Peek Values **
    Public ReadOnly Property AuthorisedBy_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Returns Nothing both when AuthorisedBy is empty and when no lookup entry
                ' matches.
                Return AuthorisedBy_UserLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user-table signature column allows up to 10000 characters.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property AuthorisedBy_EmailSignature As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(EmailSignature Value)"
            Else
                Return AuthorisedBy_UserLK?.EmailSignature
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_EmailSignature_Label As String
        Get
            Dim label As String = ""
            ' Falls back to the "EmailSignature" language key with "Email Signature" as the
            ' default.
            If Not UserGetLabelDsc("AuthorisedBy_EmailSignature", label) Then label = GetLanguageString("EmailSignature", "Email Signature")
            Return label
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_EmailSignature")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode an empty signature, or no authoriser at all, hides
                            ' the field.
                            If AuthorisedBy_EmailSignature = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This Boolean is read through the AuthorisedBy lookup, and design mode returns False.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return AuthorisedBy_UserLK?.LicenceAllocated
            End If
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_LicenceAllocated", label) Then label = GetLanguageString("LicenceAllocated", "Licence Allocated")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The Default setting shows the field in both view modes; only Hidden or an unlisted enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_LicenceAllocated")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same column and limit as the CreatedBy theme, but resolved through the AuthorisedBy user.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property AuthorisedBy_Theme As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            Else
                Return AuthorisedBy_UserLK?.Theme
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Label As String
        Get
            Dim label As String = ""
            ' Uses the same "Theme" language key as the CreatedBy label, but a separate override
            ' name, so UserGetLabelDsc can label the two differently.
            If Not UserGetLabelDsc("AuthorisedBy_Theme", label) Then label = GetLanguageString("Theme", "Theme")
            Return label
        End Get
    End Property

#End Region

End Class
