' Exposes read-only display fields for a refund view model, drawn from two lookups: the debtor
' contact (Debtor_DebtorLK) and the authorising user (AuthorisedBy_UserLK). Each field comes as a
' trio of getters. The value getter returns a placeholder in design mode and otherwise reads
' through the lookup. The _Label getter takes a caption from UserGetLabelDsc and falls back to
' XperiosLanguage. The _Visible getter lets UserCodeCheckVisibility force Hide or Show before a
' default rule applies. Nothing is cached, so every read recomputes from the current lookups and
' ViewMode, and the results follow a lookup that is replaced between reads.
Imports Tortenix.Xperios.Core

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Reads the debtor's last name through the lookup with ?., so the result is Nothing rather
    ''' than an empty string when Debtor_DebtorLK is Nothing. The design-mode check comes first, so
    ''' the lookup is never touched on a designer surface and the literal placeholder is shown
    ''' instead.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            ' dsc starts empty and is returned as UserGetLabelDsc leaves it when that call returns
            ' True. Only a False result replaces it with the XperiosLanguage text.
            Dim dsc As String = ""
            ' UserGetLabelDsc is keyed by the full property name, while the language key is the
            ' bare column name. This label therefore shares its XperiosLanguage text with
            ' AuthorisedBy_LastName_Label, and only a user caption under "Debtor_LastName" sets it
            ' apart.
            If Not UserGetLabelDsc("Debtor_LastName", dsc) Then dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            ' Resolution order: an explicit Hide or Show from UserCodeCheckVisibility wins
            ' outright. Notspecified falls through to the default rule below, and any other enum
            ' value hides the field.
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Emptiness hides the field only in View mode. In every other ViewMode the
                    ' field stays visible even when blank.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string = treats Nothing as equal to "", so this test also hides the
                        ' field when no debtor is loaded. Example: Debtor_DebtorLK is Nothing, so
                        ' Debtor_LastName is Nothing, Nothing = "" is True, and the property
                        ' returns False.
                        If Debtor_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Enum values other than Hide, Show and Notspecified end here and are treated as
                ' hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property is read-only, so the MaxLength of 50 on VSEditor is metadata for consumers of
    ''' the attribute. No check against it is made here.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", dsc) Then dsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The test is exact equality with "". A line holding only spaces is not
                        ' equal to "", so it stays visible in View mode, while Nothing and "" both
                        ' hide it.
                        If Debtor_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor_DebtorLK is re-read on every access, so a lookup swapped between two reads yields the
    ''' new debtor's second address line without any refresh step here.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", dsc) Then dsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example in View mode with Notspecified: AddressLine2 = "" hides the
                        ' field, while AddressLine2 = "Flat 2" returns True.
                        If Debtor_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town follows the same null-propagating read. A missing debtor yields Nothing, which the
    ''' View-mode rule below treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim dsc As String = ""
            ' The language key and the fallback text are both "Town", so the caption is the same
            ' whether or not XperiosLanguage supplies its own text.
            If Not UserGetLabelDsc("Debtor_Town", dsc) Then dsc = XperiosLanguage.GetLanguageString("Town", "Town")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a town that is Nothing or "" hides the field. Outside View
                        ' mode the blank field is still shown.
                        If Debtor_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County carries a MaxLength of 50 on VSEditor and reads from the same debtor lookup as the
    ''' other address fields.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_County", dsc) Then dsc = XperiosLanguage.GetLanguageString("County", "County")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, an empty or absent county hides the row.
                        If Debtor_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode has the tightest editor limit among the address fields, 10 characters. The getter
    ''' itself does no length handling and returns the lookup value as it stands.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", dsc) Then dsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An absent debtor gives Nothing here, and Nothing = "" is True, so the
                        ' post code is hidden in View mode.
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor_Email is labelled through the same "Email" language key as AuthorisedBy_Email below.
    ''' The two are told apart on screen only by a caption that UserGetLabelDsc supplies under each
    ''' property's own key.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Email", dsc) Then dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, no email for the debtor means no row.
                        If Debtor_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FinanceEmail is a separate column from Email, with its own label key "FinanceEmail" and its
    ''' own visibility key.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_FinanceEmail", dsc) Then dsc = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' FinanceEmail and Email are hidden independently in View mode. A debtor
                        ' with only a finance email shows this row and hides the other.
                        If Debtor_FinanceEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 has a MaxLength of 20 on VSEditor. A missing debtor yields Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", dsc) Then dsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or absent mobile number hides the field in View mode.
                        If Debtor_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 mirrors Mobile1: same length limit, same lookup and same visibility rule.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", dsc) Then dsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, the landline row appears only when the
                        ' value is neither Nothing nor "".
                        If Debtor_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this getter copies the lookup to a local and checks it explicitly.
    ''' It returns a Guid? with no value when no debtor is loaded, and the local means
    ''' Debtor_DebtorLK is read once per call.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed fixed Guid, so HasValue is True and the View-mode rule
            ' below keeps the field shown on a designer surface.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim debtor As LKDebtorViewModel = Debtor_DebtorLK
            If debtor Is Nothing Then Return Nothing
            Return debtor.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", dsc) Then dsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Guid? the emptiness test is HasValue rather than "". A missing
                        ' debtor and a debtor whose ZendevioContactID has no value both hide the
                        ' field in View mode.
                        If Not Debtor_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing debtor both read as False. A False result therefore cannot be told
    ''' apart from an unloaded debtor.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim debtor As LKDebtorViewModel = Debtor_DebtorLK
            If debtor Is Nothing Then Return False
            Return debtor.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", dsc) Then dsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the string fields, there is no emptiness test under Notspecified. The
                    ' flag is shown in every ViewMode, including View, even when it is False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Archive field, resolved like the other labels: "Debtor_Archive" is the
    ''' UserGetLabelDsc key and "Archive" is the XperiosLanguage key.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", dsc) Then dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified, Archive is shown in every ViewMode. No value is
                    ' consulted, so only UserCodeCheckVisibility can hide it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Values from here on come from AuthorisedBy_UserLK rather than the debtor lookup. A missing
    ''' authorising user yields Nothing. The editor limit on the signature is 10000 characters.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property AuthorisedBy_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            Return AuthorisedBy_UserLK?.EmailSignature
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_EmailSignature_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_EmailSignature", dsc) Then dsc = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A signature that is Nothing (no authorising user) or "" hides the field
                        ' in View mode. Otherwise it is shown.
                        If AuthorisedBy_EmailSignature = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Debtor_BlockAllCommunication: design mode and a missing user both give False,
    ''' otherwise the user's LicenceAllocated flag is returned.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AuthorisedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim user As LKUserViewModel = AuthorisedBy_UserLK
            If user Is Nothing Then Return False
            Return user.LicenceAllocated
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_LicenceAllocated", dsc) Then dsc = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other Boolean fields, Notspecified shows the flag regardless of
                    ' ViewMode or its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Theme is read from the authorising user lookup and has a MaxLength of 50 on VSEditor.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property AuthorisedBy_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            Return AuthorisedBy_UserLK?.Theme
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Theme", dsc) Then dsc = XperiosLanguage.GetLanguageString("Theme", "Theme")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or absent theme hides the row.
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
    ''' The VSEditor attribute names tblContact here, and on the email, title, name and mobile
    ''' properties below, while the value itself comes from AuthorisedBy_UserLK.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AuthorisedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return AuthorisedBy_UserLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_WorkEmail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_WorkEmail", dsc) Then dsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, a blank or absent work email hides the
                        ' field.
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
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Reads the user's Email, distinct from WorkEmail above. Each has its own label and
            ' visibility keys.
            Return AuthorisedBy_UserLK?.Email
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Email_Label As String
        Get
            Dim dsc As String = ""
            ' Shares the "Email" language key and fallback text with Debtor_Email_Label, so both
            ' show the same caption unless UserGetLabelDsc overrides one of them.
            If Not UserGetLabelDsc("AuthorisedBy_Email", dsc) Then dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Title has a MaxLength of 10 and returns Nothing when no authorising user is loaded.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property AuthorisedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return AuthorisedBy_UserLK?.Title
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Title_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Title", dsc) Then dsc = XperiosLanguage.GetLanguageString("Title", "Title")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or absent title hides the row.
                        If AuthorisedBy_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName reads from the authorising user lookup, with a MaxLength of 30 matching the
    ''' last-name column.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuthorisedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return AuthorisedBy_UserLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_FirstName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_FirstName", dsc) Then dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example in View mode: an authorising user with FirstName = "" gives
                        ' False here. With no user loaded the value is Nothing, which also gives
                        ' False.
                        If AuthorisedBy_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same column and limit as Debtor_LastName, but read from the authorising user rather than the
    ''' debtor.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuthorisedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return AuthorisedBy_UserLK?.LastName
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LastName_Label As String
        Get
            Dim dsc As String = ""
            ' The language key "LastName" is shared with Debtor_LastName_Label. The
            ' UserGetLabelDsc key "AuthorisedBy_LastName" is what lets this caption differ.
            If Not UserGetLabelDsc("AuthorisedBy_LastName", dsc) Then dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, an empty or absent last name for the
                        ' authorising user hides the row.
                        If AuthorisedBy_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 for the authorising user, limited to 20 characters on VSEditor. A missing user
    ''' yields Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AuthorisedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return AuthorisedBy_UserLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the authorising user's mobile. It shares the "Mobile1" language key and "Mobile
    ''' 1" text with Debtor_Mobile1_Label, and a user caption is looked up under
    ''' "AuthorisedBy_Mobile1".
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AuthorisedBy_Mobile1", dsc) Then dsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return dsc
        End Get
    End Property

End Class
