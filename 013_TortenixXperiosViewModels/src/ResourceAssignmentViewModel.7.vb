' Exposes read-only display data taken from the hire record held in HireID_HireLK on the resource
' assignment list item: contact, debtor, resource group, service type, progression and tuition
' details. Each field comes as a group of getters: the value, a _Label caption, a _Visible flag,
' and for the date and the coded status a _Formatted string. Captions prefer text from
' UserGetLabelDsc and otherwise call XperiosLanguage with an English default. Visibility takes an
' explicit Hide or Show from UserCodeCheckVisibility first, and only when that gives Notspecified
' does ViewMode decide; in View mode, text, nullable Guid and date fields are hidden when blank.
' Every value getter returns a sample value in design mode and a default when HireID_HireLK is
' Nothing, and the _Visible and _Formatted getters read values only through these guarded getters.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ListItem Properties"

#Region "HireID_DepositRequired Option [binary]"
    ''' <summary>
    ''' Caption for the deposit-required option, which has a label and a visibility flag here but no
    ''' value getter. UserGetLabelDsc gets the first chance: when it returns True, strLabel is
    ''' returned with whatever it then holds. When it returns False, the language lookup runs with
    ''' key DepositRequired and "Deposit Required" as the English fallback.
    ''' </summary>
    Public ReadOnly Property HireID_DepositRequired_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_DepositRequired", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
        End If
        Return strLabel
    End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages. An explicit Hide or Show from user code wins outright.
    ''' Notspecified falls through to ViewMode, and for this option every mode yields True, so it is
    ''' shown unless user code hides it. Any other enum value returns False.
    ''' </summary>
    Public ReadOnly Property HireID_DepositRequired_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_DepositRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_VATCode Type: [System.Guid]"
    ''' <summary>
    ''' The attribute ties this value to the VATCode column of tblHire for the editor. In design
    ''' mode a parsed constant Guid is returned, so the designer never reads HireID_HireLK.
    ''' </summary>
    <VSEditor("tblHire", "VATCode")>
    Public ReadOnly Property HireID_VATCode() As System.Guid
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' Return Nothing in a property typed as a plain Guid yields the default Guid rather than a
        ' null. Callers therefore cannot tell a missing hire from a stored default code, unlike
        ' ProgressedTo below, which is Guid? and returns a real null.
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.VATCode
    End Get
    End Property
    Public ReadOnly Property HireID_VATCode_Label() As String
    Get
        Dim strLabel As String = ""
        ' The key and the English fallback passed here are the same text, VATCode, so the fallback
        ' caption has no space in it.
        IF UserGetLabelDsc("HireID_VATCode", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End If
        Return strLabel
    End Get
    End Property

    ''' <summary>
    ''' A Guid value is never tested for emptiness here, so the VAT code stays visible in View mode
    ''' even when no hire is loaded.
    ''' </summary>
    Public ReadOnly Property HireID_VATCode_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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


#Region "HireID_FirstName Type: [String]"
    ''' <summary>
    ''' The attribute maps this value to tblContact.FirstName with a 30-character limit for the
    ''' editor. The getter itself does not enforce that length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", maxlength:=30)>
    Public ReadOnly Property HireID_FirstName() As String
    Get
        ' Design mode returns a bracketed placeholder so the layout shows a sample. At runtime a
        ' missing hire gives Nothing.
        If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.FirstName
    End Get
    End Property
    Public ReadOnly Property HireID_FirstName_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_FirstName", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_FirstName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' VB string equality treats Nothing as equal to "". Both a missing hire (Nothing
                ' from HireID_FirstName) and a stored empty name therefore hide the field in View
                ' mode, while Edit and other modes show it regardless.
                IF HireID_FirstName = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_LastName Type: [String]"
    ''' <summary>
    ''' Follows the same pattern as the first name, reading tblContact.LastName through the hire
    ''' lookup, with the same 30-character editor limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", maxlength:=30)>
    Public ReadOnly Property HireID_LastName() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.LastName
    End Get
    End Property
    Public ReadOnly Property HireID_LastName_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_LastName", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_LastName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' Hidden in View mode when the last name is Nothing or empty, for the same
                ' string-comparison reason as the first name.
                IF HireID_LastName = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_BlockAllCommunication Option [binary]"
    ''' <summary>
    ''' This getter returns a nullable Boolean. With no hire loaded it returns Nothing, so "unknown"
    ''' stays distinct from False. Individual and DebtorBlockAllCommunication below return a plain
    ''' False in that case.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property HireID_BlockAllCommunication() As Boolean?
    Get
        ' Design mode returns False, which is a real value with HasValue True, not Nothing.
        If Bootstrapper.IsDesignMode Then Return False
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.BlockAllCommunication
    End Get
    End Property
    Public ReadOnly Property HireID_BlockAllCommunication_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_BlockAllCommunication", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End If
        Return strLabel
    End Get
    End Property

    ''' <summary>
    ''' Boolean options are not tested for emptiness. A Nothing value therefore does not hide this
    ''' flag, and it is shown in every mode when user code does not decide.
    ''' </summary>
    Public ReadOnly Property HireID_BlockAllCommunication_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_Individual Option [binary]"
    ''' <summary>
    ''' Returns a plain Boolean, so a missing hire reads as False and cannot be told apart from a
    ''' stored False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property HireID_Individual() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        IF HireID_HireLK Is Nothing Then Return False
        Return HireID_HireLK.Individual
    End Get
    End Property
    Public ReadOnly Property HireID_Individual_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_Individual", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_Individual_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_DebtorFirstName Type: [String]"
    ''' <summary>
    ''' Reads the debtor's first name from the hire lookup. The design-time placeholder is the same
    ''' text HireID_FirstName uses, so both fields show identical samples in the designer.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", maxlength:=30)>
    Public ReadOnly Property HireID_DebtorFirstName() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.DebtorFirstName
    End Get
    End Property
    Public ReadOnly Property HireID_DebtorFirstName_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_DebtorFirstName", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_DebtorFirstName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_DebtorFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' A blank or missing debtor first name hides the field only in View mode. Edit
                ' mode still shows it.
                IF HireID_DebtorFirstName = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_DebtorLastName Type: [String]"
    ''' <summary>
    ''' Debtor last name from tblContact, with the same 30-character editor limit and the same
    ''' placeholder text as HireID_LastName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", maxlength:=30)>
    Public ReadOnly Property HireID_DebtorLastName() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.DebtorLastName
    End Get
    End Property
    Public ReadOnly Property HireID_DebtorLastName_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_DebtorLastName", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_DebtorLastName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_DebtorLastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' Hidden in View mode when the debtor last name is Nothing or empty.
                IF HireID_DebtorLastName = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_DebtorContactName Type: [String]"
    ''' <summary>
    ''' The contact name has a 100-character editor limit, wider than the 30 used for the first and
    ''' last name fields.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", maxlength:=100)>
    Public ReadOnly Property HireID_DebtorContactName() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.DebtorContactName
    End Get
    End Property
    Public ReadOnly Property HireID_DebtorContactName_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_DebtorContactName", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_DebtorContactName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_DebtorContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' Blank-in-View hiding applies here too, so an empty debtor contact name is not
                ' shown when viewing.
                IF HireID_DebtorContactName = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_DebtorBlockAllCommunication Option [binary]"
    ''' <summary>
    ''' Non-nullable, unlike HireID_BlockAllCommunication. The two communication flags therefore
    ''' differ when no hire is loaded: this one gives False, and that one gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property HireID_DebtorBlockAllCommunication() As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        IF HireID_HireLK Is Nothing Then Return False
        Return HireID_HireLK.DebtorBlockAllCommunication
    End Get
    End Property
    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_DebtorBlockAllCommunication", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
        End If
        Return strLabel
    End Get
    End Property

    ''' <summary>
    ''' Like the other boolean options, this flag is shown in every mode unless user code returns
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_DebtorBlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_ResourceGroupDsc Type: [String]"
    ''' <summary>
    ''' The attribute names the tblResourceGroup column, but the value is still read from the hire
    ''' lookup, not from a resource group record of its own.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", maxlength:=100)>
    Public ReadOnly Property HireID_ResourceGroupDsc() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.ResourceGroupDsc
    End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroupDsc_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_ResourceGroupDsc", strLabel) = False Then
            ' The language key is ResourceGroupDsc, but the English fallback shortens the caption
            ' to "Resource Group".
            strLabel = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroupDsc_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_ResourceGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' In View mode an empty or missing resource group description hides the field.
                IF HireID_ResourceGroupDsc = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_ServiceTypeDsc Type: [String]"
    ''' <summary>
    ''' Service type description, with the attribute pointing at tblServiceType. The value comes
    ''' from the hire lookup and the editor limit is 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", maxlength:=100)>
    Public ReadOnly Property HireID_ServiceTypeDsc() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.ServiceTypeDsc
    End Get
    End Property
    Public ReadOnly Property HireID_ServiceTypeDsc_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_ServiceTypeDsc", strLabel) = False Then
            ' The fallback caption drops the Dsc suffix, giving "Service Type".
            strLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_ServiceTypeDsc_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_ServiceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                IF HireID_ServiceTypeDsc = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_ServiceTypeCategory List [Byte]"
    ''' <summary>
    ''' A Byte property. Return Nothing in a Byte context gives 0, so no hire reads as category 0,
    ''' while design mode returns 1; callers cannot tell a missing hire from a stored 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property HireID_ServiceTypeCategory() As Byte
    Get
        If Bootstrapper.IsDesignMode Then Return 1
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.ServiceTypeCategory
    End Get
    End Property
    Public ReadOnly Property HireID_ServiceTypeCategory_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_ServiceTypeCategory", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End If
        Return strLabel
    End Get
    End Property

    ''' <summary>
    ''' The numeric category is never tested for emptiness, so a 0 from a missing hire stays visible
    ''' in View mode.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceTypeCategory_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_ProgressedTo Type: [System.Guid]"
    ''' <summary>
    ''' Typed Guid?, so a missing hire yields a null with HasValue False. The design-mode constant
    ''' is a real value with HasValue True.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property HireID_ProgressedTo() As System.Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.ProgressedTo
    End Get
    End Property
    Public ReadOnly Property HireID_ProgressedTo_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_ProgressedTo", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_ProgressedTo_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_ProgressedTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' Trace with HireID_HireLK set to Nothing: HireID_ProgressedTo returns Nothing,
                ' HasValue is False, so View mode returns False, while Edit mode returns True. A
                ' loaded hire whose ProgressedTo has no value is hidden the same way.
                IF HireID_ProgressedTo.HasValue = False Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_ProgressedFrom Type: [System.Guid]"
    ''' <summary>
    ''' Mirrors ProgressedTo for the link in the other direction, read from tblHire through the same
    ''' lookup and returned as Guid?.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property HireID_ProgressedFrom() As System.Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.ProgressedFrom
    End Get
    End Property
    Public ReadOnly Property HireID_ProgressedFrom_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_ProgressedFrom", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_ProgressedFrom_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_ProgressedFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' Hidden in View mode when there is no ProgressedFrom value, including when no
                ' hire is loaded.
                IF HireID_ProgressedFrom.HasValue = False Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_ProgressedNotification Type: [System.DateTime]"
    ''' <summary>
    ''' A nullable DateTime from tblHire. Design mode supplies a fixed CDate literal, so the
    ''' formatted and visibility getters have a value to show in the designer.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property HireID_ProgressedNotification() As System.DateTime?
    Get
        If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.ProgressedNotification
    End Get
    End Property
    ''' <summary>
    ''' Display text for the notification date. A value from UserGetFormattedValue takes priority.
    ''' Otherwise the result is an empty string when there is no date, or else the date formatted
    ''' with pattern dd-MMM-yy: two-digit day, the culture's abbreviated month name and two-digit
    ''' year, separated by hyphens.
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedNotification_Formatted() As String
    Get
        Dim strLabel As String = ""
        If UserGetFormattedValue("HireID_ProgressedNotification", strLabel) Then Return strLabel

        ' Without a date, strLabel is returned, so a missing hire or an unset notification both
        ' produce the label variable's text instead of a formatted date.
        If HireID_ProgressedNotification.HasValue = False Then Return strLabel
        ' CurrentUICulture rather than CurrentCulture chooses the month abbreviation, so it
        ' follows the UI language. Passing the nullable works because a Nullable with a value
        ' boxes as its underlying DateTime, so the format specifier applies.
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ProgressedNotification)

    End Get
    End Property
    Public ReadOnly Property HireID_ProgressedNotification_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_ProgressedNotification", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_ProgressedNotification_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_ProgressedNotification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' In View mode the field is hidden when there is no notification date; Edit mode
                ' shows it even when empty.
                IF HireID_ProgressedNotification.HasValue = False Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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

