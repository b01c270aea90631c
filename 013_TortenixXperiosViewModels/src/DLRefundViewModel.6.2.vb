Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy.Interfaces

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

#Region "Properties Mapped Onto LKUserViewModels"

#Region "AuthorisedBy - LKUserViewModels"

#Region "Mobile1"

    Public ReadOnly Property AuthorisedBy_Mobile1_Label As String
        Get
            Dim strResult As String = ""
            ' A caption from UserGetLabelDsc takes precedence, and it is looked up by the
            ' prefixed property name. That lets AuthorisedBy_Mobile1 and CreatedBy_Mobile1
            ' carry different captions. Only when it returns False is the shared language key
            ' used, with the English text as its default.
            If UserGetLabelDsc(NameOf(AuthorisedBy_Mobile1), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule used by every _Visible property in this class. FalseConst hides the
    ''' field, TrueConst shows it, and any other enum value also hides it. ByData always shows
    ''' the field while editing. In Read mode it hides the field when it holds no data.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In VB, comparing a string to "" with = is also True for Nothing. So
                        ' both an unresolved user and an empty value hide the field in Read
                        ' mode.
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

#End Region 'Mobile1

#Region "ZendevioContactID"

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AuthorisedBy_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed placeholder and never reads AuthorisedBy_UserLK, so
            ' the designer needs no loaded data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no authorising user is resolved.
            Return AuthorisedBy_UserLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_ZendevioContactID), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The Is Nothing test is what hides a contact ID that has no value
                        ' while in Read mode.
                        If AuthorisedBy_ZendevioContactID = Nothing OrElse
                           AuthorisedBy_ZendevioContactID Is Nothing Then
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

#End Region 'ZendevioContactID

#Region "BlockAllCommunication"
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' An unresolved user reads as False rather than failing, because the property is a
            ' plain Boolean.
            Return If(AuthorisedBy_UserLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_BlockAllCommunication), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    ' A Boolean always has a value, so ByData shows it in both modes. Only
                    ' FalseConst or an unknown result hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'BlockAllCommunication

#Region "Archive"
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property AuthorisedBy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(AuthorisedBy_UserLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Archive_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(AuthorisedBy_Archive), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuthorisedBy_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Archive

#End Region 'AuthorisedBy

#Region "CreatedBy - LKUserViewModels"

#Region "CreatedBy_UserLK"
    ''' <summary>
    ''' Resolves the creating user's lookup entry. The branches are checked in order, and the
    ''' first that applies decides the result.
    ''' </summary>
    Public Property CreatedBy_UserLK As LKUserViewModel
        Get
            Dim vm As LKUserViewModel

            ' This is an exact type test, so a subclass of UserViewModel does not take this
            ' branch. When it does apply, the parent user's own lookup entry is returned
            ' whatever CreatedBy holds. The cached field is neither read nor updated in that
            ' case.
            If Not ParentCollection?.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, UserViewModel).LKUserViewModel
            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso Me.UserLK Is Nothing Then
                Return Nothing
            Else
                ' The list is scanned only when nothing is cached or the cached entry's ID no
                ' longer equals CreatedBy. A cache that still matches is returned without
                ' scanning. On duplicate IDs the first match wins.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> CreatedBy Then
                    If Not ParentCollection Is Nothing Then
                        For Each vm In ParentCollection.UserLK
                            If vm.ID = CreatedBy Then
                                m_CreatedBy_UserLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        For Each vm In UserLK
                            If vm.ID = CreatedBy Then
                                m_CreatedBy_UserLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            Return m_CreatedBy_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' The cache is replaced even by Nothing. Setting Nothing leaves CreatedBy
            ' unchanged, so the next read searches the list again.
            m_CreatedBy_UserLK = value
            If Not m_CreatedBy_UserLK Is Nothing Then
                ' CreatedBy is written, and the row flagged as modified, only when the ID
                ' really differs. Reassigning the same user therefore leaves the modified
                ' state as it was.
                If CreatedBy <> m_CreatedBy_UserLK.ID Then
                    CreatedBy = m_CreatedBy_UserLK.ID
                    ' An attached row marks its parent collection as modified rather than
                    ' itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property 'CreatedBy_UserLK
#End Region 'CreatedBy_UserLK

#Region "DisplayName"

    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing when no creator resolves; the value is not turned into "". The _Visible
            ' check still treats it as empty.
            Return CreatedBy_UserLK?.DisplayName
        End Get
    End Property

#End Region 'DisplayName

#Region "EmailSignature"

    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            ' Design-mode placeholders let the designer show text without resolving
            ' CreatedBy_UserLK.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            Return CreatedBy_UserLK?.EmailSignature
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_EmailSignature), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_EmailSignature))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nothing and "" both count as empty here, so a missing creator hides
                        ' this field in Read mode.
                        If CreatedBy_EmailSignature = "" Then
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

#End Region 'EmailSignature

#Region "LicenceAllocated"
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(CreatedBy_UserLK?.LicenceAllocated, False)
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_LicenceAllocated), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_LicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'LicenceAllocated

#Region "Theme"

    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            Return CreatedBy_UserLK?.Theme
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_Theme), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Theme))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_Theme = "" Then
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

#End Region 'Theme

