' Exposes read-only fields of the customer record reached through CustomerID_CustomerLK, and gives
' each one a display label and a visibility flag. Each value getter returns a fixed sample in
' design mode, and 0 or Nothing when no customer object is linked. Labels come from
' UserGetLabelDsc when it supplies one and otherwise from XperiosLanguage. Visibility comes from
' UserCodeCheckVisibility; only its Notspecified answer falls through to a rule where, with
' ViewMode 0, a field shows only if its value is non-empty or non-zero. Each _Visible getter calls
' its value getter, so every visibility check reads the lookup again. Status also gets formatted
' text decoded from its bit flags, plus six fixed status fields that show by default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Public Properties"

    ''' <summary>
    ''' Decides whether AllocatedToContactID_SchoolName is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility always wins, and only Notspecified reaches the value-based rule
    ''' below.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_SchoolName_Visible As Boolean
        Get
            ' The key passed here matches the property name without its _Visible suffix. Every
            ' visibility getter in this class follows that pattern, so user code can target one
            ' field by name.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_SchoolName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With ViewMode 0, an empty field is hidden. Any other ViewMode shows the
                    ' field whatever its value.
                    If (ViewMode = 0) Then
                        ' VB string equality treats Nothing as equal to "", so a missing value
                        ' hides the field here just as an empty one does.
                        Return If(AllocatedToContactID_SchoolName = "", False, True)
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column CustomerNo of tblCustomer, read from the customer object held in
    ''' CustomerID_CustomerLK. The attribute records the table and column for this property.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNo")>
    Public ReadOnly Property CustomerID_CustomerNo As Integer
        Get
            ' Design mode returns the sample value 1 so that a preview has a non-zero value to
            ' display without a loaded customer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the null check and the member read use the
            ' same object.
            Dim val1 = CustomerID_CustomerLK
            ' No linked customer yields 0, which the matching _Visible getter treats as empty when
            ' ViewMode is 0.
            If val1 Is Nothing Then Return 0
            Return val1.CustomerNo
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_CustomerNo_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNo_Label As String
        Get
            ' Starts empty so that the fallback below runs only when UserGetLabelDsc reports no
            ' label.
            Dim sLabel = ""
            ' A True result returns sLabel as the call left it. On False, the text is looked up in
            ' XperiosLanguage under the bare column name, so a missing custom label gives
            ' GetLanguageString("CustomerNo", "Customer No").
            If UserGetLabelDsc("CustomerID_CustomerNo", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified with ViewMode 0, the field is hidden when CustomerID_CustomerNo is 0,
    ''' which includes the case where no customer is linked. For example, CustomerNo 0 hides the
    ''' field and 42 shows it.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_CustomerNo = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String column CustomerKey, with MaxLength 128 on the attribute. Returns Nothing, not "",
    ''' when no customer is linked.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerKey", MaxLength:=128)>
    Public ReadOnly Property CustomerID_CustomerKey As String
        Get
            ' Design mode gives a placeholder naming the column, so the bound control shows
            ' readable text.
            If Bootstrapper.IsDesignMode Then Return "(CustomerKey Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.CustomerKey
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_CustomerKey_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerKey_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_CustomerKey", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerKey", "Customer Key")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Because Nothing = "" is True in VB, a missing customer and an empty key both hide the field
    ''' under Notspecified with ViewMode 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerKey")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_CustomerKey = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column DatabaseMinorVersion. Returns 1 in design mode and 0 when no customer object
    ''' is linked.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabaseMinorVersion")>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return 0
            Return val1.DatabaseMinorVersion
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_DatabaseMinorVersion_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_DatabaseMinorVersion", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DatabaseMinorVersion", "Database Minor Version")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A stored minor version of 0 cannot be told apart from a missing customer here, so both hide
    ''' the field under Notspecified with ViewMode 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabaseMinorVersion")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_DatabaseMinorVersion = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SQLServer is read as an Integer, not a string. A missing customer and a stored 0 both come
    ''' back as 0.
    ''' </summary>
    <VSEditor("tblCustomer", "SQLServer")>
    Public ReadOnly Property CustomerID_SQLServer As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return 0
            Return val1.SQLServer
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_SQLServer_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_SQLServer_Label As String
        Get
            Dim sLabel = ""
            ' The language key and the default text are the same string here, so without a
            ' translation the label reads exactly as the column name.
            If UserGetLabelDsc("CustomerID_SQLServer", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("SQLServer", "SQLServer")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Follows the integer rule: under Notspecified with ViewMode 0, SQLServer 0 hides the field
    ''' and 3 shows it. Any other ViewMode shows it even at 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_SQLServer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_SQLServer")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_SQLServer = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DatabasePool is passed through from the linked customer. It is 1 in design mode and 0
    ''' without a customer.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabasePool")>
    Public ReadOnly Property CustomerID_DatabasePool As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return 0
            Return val1.DatabasePool
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_DatabasePool_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePool_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_DatabasePool", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DatabasePool", "Database Pool")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A pool value of 0, or no linked customer, hides this field only under Notspecified with
    ''' ViewMode 0. Explicit Show from user code overrides that.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabasePool")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_DatabasePool = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String column DatabasePassword, MaxLength 128. The value is passed through from the customer
    ''' object as stored.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabasePassword", MaxLength:=128)>
    Public ReadOnly Property CustomerID_DatabasePassword As String
        Get
            ' The design-mode placeholder is a fixed text naming the column, not a value read from
            ' any customer.
            If Bootstrapper.IsDesignMode Then Return "(DatabasePassword Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.DatabasePassword
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_DatabasePassword_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePassword_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_DatabasePassword", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DatabasePassword", "Database Password")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified with ViewMode 0, the field appears only when the linked customer has a
    ''' non-empty DatabasePassword. Other ViewMode values show it even when empty.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePassword_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabasePassword")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_DatabasePassword = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CustomerPrefix carries MaxLength 20 on the attribute, and is Nothing when no customer is
    ''' linked.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=20)>
    Public ReadOnly Property CustomerID_CustomerPrefix As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerPrefix Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.CustomerPrefix
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_CustomerPrefix_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerPrefix_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_CustomerPrefix", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerPrefix", "Customer Prefix")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing prefix hides the field under Notspecified with ViewMode 0. Hide or Show
    ''' from user code is applied before that check.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerPrefix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerPrefix")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_CustomerPrefix = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CustomerSuffix also carries MaxLength 20. It mirrors CustomerPrefix in its design-mode and
    ''' no-customer results.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerSuffix", MaxLength:=20)>
    Public ReadOnly Property CustomerID_CustomerSuffix As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerSuffix Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.CustomerSuffix
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_CustomerSuffix_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerSuffix_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_CustomerSuffix", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerSuffix", "Customer Suffix")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the prefix: a Nothing or "" suffix hides the field only when user code returns
    ''' Notspecified and ViewMode is 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerSuffix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerSuffix")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_CustomerSuffix = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column AvailableTextMsgs. Returns 1 in design mode and 0 when CustomerID_CustomerLK
    ''' is Nothing.
    ''' </summary>
    <VSEditor("tblCustomer", "AvailableTextMsgs")>
    Public ReadOnly Property CustomerID_AvailableTextMsgs As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return 0
            Return val1.AvailableTextMsgs
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_AvailableTextMsgs_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_AvailableTextMsgs_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_AvailableTextMsgs", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("AvailableTextMsgs", "Available Text Msgs")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A count of 0 hides the field under Notspecified with ViewMode 0, while a count of 5 shows
    ''' it. A missing customer also reads as 0 and hides it.
    ''' </summary>
    Public ReadOnly Property CustomerID_AvailableTextMsgs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_AvailableTextMsgs")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_AvailableTextMsgs = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String column CustomerNoTxt with MaxLength 11, read separately from the integer CustomerNo
    ''' above.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNoTxt", MaxLength:=11)>
    Public ReadOnly Property CustomerID_CustomerNoTxt As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerNoTxt Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.CustomerNoTxt
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_CustomerNoTxt_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNoTxt_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_CustomerNoTxt", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerNoTxt", "Customer No Txt")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses string emptiness, not the integer CustomerNo, so this field's visibility depends only
    ''' on CustomerNoTxt itself.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNoTxt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerNoTxt")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_CustomerNoTxt = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MailDomain carries MaxLength 255, the largest limit among the string columns here.
    ''' </summary>
    <VSEditor("tblCustomer", "MailDomain", MaxLength:=255)>
    Public ReadOnly Property CustomerID_MailDomain As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MailDomain Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.MailDomain
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_MailDomain_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_MailDomain_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_MailDomain", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MailDomain", "Mail Domain")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' An unset MailDomain, or no customer at all, hides the field under Notspecified with ViewMode
    ''' 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_MailDomain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_MailDomain")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_MailDomain = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status holds bit flags that CustomerID_Status_Formatted below decodes into text.
    ''' </summary>
    <VSEditor("tblCustomer", "Status")>
    Public ReadOnly Property CustomerID_Status As Integer
        Get
            ' Unlike the other integer fields, design mode returns 0 here. A preview of the
            ' formatted status therefore reads Unconfigured, unless UserGetFormattedValue supplies
            ' text.
            If Bootstrapper.IsDesignMode Then Return 0
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return 0
            Return val1.Status
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_Status_Formatted
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Formatted As String
        Get
            ' Builds the display text for Status. User code can replace it entirely; otherwise the
            ' parts for each set flag are joined with " And ".
            Dim sFormatted = ""
            ' When UserGetFormattedValue returns True, its text is used and none of the flag
            ' decoding below runs.
            If UserGetFormattedValue("CustomerID_Status", sFormatted) = False Then
                Dim val1 = CustomerID_Status
                ' A value of 0 means no flags are set and is the only way to get "Unconfigured".
                ' It never combines with another part, because every later test needs a set bit.
                If val1 = 0 Then
                    If sFormatted <> "" Then sFormatted += " And "
                    sFormatted += "Unconfigured"
                End If
                ' Flags are tested in the order 1, 16, 2, 4, 8, which fixes the order of the
                ' joined text. Each part after the first is preceded by " And ".
                If (val1 And 1) <> 0 Then
                    If sFormatted <> "" Then sFormatted += " And "
                    sFormatted += "Configured"
                End If
                ' Bit 16 is checked second, so Status 17 reads "Configured And Maintenance Mode"
                ' and Status 18 reads "Maintenance Mode And Demo Database".
                If (val1 And 16) <> 0 Then
                    If sFormatted <> "" Then sFormatted += " And "
                    sFormatted += "Maintenance Mode"
                End If
                If (val1 And 2) <> 0 Then
                    If sFormatted <> "" Then sFormatted += " And "
                    sFormatted += "Demo Database"
                End If
                ' Example: Status 5 sets bits 1 and 4, giving "Configured And Test Database".
                If (val1 And 4) <> 0 Then
                    If sFormatted <> "" Then sFormatted += " And "
                    sFormatted += "Test Database"
                End If
                ' Bits above 16 are not decoded. Status 32 has none of the tested bits set and is
                ' not 0, so the result is the empty string.
                If (val1 And 8) <> 0 Then
                    If sFormatted <> "" Then sFormatted += " And "
                    sFormatted += "Evaluation Database"
                End If
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_Status_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Label As String
        Get
            ' The label key is the bare column name "Status", with "Status" as its default text.
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_Status", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Status value itself, separate from the six fixed status fields that
    ''' follow.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Status")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Status 0 hides the field under Notspecified with ViewMode 0, even though its
                    ' formatted text "Unconfigured" is not empty.
                    If (ViewMode = 0) Then
                        Return If(CustomerID_Status = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' used to show fixed view field (collapsed by default),
    ''' shows value Unconfigured
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Unconfigured_Visible As Boolean
        Get
            ' Fixed status field. Unlike the data fields, Notspecified shows it without looking at
            ' ViewMode or at the Status value.
            Select Case UserCodeCheckVisibility("CustomerID_Status_Unconfigured")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'fixed field collapsable by default
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' used to show fixed view field (collapsed by default),
    ''' shows value Configured
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Configured_Visible As Boolean
        Get
            ' Keyed by CustomerID_Status_Configured, so user code can hide this one fixed field
            ' without affecting the others.
            Select Case UserCodeCheckVisibility("CustomerID_Status_Configured")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'fixed field collapsable by default
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' used to show fixed view field (collapsed by default),
    ''' shows value Maintenance Mode
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_MaintenanceMode_Visible As Boolean
        Get
            ' Same pattern for the Maintenance Mode field. Only an explicit Hide, or an unexpected
            ' enum value, returns False.
            Select Case UserCodeCheckVisibility("CustomerID_Status_MaintenanceMode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'fixed field collapsable by default
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' used to show fixed view field (collapsed by default),
    ''' shows value Demo Database
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_DemoDatabase_Visible As Boolean
        Get
            ' Demo Database fixed field; its visibility does not depend on whether bit 2 is set in
            ' Status.
            Select Case UserCodeCheckVisibility("CustomerID_Status_DemoDatabase")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'fixed field collapsable by default
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' used to show fixed view field (collapsed by default),
    ''' shows value Test Database
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_TestDatabase_Visible As Boolean
        Get
            ' Test Database fixed field, shown by default and hidden only through user code or an
            ' unexpected enum value.
            Select Case UserCodeCheckVisibility("CustomerID_Status_TestDatabase")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'fixed field collapsable by default
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' used to show fixed view field (collapsed by default),
    ''' shows value Evaluation Database
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_EvaluationDatabase_Visible As Boolean
        Get
            ' Evaluation Database fixed field. It follows the same three-way rule as the other
            ' five fixed status fields.
            Select Case UserCodeCheckVisibility("CustomerID_Status_EvaluationDatabase")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'fixed field collapsable by default
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column PaymentProvider. Returns 1 in design mode and 0 when no customer object is
    ''' linked.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProvider")>
    Public ReadOnly Property CustomerID_PaymentProvider As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return 0
            Return val1.PaymentProvider
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_PaymentProvider_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProvider_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_PaymentProvider", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A provider value of 0 hides the field under Notspecified with ViewMode 0, the same as a
    ''' missing customer.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProvider_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProvider")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_PaymentProvider = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String column PaymentProviderAPIUrl with MaxLength 200. The value is returned as stored,
    ''' without parsing or validation.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderAPIUrl", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderAPIUrl Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.PaymentProviderAPIUrl
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_PaymentProviderAPIUrl_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Label As String
        Get
            Dim sLabel = ""
            ' Without a custom label, the default text is "Payment Provider APIUrl".
            If UserGetLabelDsc("CustomerID_PaymentProviderAPIUrl", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing API URL hides the field under Notspecified with ViewMode 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIUrl")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_PaymentProviderAPIUrl = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PaymentProviderPortalUrl, MaxLength 200. Returns Nothing without a linked customer and a
    ''' placeholder in design mode.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderPortalUrl", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderPortalUrl Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.PaymentProviderPortalUrl
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_PaymentProviderPortalUrl_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_PaymentProviderPortalUrl", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the string rule. Nothing and "" compare equal in VB, so both hide the
    ''' field when ViewMode is 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderPortalUrl")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_PaymentProviderPortalUrl = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PaymentProviderClientKey, MaxLength 200. The value is passed through from the customer
    ''' object unchanged.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderClientKey", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderClientKey Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.PaymentProviderClientKey
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_PaymentProviderClientKey_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_PaymentProviderClientKey", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("PaymentProviderClientKey", "Payment Provider Client Key")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is shown under Notspecified with ViewMode 0 only when the client key is non-empty;
    ''' other ViewMode values always show it.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderClientKey")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode = 0) Then
                        Return If(CustomerID_PaymentProviderClientKey = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PaymentProviderServiceKey, MaxLength 200. It follows the same design-mode and no-customer
    ''' rules as the other string columns.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderServiceKey", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderServiceKey Value)"
            Dim val1 = CustomerID_CustomerLK
            If val1 Is Nothing Then Return Nothing
            Return val1.PaymentProviderServiceKey
        End Get
    End Property

    ''' <summary>
    ''' (readonly) part or the implementation of CustomerID_PaymentProviderServiceKey_Label
    ''' from table tblCustomer, relationship to CustomerID_CustomerLK: CustomerID -> CustomerID
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Label As String
        Get
            ' Same label pattern: a custom label from UserGetLabelDsc first, then key
            ' PaymentProviderServiceKey with default "Payment Provider Service Key".
            Dim sLabel = ""
            If UserGetLabelDsc("CustomerID_PaymentProviderServiceKey", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("PaymentProviderServiceKey", "Payment Provider Service Key")
            Return sLabel
        End Get
    End Property

#End Region 'Lookup-Properties

End Class
