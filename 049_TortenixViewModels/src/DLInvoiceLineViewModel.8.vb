' Gives an invoice line item read-only views of the user who authorised it and of its service
' type, each backed by a lookup. Two lookup properties, AuthorisedBy_UserLK and
' ServiceType_ServiceTypeLK, turn the stored IDs AuthorisedBy and ServiceType into lookup view
' models. They take the lookup from the parent record card, from the parent collection's shared
' list, or from the item's own list, and cache the match. The value properties each read one field
' through those lookups, or return fixed text in design mode. Most are paired with a _Label
' property (user override, else localized text) and a _Visible property driven by
' UserCodeCheckVisibility and ViewMode. Setting a lookup writes its ID back and flags the item or
' its collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Model Properties"
    ''' <summary>
    ''' Resolves AuthorisedBy to a user lookup entry. Every AuthorisedBy_* value property below
    ''' reads through this getter, so its fallbacks decide what they all show. The result is cached
    ''' in m_AuthorisedBy_UserLK and only searched again when the cached entry's ID no longer equals
    ''' AuthorisedBy.
    ''' </summary>
    Public Property AuthorisedBy_UserLK As LKUserViewModel
        Get
            ' Reads as (AuthorisedBy Is Nothing) = False. With no ID set, control falls to the
            ' final Return Nothing and the cache is neither read nor changed.
            If AuthorisedBy Is Nothing = False Then
                ' When the owning collection sits under a user record card, that card's own lookup
                ' is returned at once. This ignores both the AuthorisedBy value and the cache.
                If ParentCollection IsNot Nothing _
                        AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing _
                        AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(UserViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso UserLK Is Nothing Then
                    Return Nothing
                End If
                ' Cache check. Example: if the cached entry has ID 5 and AuthorisedBy is 5, it is
                ' returned without a scan. If AuthorisedBy has since become 7, the list is scanned
                ' again.
                If m_AuthorisedBy_UserLK Is Nothing OrElse m_AuthorisedBy_UserLK.ID <> AuthorisedBy Then
                    ' Cleared before the scan so that an ID with no match gives Nothing rather
                    ' than the previous user. The empty cache then forces another scan on the next
                    ' read.
                    m_AuthorisedBy_UserLK = Nothing
                    ' The shared list of the parent collection is preferred whenever the item
                    ' belongs to one. The item's own UserLK is used only for a detached item.
                    If ParentCollection IsNot Nothing Then
                        For Each itm In ParentCollection.UserLK
                            ' Linear scan where the first entry with a matching ID wins. Any later
                            ' duplicate IDs in the list are never returned.
                            If itm.ID = AuthorisedBy Then
                                m_AuthorisedBy_UserLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        For Each itm In UserLK
                            If itm.ID = AuthorisedBy Then
                                m_AuthorisedBy_UserLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_AuthorisedBy_UserLK
            End If
            Return Nothing
        End Get
        Set(value As LKUserViewModel)
            ' The cache is assigned even when value is Nothing. In that case AuthorisedBy is left
            ' unchanged, so the next read finds an empty cache and picks the user again by the old
            ' ID.
            m_AuthorisedBy_UserLK = value
            ' The extra Is Nothing test makes sure an unset AuthorisedBy is filled in even when
            ' the <> comparison does not yield True for a missing value. Reassigning the user who
            ' is already set changes nothing and raises no modified flag.
            If m_AuthorisedBy_UserLK IsNot Nothing AndAlso (AuthorisedBy <> m_AuthorisedBy_UserLK.ID OrElse AuthorisedBy Is Nothing) Then
                AuthorisedBy = m_AuthorisedBy_UserLK.ID
                ' An attached item reports the change through its ParentCollection. A standalone
                ' item marks itself as modified.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Has no _Label or _Visible partner. The null-conditional gives Nothing whenever
    ''' AuthorisedBy_UserLK resolves to no user.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_DisplayName As String
        Get
            ' Design mode returns fixed text and never touches the lookup, so a designer can
            ' render the field without any loaded data.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return AuthorisedBy_UserLK?.DisplayName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Value comes from the resolved user entry. It is Nothing when no user resolves, including
    ''' when AuthorisedBy is unset. The attribute records the table, the column and a MaxLength of
    ''' 10000.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)> _
    Public ReadOnly Property AuthorisedBy_EmailSignature As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            Else
                Return AuthorisedBy_UserLK?.EmailSignature
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label pattern shared by every _Label property here. UserGetLabelDsc fills lbl by reference
    ''' and returns True when an override exists. Otherwise GetTextString looks up the key
    ''' "EmailSignature" and falls back to the English default "Email Signature".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_EmailSignature_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_EmailSignature), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility pattern: Hidden gives False and Visible gives True. VisibleData hides the field
    ''' only in Normal view mode when the value is empty. Because VB treats a Nothing string as
    ''' equal to "", a missing user hides it just as an empty signature does.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_EmailSignature))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_EmailSignature = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any view mode other than Normal, a VisibleData field stays shown even
                        ' when empty.
                        Return True
                    End If
                ' Any other visibility result, including values outside the three handled ones,
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag read from the resolved user. In design mode it is always False.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return AuthorisedBy_UserLK?.LicenceAllocated
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the key "LicenceAllocated" with the default "Licence Allocated" when no user override
    ''' label exists.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_LicenceAllocated), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' For this Boolean field both VisibleData branches return True, so VisibleData behaves exactly
    ''' like Visible. Only Hidden or an unhandled result hides it.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_LicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Theme string from the resolved user, with a MaxLength of 50. It is Nothing when no user
    ''' resolves.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)> _
    Public ReadOnly Property AuthorisedBy_Theme As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            Else
                Return AuthorisedBy_UserLK?.Theme
            End If
        End Get
    End Property
    ''' <summary>
    ''' Key and default are both "Theme" unless UserGetLabelDsc supplies an override.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Theme_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_Theme), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other strings. In Normal mode under VisibleData, a Nothing or empty theme
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Theme))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_Theme = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact, yet the value is still read from the user lookup entry like
    ''' the tblUser fields above.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
    Public ReadOnly Property AuthorisedBy_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return AuthorisedBy_UserLK?.WorkEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "WorkEmail" with the default "Work Email".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_WorkEmail), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In Normal mode under VisibleData, it is hidden when no user resolves or the work email is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Email from the resolved user, with a MaxLength of 100 on tblContact.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property AuthorisedBy_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return AuthorisedBy_UserLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_Email_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_Email), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same empty-string test as the other text fields. In VB a Nothing email compares equal to "".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Title from the resolved user, with a MaxLength of 10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property AuthorisedBy_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                Return AuthorisedBy_UserLK?.Title
            End If
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_Title_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_Title), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Under VisibleData in Normal mode, an empty or missing title hides the field. Any other view
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First name from the resolved user, with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property AuthorisedBy_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Return AuthorisedBy_UserLK?.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "FirstName" with the default "First Name".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_FirstName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_FirstName), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Normal mode under VisibleData when the first name is Nothing or "".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last name from the resolved user, with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property AuthorisedBy_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return AuthorisedBy_UserLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_LastName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_LastName), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same VisibleData rule as the first name, applied to the last name.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mobile number from the resolved user, with a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property AuthorisedBy_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return AuthorisedBy_UserLK?.Mobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "Mobile1" with the default "Mobile 1".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_Mobile1), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Normal mode under VisibleData when the mobile number is empty or no user resolves.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If AuthorisedBy_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from the resolved user. In design mode a fixed Guid constant is returned
    ''' instead of reaching the lookup.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AuthorisedBy_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                Return AuthorisedBy_UserLK?.ZendevioContactID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "ZendevioContactID" with the default "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_ZendevioContactID), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A Guid? cannot be compared with "", so emptiness here means Is Nothing.
                        ' This covers both an unset ID and a user that did not resolve.
                        If AuthorisedBy_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag read from the resolved user. In design mode it is always False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return AuthorisedBy_UserLK?.BlockAllCommunication
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "BlockAllCommunication" with the default "Block All Communication".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_BlockAllCommunication), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' As with the other Boolean fields, both VisibleData branches return True, so the flag is
    ''' shown unless the result is Hidden or unhandled.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive flag of the resolved user. In design mode it is always False.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property AuthorisedBy_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return AuthorisedBy_UserLK?.Archive
            End If
        End Get
    End Property
    ''' <summary>
    ''' Key and default are both "Archive" unless an override label exists.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_Archive), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Both VisibleData branches return True, so only Hidden or an unhandled result hides it.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Resolves ServiceType to a service-type lookup entry, with the same order and caching as
    ''' AuthorisedBy_UserLK. Unlike that getter, there is no early return for an unset ID. The
    ''' parent-card and list checks run first, and the scan then compares every entry's ID with
    ''' ServiceType.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' When the owning collection belongs to a service-type record card, that card's own
            ' lookup is returned regardless of ServiceType.
            If ParentCollection IsNot Nothing _
                AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing _
                AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' Reuses the cached entry while its ID still equals ServiceType. A changed ID
                ' clears the cache and rescans, and a failed scan leaves the cache empty.
                If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                    m_ServiceType_ServiceTypeLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        ' First matching ID wins, and the loop stops at once.
                        For Each itm In ParentCollection.ServiceTypeLK
                            If itm.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        For Each itm In ServiceTypeLK
                            If itm.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Assigning Nothing clears the cache without touching ServiceType. A change is
            ' detected only through <>, and only a real change of ID raises the modified flag.
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached item flags its ParentCollection, and a standalone item flags itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Display name of the resolved service type, or Nothing when none resolves.
    ''' </summary>
    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return ServiceType_ServiceTypeLK?.DisplayName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Description from the resolved service type, with a MaxLength of 100.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)> _
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "ServiceTypeDsc" with the default "Service Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_ServiceTypeDsc), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In Normal mode under VisibleData, it is hidden when the description is empty or no service
    ''' type resolves.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Category code from the resolved service type. In design mode it returns 1, which the
    ''' formatter below shows as "Centre Direct Tuition".
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue may supply the display text by reference. Otherwise the code is mapped
    ''' through a fixed table. Example: 10 gives "Indirect Tuition" and 8 gives "Pupil 1 to 1
    ''' Tuition". Any code not listed, such as 0 or 11, gives "". The cases are distinct values, so
    ''' their order does not matter.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim fv As String = ""
            If UserGetFormattedValue(NameOf(ServiceType_ServiceTypeCategory), fv) = False Then
                Select Case ServiceType_ServiceTypeCategory
                    Case 1
                        fv = "Centre Direct Tuition"
                    Case 10
                        fv = "Indirect Tuition"
                    Case 2
                        fv = "Event"
                    Case 3
                        fv = "School Direct Tuition"
                    Case 4
                        fv = "Group Membership"
                    Case 5
                        fv = "Audition"
                    Case 6
                        fv = "Hire"
                    Case 7
                        fv = "Exams Sessions"
                    Case 8
                        fv = "Pupil 1 to 1 Tuition"
                    Case 9
                        fv = "Study"
                    Case Else
                        fv = ""
                End Select
            End If
            Return fv
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "ServiceTypeCategory" with the default "Service Type Category".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_ServiceTypeCategory), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Both VisibleData branches return True, so the category is hidden only by Hidden or an
    ''' unhandled result.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Department ID from the resolved service type. In design mode a fixed Guid constant is
    ''' returned.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                Return ServiceType_ServiceTypeLK?.Department
            End If
        End Get
    End Property
    ''' <summary>
    ''' Key and default are both "Department" unless an override label exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_Department), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("Department", "Department")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Department))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Emptiness for this Guid? is Is Nothing. It is true for a service type
                        ' with no department and for a line whose service type did not resolve.
                        If ServiceType_Department Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Terms URL from the resolved service type, with a MaxLength of 255. It has a label but no
    ''' _Visible partner in this class.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)> _
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            Else
                Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "TermsAndConditionsURL" with the default "Terms And Conditions URL".
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_TermsAndConditionsURL), lbl) = False Then
                lbl = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return lbl
        End Get
    End Property

#End Region

End Class
