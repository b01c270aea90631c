' Exposes read-only display fields from two related records, the debtor lookup held in
' Debtor_DebtorLK and the user whose ID is stored in AuthorisedBy, as flat properties on the
' refund view model. Most fields come with a matching _Label property, resolved from a
' user-configured label or else the language table, and a _Visible property that lets user code
' force the field on or off before applying a default rule. The user record is resolved by
' AuthorisedBy_UserLK, which searches the parent collection's UserLK list or this model's own
' UserLK list and caches the match in m_AuthorisedBy_UserLK. Every value getter returns a fixed
' placeholder in design mode so designers show something without loaded data.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel


#Region "Lookup`s"

#Region "Debtor"

#Region "Debtor_PostCode"

    ''' <summary>
    ''' Caption for the debtor post code field; the same two-step label lookup is repeated for every
    ''' field in this file.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim Label As String = ""

            ' UserGetLabelDsc fills Label and returns True when a user-defined caption exists for
            ' this field key; otherwise the language table is asked for the "PostCode" key, with
            ' "Post Code" passed as the second argument.
            If Not UserGetLabelDsc("Debtor_PostCode", Label) Then Label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")

            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the post code field is shown, using the same three-way pattern as every
    ''' other _Visible property here.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get

            ' A user-code result of false or true overrides everything; only the default result
            ' falls through to the view-mode rule below.
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    ' In Browse mode an empty value is hidden so read-only screens do not show
                    ' blank fields; in any other mode the field stays visible, even when empty, so
                    ' it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' VB string equality treats Nothing as equal to "", so a missing debtor
                        ' record also hides the field in Browse mode.
                        If Debtor_PostCode = "" Then Return False

                    End If

                    Return True

                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_PostCode


#Region "Debtor_Email"


    ''' <summary>
    ''' The VSEditor attribute names the tblContact Email column with MaxLength 100; the value
    ''' itself is read from the debtor lookup and cannot be set here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get

            ' Design-time placeholder, so the bound control shows text without a loaded debtor.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            ' The null-conditional read returns Nothing when no debtor lookup is loaded, which the
            ' Browse visibility rule then treats as empty.
            Return Debtor_DebtorLK?.Email

        End Get

    End Property

    ''' <summary>
    ''' Label for the debtor email, with the language key "Email" used when no user caption exists.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("Debtor_Email", Label) Then Label = XperiosLanguage.GetLanguageString("Email", "Email")

            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the debtor email; Browse mode hides it when the email is empty or the debtor
    ''' is not loaded.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' For example, a debtor whose Email is "" in Browse mode with default
                        ' visibility returns False here; the same debtor in any other view mode
                        ' falls through to True.
                        If Debtor_Email = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_Email


#Region "Debtor_FinanceEmail"


    ''' <summary>
    ''' Finance email of the debtor, read from the same debtor lookup as the ordinary email but from
    ''' a separate column.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            End If

            ' Returns Nothing when no debtor lookup is available.
            Return Debtor_DebtorLK?.FinanceEmail

        End Get

    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim Label As String = ""

            ' Falls back to the "FinanceEmail" language key when no user caption is configured.
            If Not UserGetLabelDsc("Debtor_FinanceEmail", Label) Then Label = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")

            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Empty or missing finance email hides the field only while browsing.
                        If Debtor_FinanceEmail = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_FinanceEmail


#Region "Debtor_Mobile1"


    ''' <summary>
    ''' First mobile number of the debtor, limited by the attribute to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            ' Nothing when the debtor lookup is absent.
            Return Debtor_DebtorLK?.Mobile1

        End Get

    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim Label As String = ""

            ' Language key "Mobile1" is the fallback caption source.
            If Not UserGetLabelDsc("Debtor_Mobile1", Label) Then Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")

            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Browse-mode rule: a missing or blank mobile number hides the field.
                        If Debtor_Mobile1 = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_Mobile1


#Region "Debtor_LandLine1"


    ''' <summary>
    ''' First land line of the debtor, with the same 20-character limit as the mobile number.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            ' Nothing when the debtor lookup is absent.
            Return Debtor_DebtorLK?.LandLine1

        End Get

    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("Debtor_LandLine1", Label) Then Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")

            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Blank land line hides the field in Browse mode only.
                        If Debtor_LandLine1 = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_LandLine1


#Region "Debtor_ZendevioContactID"


    ''' <summary>
    ''' Nullable Guid taken from the debtor lookup; unlike the string fields, absence is expressed
    ''' as Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid so the bound control has a non-null
                ' value to display.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing both when the debtor lookup is missing and when the debtor has no ID stored.
            Return Debtor_DebtorLK?.ZendevioContactID

        End Get

    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("Debtor_ZendevioContactID", Label) Then Label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")

            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Guid? cannot be compared with "", so emptiness is tested with Is
                        ' Nothing; a debtor without this ID is hidden while browsing.
                        If Debtor_ZendevioContactID Is Nothing Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_ZendevioContactID


