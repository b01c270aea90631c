' Exposes fields of the linked contact (ContactID_ContactLK) and the linked customer
' (CustomerID_CustomerLK) as flat read-only properties for binding, and gives each field a label
' and a visibility companion. A label comes from UserGetLabelDsc when that call reports True, and
' otherwise from XperiosLanguage, keyed by the bare field name. Visibility asks
' UserCodeCheckVisibility first. Only when that returns Notspecified does the ViewMode rule apply,
' under which List view hides empty values. In design mode the value getters return fixed
' placeholders before they touch either link, and the customer Status is also rendered as a list
' of flag names.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Partial Public Class SignupRequestViewModel
#Region "Navigational Properties Copied from LKContact"

    ''' <summary>
    ''' These read-only properties mirror fields of the linked contact (ContactID_ContactLK) and the
    ''' linked customer (CustomerID_CustomerLK), and nothing here writes back. Each field has a
    ''' _Label and a _Visible companion built on one shared pattern, so a change to that pattern
    ''' belongs on every field alike.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            ' _label goes to UserGetLabelDsc before anything else. When that call reports True,
            ' the getter returns whatever _label holds afterwards, so an override that leaves it
            ' untouched produces an empty label instead of the translated one.
            Dim _label As String = ""
            ' A label set through UserGetLabelDsc wins, and the translated text is used only when
            ' it reports False. The translation key is the bare field name, so
            ' ContactID_CustomerNo and CustomerID_CustomerNo share the "CustomerNo" text and
            ' differ only by their override keys.
            If (UserGetLabelDsc("ContactID_CustomerNo", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            ' Nothing is cached. Each read repeats the override check and the language lookup, so
            ' a changed override or language takes effect the next time the property is read.
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' The field-level rule combines two inputs that are read on every get: the user-code answer
    ''' for the key ContactID_CustomerNo and the current ViewMode. This getter raises no change
    ''' notification, so a bound view sees a new result only when it reads the property again.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            ' A Hide or Show result from UserCodeCheckVisibility overrides everything else. Only
            ' Notspecified falls through to the view-mode rule, and any other result reaches the
            ' final Return False.
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is consulted only on the Notspecified branch. A Show answer from
                    ' user code therefore keeps the field visible in List view even when it is
                    ' empty.
                    Select Case ViewMode
                        ' In List view the field is shown only when it holds a value. In every
                        ' other view it is always shown.
                        Case UIViewMode.List
                            Return ContactID_CustomerNo <> Nothing
                        Case Else
                            ' Every mode other than List shows the field even when it holds
                            ' nothing, so there the row and its label appear for an unset value.
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each area property reads ContactID_ContactLK again on every get instead of keeping a copy.
    ''' Replacing or editing the linked contact changes the result at the next read, and these
    ''' getters raise no change notification themselves.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Guid?
        Get
            ' In the designer a fixed Guid.Empty takes the place of a linked contact. Guid.Empty
            ' is not Nothing, so the List-view check below still shows the field at design time.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no linked contact the null-conditional yields Nothing, and the List-view check
            ' treats that as no value.
            Return ContactID_ContactLK?.SchoolArea

        End Get
    End Property

    ''' <summary>
    ''' The override key and the translation key differ. A user-code label is looked up as
    ''' ContactID_SchoolArea, while the translated fallback uses SchoolArea and supplies "School
    ''' Area" alongside it.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("ContactID_SchoolArea", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' A worked case for List view with no override: a contact whose SchoolArea holds a Guid gives
    ''' True, while a request with no linked contact makes ContactID_SchoolArea Nothing and gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' For Guid? the test is IsNot Nothing, so an empty Guid that is
                            ' present still counts as a value and is shown.
                            Return ContactID_SchoolArea IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' CentreArea has the same shape as ContactID_SchoolArea. The design-mode check runs before
    ''' ContactID_ContactLK is touched, so the designer needs no contact at all.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator stops at a Nothing contact and makes the whole expression Nothing,
            ' so a request without a linked contact raises no exception here.
            Return ContactID_ContactLK?.CentreArea

        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("ContactID_CentreArea", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' With no override, List view hides this field only when ContactID_CentreArea is Nothing. That
    ''' covers a missing contact and a missing CentreArea value alike, and any Guid that is present
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return ContactID_CentreArea IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' TeacherArea follows the area pattern exactly. Another area field would need the same three
    ''' getters, the same design-mode short-circuit and the same IsNot Nothing test in List view.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.TeacherArea

        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("ContactID_TeacherArea", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return ContactID_TeacherArea IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unlike the area fields, this editor attribute passes an empty table argument, only the field
    ''' name and a maximum length of 100. The getter passes the contact's text through without
    ''' trimming or truncating it.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            ' The placeholder text is non-empty, so the field shows in List view inside the
            ' designer.
            If (Bootstrapper.IsDesignMode) Then Return "(SchoolName Value)"
            ' With no linked contact this returns Nothing, and the List-view check handles that
            ' the same as an empty name.
            Return ContactID_ContactLK?.SchoolName

        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("ContactID_SchoolName", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' For example, with no override, ViewMode List and a SchoolName of "North", the test gives
    ''' True. With SchoolName Nothing it gives False.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' VB's <> on strings treats Nothing the same as "", so a missing
                            ' contact and an empty school name both hide the field in List view.
                            Return ContactID_SchoolName <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An Integer property cannot hold Nothing. This getter returns the design-mode 1, the linked
    ''' customer's number, or 0 when there is no customer.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNo")>
    Public ReadOnly Property CustomerID_CustomerNo As Integer
        Get
            ' The design-mode 1 is non-zero, so the List-view check below shows the field in the
            ' designer.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' If(..., 0) unwraps the nullable result of ?.. With CustomerID_CustomerLK Nothing the
            ' result is 0, the same as a real customer number of 0, so callers cannot tell the two
            ' apart.
            Return If(CustomerID_CustomerLK?.CustomerNo, 0)

        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerNo_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_CustomerNo", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' CustomerID_CustomerNo is already 0 when no customer is linked, so List view hides the field
    ''' both for a request without a customer and for a customer numbered 0.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' For an Integer, Nothing is 0, so this reads as CustomerNo <> 0. A
                            ' customer number of 0 hides the field in List view, and 5 shows it.
                            Return CustomerID_CustomerNo <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The string customer fields have no fallback. With no linked customer this returns Nothing
    ''' rather than "", so a caller that takes its length or calls methods on it must allow for
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerKey", MaxLength:=128)>
    Public ReadOnly Property CustomerID_CustomerKey As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(CustomerKey Value)"
            Return CustomerID_CustomerLK?.CustomerKey

        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerKey_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_CustomerKey", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CustomerKey", "Customer Key")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_CustomerKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' As with the other string fields, Nothing and "" both count as no
                            ' value here.
                            Return CustomerID_CustomerKey <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' DatabaseMinorVersion uses the same Integer pattern as CustomerNo: 1 in design mode, the
    ''' linked value otherwise, and 0 when no customer is linked.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabaseMinorVersion")>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' A customer whose DatabaseMinorVersion is 0 and a request with no customer both give
            ' 0 here, so the List-view check below cannot separate them.
            Return If(CustomerID_CustomerLK?.DatabaseMinorVersion, 0)

        End Get
    End Property

    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_DatabaseMinorVersion", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("DatabaseMinorVersion", "Database Minor Version")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabaseMinorVersion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' Nothing is 0 for an Integer, so a minor version of 0 hides the field
                            ' in List view.
                            Return CustomerID_DatabaseMinorVersion <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' SQLServer is exposed as a plain Integer. The getter attaches no name or formatting to it,
    ''' unlike Status, which has a _Formatted companion.
    ''' </summary>
    <VSEditor("tblCustomer", "SQLServer")>
    Public ReadOnly Property CustomerID_SQLServer As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return If(CustomerID_CustomerLK?.SQLServer, 0)

        End Get
    End Property

    Public ReadOnly Property CustomerID_SQLServer_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_SQLServer", _label) = False) Then
                ' Here the fallback text is the key itself, "SQLServer", with no space inserted,
                ' so the untranslated label reads exactly as the field name.
                _label = XperiosLanguage.GetLanguageString("SQLServer", "SQLServer")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_SQLServer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_SQLServer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' The same zero rule applies: an SQLServer value of 0 hides the field
                            ' in List view.
                            Return CustomerID_SQLServer <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' DatabasePool follows the Integer pattern. With no linked customer it reports 0, which the
    ''' List-view rule treats as empty.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabasePool")>
    Public ReadOnly Property CustomerID_DatabasePool As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return If(CustomerID_CustomerLK?.DatabasePool, 0)

        End Get
    End Property

    Public ReadOnly Property CustomerID_DatabasePool_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_DatabasePool", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("DatabasePool", "Database Pool")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_DatabasePool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabasePool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' A DatabasePool of 0 counts as no value and hides the field in List
                            ' view, while 2 shows it.
                            Return CustomerID_DatabasePool <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' In design mode the placeholder text takes the place of any stored value, so the designer
    ''' never reads the linked customer.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabasePassword", MaxLength:=128)>
    Public ReadOnly Property CustomerID_DatabasePassword As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(DatabasePassword Value)"
            Return CustomerID_CustomerLK?.DatabasePassword

        End Get
    End Property

    Public ReadOnly Property CustomerID_DatabasePassword_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_DatabasePassword", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("DatabasePassword", "Database Password")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' With no override and ViewMode List, both an unset password and a missing customer hide this
    ''' field. Any other view shows it even when it is empty.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePassword_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabasePassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return CustomerID_DatabasePassword <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' CustomerPrefix and CustomerSuffix share one shape. Each returns Nothing without a linked
    ''' customer and has its own override keys, so user code can hide one and leave the other
    ''' visible.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=20)>
    Public ReadOnly Property CustomerID_CustomerPrefix As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(CustomerPrefix Value)"
            Return CustomerID_CustomerLK?.CustomerPrefix

        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerPrefix_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_CustomerPrefix", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CustomerPrefix", "Customer Prefix")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' For example, in List view a prefix of "AB" shows the field and a Nothing prefix hides it,
    ''' unless user code answers Show or Hide first.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerPrefix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerPrefix")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return CustomerID_CustomerPrefix <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The suffix is read independently of the prefix, and nothing in these getters combines the
    ''' two with the customer number.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerSuffix", MaxLength:=20)>
    Public ReadOnly Property CustomerID_CustomerSuffix As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(CustomerSuffix Value)"
            Return CustomerID_CustomerLK?.CustomerSuffix

        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerSuffix_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_CustomerSuffix", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CustomerSuffix", "Customer Suffix")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_CustomerSuffix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerSuffix")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return CustomerID_CustomerSuffix <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' AvailableTextMsgs is an Integer count. A missing customer gives 0, the same value as a
    ''' customer with no messages available.
    ''' </summary>
    <VSEditor("tblCustomer", "AvailableTextMsgs")>
    Public ReadOnly Property CustomerID_AvailableTextMsgs As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return If(CustomerID_CustomerLK?.AvailableTextMsgs, 0)

        End Get
    End Property

    Public ReadOnly Property CustomerID_AvailableTextMsgs_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_AvailableTextMsgs", _label) = False) Then
                ' The default label "Available Text Msgs" keeps the abbreviation from the field
                ' name. Only a translation or a user-code label changes it.
                _label = XperiosLanguage.GetLanguageString("AvailableTextMsgs", "Available Text Msgs")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_AvailableTextMsgs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_AvailableTextMsgs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' A count of 0 counts as no value here, so the field is hidden in List
                            ' view whenever no text messages are available.
                            Return CustomerID_AvailableTextMsgs <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' CustomerNoTxt is a separate string field from the Integer CustomerID_CustomerNo. Both are
    ''' read from the customer independently, and neither getter derives one from the other.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNoTxt", MaxLength:=11)>
    Public ReadOnly Property CustomerID_CustomerNoTxt As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(CustomerNoTxt Value)"
            Return CustomerID_CustomerLK?.CustomerNoTxt

        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerNoTxt_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_CustomerNoTxt", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("CustomerNoTxt", "Customer No Txt")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' Visibility here depends on this text and not on CustomerID_CustomerNo. In List view the
    ''' numeric field can therefore be shown while this one is hidden, or the reverse.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNoTxt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerNoTxt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return CustomerID_CustomerNoTxt <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' MailDomain is passed through as the linked customer holds it, and this getter applies no
    ''' validation or case change.
    ''' </summary>
    <VSEditor("tblCustomer", "MailDomain", MaxLength:=255)>
    Public ReadOnly Property CustomerID_MailDomain As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(MailDomain Value)"
            Return CustomerID_CustomerLK?.MailDomain

        End Get
    End Property

    Public ReadOnly Property CustomerID_MailDomain_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_MailDomain", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("MailDomain", "Mail Domain")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' The same string rule applies here. In List view an empty or missing mail domain hides the
    ''' field unless user code answers Show.
    ''' </summary>
    Public ReadOnly Property CustomerID_MailDomain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_MailDomain")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            Return CustomerID_MailDomain <> ""
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Status is a bit field tested against TortenixCoreEnums.CustomerStatusFlag. Its raw Integer
    ''' feeds both the _Formatted text and the _Visible rule.
    ''' </summary>
    <VSEditor("tblCustomer", "Status")>
    Public ReadOnly Property CustomerID_Status As Integer
        Get
            ' Design mode returns 0, which sets no flags. In the designer the formatted text is
            ' therefore empty and the List-view check hides the field.
            If (Bootstrapper.IsDesignMode) Then Return 0
            ' With no linked customer Status is 0. _Formatted then gives "" unless an override
            ' supplies text, and List view hides the field.
            Return If(CustomerID_CustomerLK?.Status, 0)

        End Get
    End Property

    ''' <summary>
    ''' _Formatted reads CustomerID_Status for every flag test, so in design mode the 0 placeholder
    ''' applies here too and the designer shows no flag names.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Formatted As String
        Get
            Dim _formatted As String = ""
            ' When UserGetFormattedValue reports True, whatever it left in _formatted is returned
            ' and no status bits are read.
            If (UserGetFormattedValue("CustomerID_Status", _formatted) = False) Then
                ' Each set bit appends its name in the fixed order below, joined by " And ". With
                ' Configured and DemoDatabase set the result is "Configured And Demo Database".
                ' With Status 0 the result is "". The names are fixed English text and do not pass
                ' through XperiosLanguage.
                If ((CustomerID_Status And TortenixCoreEnums.CustomerStatusFlag.Unconfigured) <> 0) Then
                    ' The separator is added only after a name is already present, so the text
                    ' never starts with " And ".
                    If (_formatted <> "") Then _formatted += " And "
                    ' The names appear in the order of these If blocks, not in the numeric order
                    ' of the flags. Reordering the blocks changes the text for the same Status.
                    _formatted += "Unconfigured"
                End If
                ' Each flag is tested in its own If rather than ElseIf, so several names can
                ' appear together. With Unconfigured, MaintenanceMode and TestDatabase set, the
                ' result is "Unconfigured And Maintenance Mode And Test Database".
                If ((CustomerID_Status And TortenixCoreEnums.CustomerStatusFlag.Configured) <> 0) Then
                    If (_formatted <> "") Then _formatted += " And "
                    _formatted += "Configured"
                End If
                If ((CustomerID_Status And TortenixCoreEnums.CustomerStatusFlag.MaintenanceMode) <> 0) Then
                    If (_formatted <> "") Then _formatted += " And "
                    _formatted += "Maintenance Mode"
                End If
                If ((CustomerID_Status And TortenixCoreEnums.CustomerStatusFlag.DemoDatabase) <> 0) Then
                    If (_formatted <> "") Then _formatted += " And "
                    _formatted += "Demo Database"
                End If
                If ((CustomerID_Status And TortenixCoreEnums.CustomerStatusFlag.TestDatabase) <> 0) Then
                    If (_formatted <> "") Then _formatted += " And "
                    _formatted += "Test Database"
                End If
                If ((CustomerID_Status And TortenixCoreEnums.CustomerStatusFlag.EvaluationDatabase) <> 0) Then
                    If (_formatted <> "") Then _formatted += " And "
                    ' Bits of Status that match none of the six flags add nothing, so such a
                    ' Status can format to an empty string.
                    _formatted += "Evaluation Database"
                End If
            End If
            ' The text is built anew on each read, and no result is stored between reads.
            Return _formatted
        End Get
    End Property

    Public ReadOnly Property CustomerID_Status_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_Status", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return _label
        End Get

    End Property

    ''' <summary>
    ''' This rule tests the raw Status, not the formatted text. A non-zero Status whose bits match
    ''' none of the six flags is therefore shown in List view with an empty formatted value.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' Status 0 means no flags set, and that is the one value hidden in
                            ' List view.
                            Return CustomerID_Status <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-flag visibility properties have no List-view rule. Unless user code returns Hide,
    ''' each flag is shown regardless of its bit or the view mode.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Unconfigured_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Status_Unconfigured")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the field-level rule, Notspecified returns True here with no ViewMode
                ' test, so each flag stays visible in List view even when Status is 0.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' This line is reached only when user code returns a value other than Hide, Show or
            ' Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerID_Status_Configured_Visible As Boolean
        Get
            ' Each per-flag property passes its own key, such as CustomerID_Status_Configured.
            ' User code can hide one flag this way without affecting the other flags or the Status
            ' field itself.
            Select Case UserCodeCheckVisibility("CustomerID_Status_Configured")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerID_Status_MaintenanceMode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Status_MaintenanceMode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerID_Status_DemoDatabase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Status_DemoDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerID_Status_TestDatabase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Status_TestDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerID_Status_EvaluationDatabase_Visible As Boolean
        Get
            ' This is the last of six per-flag properties, one for each flag that _Formatted
            ' names. Adding a flag means adding a block there and a property like this one.
            Select Case UserCodeCheckVisibility("CustomerID_Status_EvaluationDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' PaymentProvider is exposed as the raw Integer with no formatted companion, and a missing
    ''' customer gives 0.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProvider")>
    Public ReadOnly Property CustomerID_PaymentProvider As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' As with the other Integer fields, ?. yields Nothing when no customer is linked, and
            ' If replaces that with 0 before the value reaches the view.
            Return If(CustomerID_CustomerLK?.PaymentProvider, 0)

        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProvider_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("CustomerID_PaymentProvider", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            End If
            Return _label
        End Get

    End Property

    Public ReadOnly Property CustomerID_PaymentProvider_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProvider")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UIViewMode.List
                            ' A PaymentProvider of 0 is treated as no value and hides the field in
                            ' List view. Any other number shows it.
                            Return CustomerID_PaymentProvider <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region
End Class