#Region "HireID_TuitionStatus Type: [String]"
    ''' <summary>
    ''' A single-character code, limited to 1 character in the editor, read through the hire lookup.
    ''' Design mode returns "A", so the formatted text shows the Active description in the designer.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", maxlength:=1)>
    Public ReadOnly Property HireID_TuitionStatus() As String
    Get
        If Bootstrapper.IsDesignMode Then Return "A"
        IF HireID_HireLK Is Nothing Then Return Nothing
        Return HireID_HireLK.TuitionStatus
    End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter tuition code into display text after UserGetFormattedValue has had the
    ''' first chance. For example, "W" gives "Waiting List" and "M" gives "Modification Requested",
    ''' while a code not listed, such as "X", falls to Case Else and returns an empty string.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Formatted() As String
    Get
        Dim strLabel As String = ""
        If UserGetFormattedValue("HireID_TuitionStatus", strLabel) Then Return strLabel


        Select Case HireID_TuitionStatus
        ' Select Case on a string uses VB string equality, so Case Nothing also matches "". A
        ' missing hire and a blank code therefore both return "" before any letter case is tried.
        Case Nothing : Return ""
        
            Case "A" : Return "Active"
            Case "C" : Return "Cancelled Application"
            Case "D" : Return "Offer Declined"
            Case "E" : Return "Evaluating"
            Case "L" : Return "Considering"
            Case "M" : Return "Modification Requested"
            Case "O" : Return "Offered"
            Case "R" : Return "RequestedCancellation"
            Case "V" : Return "Validation Required"
            Case "W" : Return "Waiting List"

        Case Else : Return ""
        End Select
    End Get
    End Property
    ''' <summary>
    ''' The caption falls back to "Tuition Status" under language key TuitionStatus when no user
    ''' label is defined.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Label() As String
    Get
        Dim strLabel As String = ""
        IF UserGetLabelDsc("HireID_TuitionStatus", strLabel) = False Then
            strLabel = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
        End If
        Return strLabel
    End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_TuitionStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            Select Case ViewMode
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_View
                ' An empty or missing status code hides the field in View mode, even though the
                ' formatted text would also be empty.
                IF HireID_TuitionStatus = "" Then Return False
                Return True
            Case TortenixCoreEnums.ViewModeSpec.ViewModels_Edit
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
    ''' Per-status visibility switches keyed as HireID_TuitionStatus_ followed by a status name.
    ''' Unlike the field-level getters they ignore ViewMode: Notspecified means shown, and only an
    ''' explicit Hide from user code, or an unrecognised enum value, returns False.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Active_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Active")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
        Case Else
            Return False
        End Select
    End Get
    End Property
    ''' <summary>
    ''' Same two-way rule for the Cancelled switch: user code may hide or show it, and otherwise it
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Cancelled_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
        Case Else
            Return False
        End Select
    End Get
    End Property
    ''' <summary>
    ''' OfferDeclined switch, using the identical Hide/Show/Notspecified rule under its own key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_OfferDeclined_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_TuitionStatus_OfferDeclined")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
        Case Else
            Return False
        End Select
    End Get
    End Property
    ''' <summary>
    ''' Evaluating switch, shown unless user code returns Hide for its key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Evaluating_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Evaluating")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
        Case Else
            Return False
        End Select
    End Get
    End Property
    ''' <summary>
    ''' Considering switch, following the same rule as the other status switches above.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Considering_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Considering")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
        Case Else
            Return False
        End Select
    End Get
    End Property

#End Region

#End Region

End Class