#Region "Debtor_BlockAllCommunication"


    ''' <summary>
    ''' Boolean flag from the debtor's contact record; design mode reports False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Debtor_DebtorLK?.BlockAllCommunication

        End Get

    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", Label) Then Label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")

            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get

            ' Unlike the string fields there is no empty check here, since a Boolean always has a
            ' value to show.
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then

                    End If

                    ' With default visibility the flag is shown in every view mode, including
                    ' Browse.
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_BlockAllCommunication


#Region "Debtor_Archive"


    ''' <summary>
    ''' The archive flag comes from tblDebtor according to the attribute, while the fields above
    ''' name tblContact.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Debtor_DebtorLK?.Archive

        End Get

    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("Debtor_Archive", Label) Then Label = XperiosLanguage.GetLanguageString("Archive", "Archive")

            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get

            ' Same override handling as the other fields; the default case makes the flag visible
            ' regardless of view mode.
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then

                    End If

                    ' Default visibility ends here with True for every view mode.
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'Debtor_Archive


#End Region 'Debtor


#Region "AuthorisedBy"

#Region "AuthorisedBy_UserLK"

    ''' <summary>
    ''' Resolves the user record for the AuthorisedBy ID. When the parent collection's
    ''' ParentUpdateableViewModel is exactly of type UserViewModel (GetType Is, so subclasses do not
    ''' match), that model's LKUserViewModel is returned directly without comparing IDs or touching
    ''' the cache. Otherwise the record is looked up by ID in a UserLK list and remembered in
    ''' m_AuthorisedBy_UserLK, so repeated reads for the same ID skip the search.
    ''' </summary>
    Public Property AuthorisedBy_UserLK As LKUserViewModel
        Get
            ' No ID means nothing to resolve; this check runs before the parent-model shortcut, so
            ' even a UserViewModel parent yields Nothing here.
            If AuthorisedBy Is Nothing Then Return Nothing

            'If parent collection has a parent updateable view model (user configured lookup)
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then

                'Use the Parent updateable view models user look (as theres only one item in that collection)
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, UserViewModel).LKUserViewModel

            End If

            'If parent collection has the lookup populated (controller level - system change this doesnt cascade down the tree)
            If ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then Return Nothing

            ' Both early exits cover an unloaded lookup list: the parent collection's UserLK when
            ' there is a parent collection, otherwise this model's own UserLK.
            If ParentCollection Is Nothing AndAlso UserLK Is Nothing Then Return Nothing

            'Check to see if the last lookup record returned is the one being requested if so just return that value to save a lookup
            If m_AuthorisedBy_UserLK Is Nothing OrElse m_AuthorisedBy_UserLK.ID <> AuthorisedBy Then

                ' Clearing first means an ID with no match in the list leaves the cache empty, so
                ' the getter returns Nothing and searches again on the next read.
                m_AuthorisedBy_UserLK = Nothing

                'Lookup required value and cache it
                If ParentCollection IsNot Nothing Then

                    ' Linear search of the shared parent list; the first record whose ID equals
                    ' AuthorisedBy wins, so a duplicate ID later in the list is never returned.
                    For Each _AuthorisedBy_UserLK As LKUserViewModel In ParentCollection.UserLK

                        ' Example: AuthorisedBy = 7 with a cached record of ID 7 skips this loop
                        ' entirely; after AuthorisedBy changes to 9 the cached ID differs and this
                        ' search runs.
                        If _AuthorisedBy_UserLK.ID = AuthorisedBy Then
                            m_AuthorisedBy_UserLK = _AuthorisedBy_UserLK
                            Exit For
                        End If

                    Next

                Else

                    ' Without a parent collection the model's own UserLK list is searched with the
                    ' same first-match rule.
                    For Each _AuthorisedBy_UserLK As LKUserViewModel In UserLK

                        If _AuthorisedBy_UserLK.ID = AuthorisedBy Then
                            m_AuthorisedBy_UserLK = _AuthorisedBy_UserLK
                            Exit For
                        End If

                    Next

                End If

            End If

            '*****************************
            '* Return lookup record
            '*****************************


            Return m_AuthorisedBy_UserLK

        End Get

        Set(value As LKUserViewModel)

            ' The assigned record is cached as-is, so the next get returns it without searching as
            ' long as its ID still equals AuthorisedBy.
            m_AuthorisedBy_UserLK = value


            '*****************************
            '* Set the ID to reflect the change in the value
            '*****************************

            If m_AuthorisedBy_UserLK IsNot Nothing Then

                ' Comparing with a Nothing AuthorisedBy does not give True, so the second test is
                ' what lets a first assignment set the ID; assigning a record whose ID already
                ' matches changes nothing and marks nothing modified.
                If AuthorisedBy <> m_AuthorisedBy_UserLK.ID OrElse AuthorisedBy Is Nothing Then

                    ' Writing the ID keeps AuthorisedBy and the cached record in step, which the
                    ' getter's cache check relies on.
                    AuthorisedBy = m_AuthorisedBy_UserLK.ID

                    'If part of a collection mark the collection as modified to reflect the change
                    If Attached Then
                        ' An attached item reports its change through the owning collection's
                        ' Modified flag instead of its own.
                        ParentCollection.Modified = True
                    Else
                        ' A stand-alone model records the change on itself.
                        Modified = True
                    End If

                End If

            End If

        End Set

    End Property

    ''' <summary>
    ''' Cache shared by the AuthorisedBy_UserLK getter and setter; it is only trusted while its ID
    ''' equals AuthorisedBy, and assigning Nothing through the setter clears it without changing the
    ''' ID.
    ''' </summary>
    Protected m_AuthorisedBy_UserLK As LKUserViewModel


    ''' <summary>
    ''' Display name of the authorising user, for showing the user without a separate lookup
    ''' control.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_DisplayName As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' Goes through AuthorisedBy_UserLK, so it benefits from the cache and yields Nothing
            ' when no user resolves.
            Return AuthorisedBy_UserLK?.DisplayName

        End Get

    End Property