#Region "WorkEmail"

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return CreatedBy_UserLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_WorkEmail), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_WorkEmail = "" Then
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

#End Region 'WorkEmail

#Region "Email"

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return CreatedBy_UserLK?.Email
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_Email), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_Email = "" Then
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

#End Region 'Email

#Region "Title"

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return CreatedBy_UserLK?.Title
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_Title), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_Title = "" Then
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

#End Region 'Title

#Region "FirstName"

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return CreatedBy_UserLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_FirstName), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_FirstName = "" Then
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

#End Region 'FirstName

#Region "LastName"

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return CreatedBy_UserLK?.LastName
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_LastName), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_LastName = "" Then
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

#End Region 'LastName

#Region "Mobile1"

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return CreatedBy_UserLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_Mobile1), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If CreatedBy_Mobile1 = "" Then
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

#End Region 'Mobile1

#Region "ZendevioContactID"

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CreatedBy_UserLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_ZendevioContactID), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The Is Nothing test is what hides a contact ID that has no value
                        ' while in Read mode.
                        If CreatedBy_ZendevioContactID = Nothing OrElse
                           CreatedBy_ZendevioContactID Is Nothing Then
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

#End Region 'ZendevioContactID

#Region "BlockAllCommunication"
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(CreatedBy_UserLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_BlockAllCommunication), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    ' As with the other Boolean fields, ByData shows this in both modes.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'BlockAllCommunication

#Region "Archive"
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property CreatedBy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(CreatedBy_UserLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc(NameOf(CreatedBy_Archive), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseConst
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueConst
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ByData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Archive
#End Region 'CreatedBy

#End Region 'Properties Mapped Onto LKUserViewModels

    ''' <summary>
    ''' Refund rows use the transaction number alone, with no line part.
    ''' </summary>
    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            Return CStr(TransNo)
        End Get
    End Property

    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(ByVal value As UseAsEnum)
            ' The setter acts only when ChangePropertyValue reports a change. Setting the
            ' current value again raises no event and leaves ViewModelUseDsc untouched.
            If Me.ChangePropertyValue(Of UseAsEnum)(m_UseAs, value, "") Then
                RaisePropertyChanged(NameOf(UseAs))
                Select Case value
                    ' DLRefund sets no title here, so ViewModelUseDsc keeps whatever value it
                    ' already had.
                    Case UseAsEnum.DLRefund
                    Case UseAsEnum.DLRefundAuthorise
                        ' Authorisation mode gets its own screen title, taken from the
                        ' language strings with an English default.
                        ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseRefundRequest", "Authorise Refund Request")
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain field. Setting it raises no property change, so bound views are not told about a
    ''' new value through this setter.
    ''' </summary>
    Public Property CommonTaskViewModel As TaskViewModel
        Get
            Return _CommonTaskViewModel
        End Get
        Set(value As TaskViewModel)
            _CommonTaskViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Reads straight from the linked invoice. LinkedDLInvoiceViewModel must be set before this
    ''' is read, because there is no null check here.
    ''' </summary>
    Public ReadOnly Property DebtorBalance_Formatted As Object
        Get
            Return LinkedDLInvoiceViewModel.Outstanding_Formatted
        End Get
    End Property

    ''' <summary>
    ''' A refund can go back to a card only if the linked invoice has at least one card
    ''' transaction with a positive value and a non-empty reference. Example: transactions of
    ''' 0.00 and -20.00, both with references, give "Manual Only". Adding one of 15.00 with a
    ''' reference gives "Via Card or Manual". The two results are fixed English text, not
    ''' language lookups. LinkedDLInvoiceViewModel itself must not be Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableRefundType As String
        Get
            Dim strResult As String
            strResult = "Manual Only"
            ' A missing collection means there are no card transactions, so only a manual
            ' refund is offered.
            If LinkedDLInvoiceViewModel.CardTransactionViewModelCollection Is Nothing Then Return strResult
            For Each ctVM As CardTransactionViewModel In LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList
                ' Zero and negative values are skipped. A reference of Nothing counts as empty
                ' under VB string comparison.
                If ctVM.TransValue > 0 AndAlso ctVM.CardTransRef <> "" Then
                    strResult = "Via Card or Manual"
                    ' One qualifying transaction is enough, so the scan stops there.
                    Exit For
                End If
            Next
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_Formatted As String
        Get
            ' Total receipts come from the linked invoice's Payments figure, so the same
            ' non-null requirement applies.
            Return LinkedDLInvoiceViewModel.Payments_Formatted
        End Get
    End Property

    Public ReadOnly Property Receipts_Label As String
        Get
            ' The language key is the property name itself, suffix included, unlike the field
            ' captions above. These captions are not looked up through UserGetLabelDsc, so
            ' they cannot be overridden that way.
            Return XperiosLanguage.GetLanguageString(NameOf(Receipts_Label), "Receipts")
        End Get
    End Property

    Public ReadOnly Property RefundNo_Label As String
        Get
            ' Same key rule as Receipts_Label: the key is "RefundNo_Label", with English text
            ' as the default.
            Return XperiosLanguage.GetLanguageString(NameOf(RefundNo_Label), "Refund No")
        End Get
    End Property


End Class
