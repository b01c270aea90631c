' Exposes read-only display fields for a refund list item's creating user and authorising user.
' Most fields come as a trio of properties: a value, a label and a visibility flag. Values are
' read through a lookup user view model and fall back to bracketed placeholders or False in design
' mode. Labels take a user-supplied override first and translated text second. Visibility asks
' user code first; if that is not handled, View mode hides empty values and every other mode shows
' them. AuthorisedBy_UserLK resolves and caches the lookup user for the AuthorisedBy ID, and every
' AuthorisedBy_ value property reads through it.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core


Partial Public Class DLRefundViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Fields"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Decides visibility in three steps: user code may force Hidden or Visible, NotHandled falls
    ''' back to a rule based on the mode and the value, and any other result hides the field. For
    ''' example, a first name of "Ann" in View mode is shown, while an empty first name in View mode
    ''' is hidden.
    ''' </summary>
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            ' The key passed is the property's own name, so user code can target this field
            ' without affecting AuthorisedBy_FirstName.
            Select Case Me.UserCodeCheckVisibility("CreatedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string = treats Nothing as equal to "", so a value of Nothing, for
                        ' example when no creating user is resolved, also hides the field in View
                        ' mode.
                        If CreatedBy_FirstName = "" Then Return False
                        Return True
                    End If
                    ' Outside View mode the field stays visible even when empty, so an editing
                    ' form still shows the slot.
                    Return True
                ' Any enum value other than the three handled above hides the field instead of
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the LastName column of tblContact with a 30-character
    ''' limit. The property itself has no setter.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            ' In design mode a bracketed placeholder is returned, so the designer renders text
            ' without needing lookup data.
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                ' The null-conditional returns Nothing when CreatedBy_UserLK is Nothing, rather
                ' than throwing.
                Return CreatedBy_UserLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim labelText As String = ""
            ' UserGetLabelDsc gets the first chance to fill labelText. When it returns False, the
            ' text comes from GetTextString with the key "LastName" and the default "Last Name".
            ' AuthorisedBy_LastName_Label uses the same key, so both labels match unless one is
            ' overridden by its property name.
            If Not UserGetLabelDsc("CreatedBy_LastName", labelText) Then labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            ' Same three-way rule as CreatedBy_FirstName_Visible, keyed on "CreatedBy_LastName".
            Select Case Me.UserCodeCheckVisibility("CreatedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reads the value property, so in View mode a missing lookup user hides
                        ' the field just as an empty last name does.
                        If CreatedBy_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Returns Nothing when no creating user is resolved, and the visibility check
                ' below then treats it as empty.
                Return CreatedBy_UserLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim labelText As String = ""
            ' The key "Mobile1" falls back to the default text "Mobile 1" when no override is
            ' supplied.
            If Not UserGetLabelDsc("CreatedBy_Mobile1", labelText) Then labelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A mobile value of "" or Nothing is hidden only in View mode; in any
                        ' other mode it is still shown.
                        If CreatedBy_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable Guid, so emptiness is tested with HasValue below rather than
    ''' compared with "".
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed parsed Guid, so HasValue is True and the visibility
                ' check shows the field in the designer.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional on a Guid? member yields Nothing when CreatedBy_UserLK is
                ' Nothing.
                result = CreatedBy_UserLK?.ZendevioContactID
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CreatedBy_ZendevioContactID", labelText) Then labelText = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a Guid? without a value hides the field, whether the
                        ' lookup user is missing or holds no ID.
                        If Not CreatedBy_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field never counts as empty, so its visibility does not depend on its value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(..., False) turns the Boolean? produced by ?. into False when there is no
                ' lookup user, so this property never returns Nothing.
                Return If(CreatedBy_UserLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CreatedBy_BlockAllCommunication", labelText) Then labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' Under NotHandled both branches return True, so only user code returning
                    ' Hidden, or an unlisted enum value, can hide this field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This field maps to tblUser rather than tblContact, but it is still read through the same
    ''' lookup user.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property CreatedBy_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing lookup user reads as False, which cannot be told apart from a user
                ' whose Archive flag is False.
                Return If(CreatedBy_UserLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CreatedBy_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' Like the other Boolean fields, NotHandled shows the field in every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the lookup user for the AuthorisedBy ID and caches it in m_AuthorisedBy_UserLK. The
    ''' cache is refreshed only when it is empty or holds a different ID. Every AuthorisedBy_ value
    ''' property calls this getter on each read.
    ''' </summary>
    Public Property AuthorisedBy_UserLK As LKUserViewModel
        Get
            ' With no AuthorisedBy ID the getter returns Nothing at once and leaves the cache
            ' untouched.
            If AuthorisedBy.HasValue Then
                ' GetType() Is GetType(UserViewModel) matches the exact type only, so a subclass
                ' falls through to the list search. On a match, the card's own LKUserViewModel is
                ' returned without comparing it to AuthorisedBy and without using the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(UserViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso UserLK Is Nothing Then
                    Return Nothing
                Else
                    ' AuthorisedBy has a value at this point, so the ID comparison is well
                    ' defined. For example, if ID 7 is cached and AuthorisedBy becomes 9, the
                    ' cache is cleared and the list is searched again.
                    If m_AuthorisedBy_UserLK Is Nothing OrElse m_AuthorisedBy_UserLK.ID <> AuthorisedBy Then
                        ' The cache is cleared before searching, so a failed search returns
                        ' Nothing rather than a user for a previous ID.
                        m_AuthorisedBy_UserLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            Dim lkUser As LKUserViewModel
                            ' Whenever the item has a parent collection, the collection's
                            ' UserLK list is searched instead of the item's own. The first
                            ' entry with a matching ID wins, so with duplicate IDs later
                            ' entries are never used. If none matches, the getter returns
                            ' Nothing.
                            For Each lkUser In ParentCollection.UserLK
                                If lkUser.ID = AuthorisedBy Then
                                    m_AuthorisedBy_UserLK = lkUser
                                    Exit For
                                End If
                            Next
                        Else
                            ' Searches the item's own list with the same rule: the first matching
                            ' ID is stored and the loop stops.
                            For Each listUser As LKUserViewModel In UserLK
                                If listUser.ID = AuthorisedBy Then
                                    m_AuthorisedBy_UserLK = listUser
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' Repeated reads with an unchanged ID return the cached entry without scanning
                    ' the list again.
                    Return m_AuthorisedBy_UserLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKUserViewModel)
            ' The value is stored before the comparison. Assigning Nothing only clears the cache:
            ' AuthorisedBy is unchanged, so the next get searches for the same user again.
            m_AuthorisedBy_UserLK = value
            ' The Not HasValue test is needed because a lifted <> against a Nothing AuthorisedBy
            ' yields Nothing, not True. Example: AuthorisedBy is Nothing and the user's ID is 5;
            ' then Nothing <> 5 is Nothing, Not HasValue is True, and the ID is copied.
            If m_AuthorisedBy_UserLK IsNot Nothing AndAlso (AuthorisedBy <> m_AuthorisedBy_UserLK.ID OrElse Not AuthorisedBy.HasValue) Then
                ' Only a real change reaches this line, so re-selecting the current user does not
                ' mark anything modified.
                AuthorisedBy = m_AuthorisedBy_UserLK.ID
                ' An attached item flags its parent collection as modified; a detached item flags
                ' itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' DisplayName has no label or visibility pair in this part; it returns Nothing when no
    ''' authorising user is resolved.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return AuthorisedBy_UserLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Signatures allow up to 10000 characters, far more than the other text fields here.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property AuthorisedBy_EmailSignature As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            Else
                Return AuthorisedBy_UserLK?.EmailSignature
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_EmailSignature_Label As String
        Get
            Dim labelText As String = ""
            ' The key "EmailSignature" falls back to the default "Email Signature".
            If Not UserGetLabelDsc("AuthorisedBy_EmailSignature", labelText) Then labelText = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_EmailSignature_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing signature is hidden in View mode and shown in any
                        ' other mode.
                        If AuthorisedBy_EmailSignature = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing authorising user reads as False, so licence state cannot show whether
                ' a user was resolved at all.
                Return If(AuthorisedBy_UserLK?.LicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_LicenceAllocated", labelText) Then labelText = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' NotHandled shows this Boolean in every mode; only user code can hide it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property AuthorisedBy_Theme As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            Else
                ' Theme is read through the same cached lookup user as every other AuthorisedBy_
                ' field.
                Return AuthorisedBy_UserLK?.Theme
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Theme", labelText) Then labelText = EnsembleViewModel.GetTextString("Theme", "Theme")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty theme is hidden only in View mode.
                        If AuthorisedBy_Theme = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact, yet the value is read from the user lookup like the tblUser
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AuthorisedBy_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return AuthorisedBy_UserLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_WorkEmail_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_WorkEmail", labelText) Then labelText = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty work email, or one that is Nothing, is hidden in View mode and
                        ' shown in other modes.
                        If AuthorisedBy_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property AuthorisedBy_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                ' Email and WorkEmail are separate members of the lookup user and are exposed
                ' independently.
                Return AuthorisedBy_UserLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Email_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Email", labelText) Then labelText = EnsembleViewModel.GetTextString("Email", "Email")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as WorkEmail: hidden in View mode when "" or Nothing.
                        If AuthorisedBy_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Titles are limited to 10 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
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
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Title", labelText) Then labelText = EnsembleViewModel.GetTextString("Title", "Title")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty title is hidden in View mode.
                        If AuthorisedBy_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuthorisedBy_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Returns Nothing when AuthorisedBy_UserLK resolves to Nothing, for example when
                ' AuthorisedBy has no value.
                Return AuthorisedBy_UserLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_FirstName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_FirstName", labelText) Then labelText = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Keyed on "AuthorisedBy_FirstName", so user code can handle it apart from
                        ' the creating user's first name.
                        If AuthorisedBy_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuthorisedBy_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                ' Same source and 30-character limit as CreatedBy_LastName, but read through the
                ' authorising user.
                Return AuthorisedBy_UserLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LastName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_LastName", labelText) Then labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty last name is hidden in View mode.
                        If AuthorisedBy_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AuthorisedBy_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Returns Nothing when no authorising user is resolved.
                Return AuthorisedBy_UserLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Mobile1_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Mobile1", labelText) Then labelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty mobile value is hidden only in View mode.
                        If AuthorisedBy_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AuthorisedBy_ZendevioContactID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed parsed Guid, so the designer shows this field as
                ' having a value.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = AuthorisedBy_UserLK?.ZendevioContactID
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_ZendevioContactID", labelText) Then labelText = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a Guid? without a value hides the field.
                        If Not AuthorisedBy_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing authorising user gives False through the If coalescing.
                Return If(AuthorisedBy_UserLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_BlockAllCommunication", labelText) Then labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' NotHandled returns True in both branches, so this field is shown in every
                    ' mode unless user code hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property AuthorisedBy_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Reads the authorising user's Archive flag from tblUser, falling back to False.
                Return If(AuthorisedBy_UserLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Archive_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' As with the other Boolean fields, the mode makes no difference under
                    ' NotHandled.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds a new design-time instance on every read; nothing is cached, so two reads give two
    ''' separate objects.
    ''' </summary>
    Public Shared ReadOnly Property DLRefundViewModel_DesignMode As DLRefundViewModel
        Get
            ' The instance is built around an empty new collection, with Nothing for both the
            ' model and lookup arguments.
            Dim designViewModel As New DLRefundViewModel(New DLRefundViewModelCollection(), True, CType(Nothing, IBaseModel), CType(Nothing, ILKBaseViewModel))
            Dim designModel As New DLRefundModel()
            ' A fresh DLRefundModel is assigned after construction, since the constructor was
            ' given Nothing for the model.
            designViewModel.ItemModelBase = designModel
            Return designViewModel
        End Get
    End Property



#End Region


End Class