#Region "AuthorisedBy_EmailSignature"


    ''' <summary>
    ''' Email signature of the authorising user, allowed up to 10000 characters by the attribute.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property AuthorisedBy_EmailSignature As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(EmailSignature Value)"
            End If

            ' Nothing when AuthorisedBy is unset or no matching user is found in the lookup list.
            Return AuthorisedBy_UserLK?.EmailSignature

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_EmailSignature_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_EmailSignature", Label) Then Label = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")

            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Browse mode hides an empty or unresolved signature; other modes show the field.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_EmailSignature_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Each read of AuthorisedBy_EmailSignature resolves the user again through
                        ' AuthorisedBy_UserLK, normally served from the cache.
                        If AuthorisedBy_EmailSignature = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_EmailSignature


#Region "AuthorisedBy_LicenceAllocated"


    ''' <summary>
    ''' Boolean licence flag of the authorising user; design mode reports False.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated As Boolean
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Read through AuthorisedBy_UserLK like every other AuthorisedBy field.
            Return AuthorisedBy_UserLK?.LicenceAllocated

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_LicenceAllocated", Label) Then Label = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then

                    End If

                    ' Default visibility shows the flag in every view mode, since a Boolean has no
                    ' empty state to hide.
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_LicenceAllocated


#Region "AuthorisedBy_Theme"


    ''' <summary>
    ''' Theme of the authorising user, up to 50 characters.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property AuthorisedBy_Theme As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            End If

            ' Nothing when no user resolves for AuthorisedBy.
            Return AuthorisedBy_UserLK?.Theme

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_Theme", Label) Then Label = XperiosLanguage.GetLanguageString("Theme", "Theme")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Hidden while browsing when the theme is blank or the user cannot be
                        ' resolved.
                        If AuthorisedBy_Theme = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_Theme


#Region "AuthorisedBy_WorkEmail"


    ''' <summary>
    ''' Work email of the authorising user; the attribute names tblContact although the value is
    ''' read from the user lookup record.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AuthorisedBy_WorkEmail As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If

            ' Nothing when no user resolves.
            Return AuthorisedBy_UserLK?.WorkEmail

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_WorkEmail_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_WorkEmail", Label) Then Label = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Browse-mode empty rule, with Nothing counted as "".
                        If AuthorisedBy_WorkEmail = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_WorkEmail


#Region "AuthorisedBy_Email"


    ''' <summary>
    ''' General email of the authorising user, distinct from the work email above.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property AuthorisedBy_Email As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            ' Nothing when AuthorisedBy is unset or has no match.
            Return AuthorisedBy_UserLK?.Email

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_Email_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_Email", Label) Then Label = XperiosLanguage.GetLanguageString("Email", "Email")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Hidden while browsing if the email is empty or unresolved.
                        If AuthorisedBy_Email = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_Email


#Region "AuthorisedBy_Title"


    ''' <summary>
    ''' Title of the authorising user, up to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property AuthorisedBy_Title As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            ' Nothing when no user resolves.
            Return AuthorisedBy_UserLK?.Title

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_Title_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_Title", Label) Then Label = XperiosLanguage.GetLanguageString("Title", "Title")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' A blank title is hidden in Browse mode only.
                        If AuthorisedBy_Title = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_Title


#Region "AuthorisedBy_FirstName"


    ''' <summary>
    ''' First name of the authorising user, up to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuthorisedBy_FirstName As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            ' Nothing when no user resolves.
            Return AuthorisedBy_UserLK?.FirstName

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_FirstName_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_FirstName", Label) Then Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Browse-mode empty check on the first name.
                        If AuthorisedBy_FirstName = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_FirstName


#Region "AuthorisedBy_LastName"


    ''' <summary>
    ''' Last name of the authorising user, up to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuthorisedBy_LastName As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            ' Nothing when no user resolves.
            Return AuthorisedBy_UserLK?.LastName

        End Get

    End Property

    Public ReadOnly Property AuthorisedBy_LastName_Label As String
        Get
            Dim Label As String = ""

            If Not UserGetLabelDsc("AuthorisedBy_LastName", Label) Then Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")

            Return Label
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuthorisedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.false
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.true
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.default

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' Browse-mode empty check on the last name.
                        If AuthorisedBy_LastName = "" Then Return False

                    End If

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region 'AuthorisedBy_LastName


#Region "AuthorisedBy_Mobile1"


    ''' <summary>
    ''' First mobile number of the authorising user; unlike the other fields it has no companion
    ''' label or visibility property in this file.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AuthorisedBy_Mobile1 As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            ' Nothing when AuthorisedBy is unset or no matching user is found.
            Return AuthorisedBy_UserLK?.Mobile1

        End Get

    End Property

#End Region 'AuthorisedBy_Mobile1


#End Region 'AuthorisedBy_UserLK

#End Region 'AuthorisedBy


#End Region 'Lookup`s


End Class 'DLRefundViewModel
