' Exposes fields of the hire linked to this remission evidence, plus that hire's contact, debtor,
' resource group and service type data, as read-only properties for binding. Most fields come as a
' trio: a value getter that reads through HireID_HireLK, a _Label getter that prefers a
' user-defined label over a language-table string, and a _Visible getter that applies a user
' visibility rule before falling back on ViewMode. The getters keep no state of their own. They
' read only HireID_HireLK, ViewMode and the base class's user hooks, so they can be evaluated in
' any order and again whenever the lookup or mode changes.
Imports System.CodeDom
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Visibility is resolved in two stages. UserCodeCheckVisibility gives the user-configured
    ''' answer for this key, and Hide or Show decides at once. Only Notspecified falls through to
    ''' the ViewMode switch, which here has only a Case Else, so every view mode shows the field.
    ''' </summary>
    Public ReadOnly Property HireID_ResourcesAssigned_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix, the same convention every
            ' other visibility and label key in this class follows, so user rules can target
            ' fields by that name.
            Select Case UserCodeCheckVisibility("HireID_ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no mode-specific case, the result in the Notspecified branch does not
                    ' depend on ViewMode at all.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases match.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the AcademicYear column of tblHire, while the getter
    ''' itself only reads the hire lookup and never touches a table.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property HireID_AcademicYear As Guid?
        Get
            ' In the designer no hire lookup is loaded, so a fixed Guid is returned without
            ' reading HireID_HireLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read once into a local, so the null check and the field read act on
            ' the same object.
            Dim lk As LKHireViewModel = HireID_HireLK
            ' With no linked hire the nullable result is Nothing, which is the condition the
            ' edit-mode visibility rule below tests for.
            If lk Is Nothing Then Return Nothing

            Return lk.AcademicYear
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, GoTo exitP skips the language lookup and returns whatever
    ''' retVal holds after that call. Otherwise XperiosLanguage is asked for the AcademicYear key,
    ''' with the English text passed as the fallback argument.
    ''' </summary>
    Public ReadOnly Property HireID_AcademicYear_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_AcademicYear", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
exitP:
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Unlike HireID_ResourcesAssigned_Visible, EditItem mode hides this field when the hire has no
    ''' academic year, and every other mode shows it. A user Show rule still shows an empty field,
    ''' and a user Hide rule hides one that has a value.
    ''' </summary>
    Public ReadOnly Property HireID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' This calls the HireID_AcademicYear getter, so a missing hire and a
                            ' hire with no year both produce Nothing and hide the field in edit
                            ' mode.
                            If HireID_AcademicYear Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same lookup pattern as HireID_AcademicYear, applied to the first of six term invoice line
    ''' ids, each nullable so an unset line reads as Nothing.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property HireID_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.Term1InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term1InvoiceLineID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_Term1InvoiceLineID", retVal) = True Then GoTo exitP
            ' The language key drops the HireID_ prefix that the user-label key carries, so the
            ' user override is scoped to this field while the translated default is looked up by
            ' the bare column name.
            retVal = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
exitP:
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The check order matters: a user Hide wins even when a line id exists, and the empty-value
    ''' test runs only when no user rule applies.
    ''' </summary>
    Public ReadOnly Property HireID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Example: in EditItem mode with no user rule, a hire whose
                            ' Term1InvoiceLineID is Nothing returns False here. The same hire in
                            ' any other mode falls to Case Else and returns True.
                            If HireID_Term1InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Term2 through Term6 repeat the Term1 group, and only the column name, language key and
    ''' visibility key differ. When a term is added or renamed, the attribute, both key strings and
    ''' the lookup member must be changed together.
    ''' </summary>
    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property HireID_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            ' Each term getter null-checks the lookup on its own, so a missing hire yields Nothing
            ' for all six ids rather than an exception.
            If lk Is Nothing Then Return Nothing

            Return lk.Term2InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term2InvoiceLineID_Label As String
        Get
            Dim retVal As String = ""
            ' If the user label hook reports True with no text written, the label is the empty
            ' string it started with rather than the language default.
            If UserGetLabelDsc("HireID_Term2InvoiceLineID", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Evaluating this flag calls the value getter again, so every refresh
                            ' of the binding reads HireID_HireLK once more.
                            If HireID_Term2InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property HireID_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            ' A hire may have some terms set and others not, and each term's visibility is judged
            ' on its own value only.
            Return lk.Term3InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term3InvoiceLineID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_Term3InvoiceLineID", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Only EditItem tests the value. In every other view mode an unset
                            ' Term3 line is still shown.
                            If HireID_Term3InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property HireID_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.Term4InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term4InvoiceLineID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_Term4InvoiceLineID", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' As with the other terms, a hire with no Term4 line hides this field
                            ' only in edit mode and only when no user rule is set.
                            If HireID_Term4InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property HireID_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            ' Same per-term read through the lookup. This getter does not depend on whether the
            ' earlier terms are set.
            Return lk.Term5InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term5InvoiceLineID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_Term5InvoiceLineID", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Example: EditItem, user rule Notspecified, hire with a Term5 line
                            ' set: returns True. The same hire with a user Hide rule returns False
                            ' regardless of the value.
                            If HireID_Term5InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property HireID_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            ' The last term id read from the lookup, with the same Nothing result when no hire is
            ' linked.
            Return lk.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term6InvoiceLineID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_Term6InvoiceLineID", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Same edit-mode empty test as the other five terms.
                            If HireID_Term6InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Boolean, so a missing hire and a hire with delivery not offered both read as
    ''' False, and the matching visibility getter has no empty test.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property HireID_DeliveryOffered As Boolean
        Get
            ' The designer value is False, the same as the result when no hire is linked.
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return False

            Return lk.DeliveryOffered
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryOffered_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DeliveryOffered", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always shown unless a user rule hides it, because the value has no empty
                    ' state that could be tested.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as DeliveryOffered: False covers both the no-hire case and a hire where delivery
    ''' is not required.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property HireID_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return False

            Return lk.DeliveryRequired
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryRequired_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DeliveryRequired", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryRequired_Visible As Boolean
        Get
            ' Visibility ignores the value, so with no linked hire the field still shows, reading
            ' False.
            Select Case UserCodeCheckVisibility("HireID_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the deposit flag through the hire lookup, with the same False fallback when no hire is
    ''' linked and in the designer.
    ''' </summary>
    <VSEditor("tblHire", "DepositRequired")>
    Public ReadOnly Property HireID_DepositRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return False

            Return lk.DepositRequired
        End Get
    End Property
    Public ReadOnly Property HireID_DepositRequired_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DepositRequired", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DepositRequired_Visible As Boolean
        Get
            ' Shown in every view mode unless a user rule hides it, so a view with no hire shows
            ' this flag unticked rather than hiding it.
            Select Case UserCodeCheckVisibility("HireID_DepositRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as a plain Guid, unlike the nullable term ids, so the getter can never return a
    ''' null value.
    ''' </summary>
    <VSEditor("tblHire", "VATCode")>
    Public ReadOnly Property HireID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKHireViewModel = HireID_HireLK
            ' For a non-nullable Guid, Nothing converts to the type's default value, so callers
            ' cannot detect a missing hire with a null check on this property.
            If lk Is Nothing Then Return Nothing

            Return lk.VATCode
        End Get
    End Property
    Public ReadOnly Property HireID_VATCode_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_VATCode", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_VATCode_Visible As Boolean
        Get
            ' Visibility does not consult the value, so the field shows in every mode unless a
            ' user rule hides it.
            Select Case UserCodeCheckVisibility("HireID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact, yet the value is still read through the hire lookup, which
    ''' exposes the contact's columns directly. MaxLength:=30 is declared on the attribute only, and
    ''' the getter returns lk.FirstName unchanged.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_FirstName As String
        Get
            ' In the designer a fixed literal is returned instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            ' Returns Nothing, not an empty string, when no hire is linked.
            If lk Is Nothing Then Return Nothing

            Return lk.FirstName
        End Get
    End Property
    Public ReadOnly Property HireID_FirstName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_FirstName", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("FirstName", "First Name")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' VB's = treats Nothing and an empty string as equal, so this hides
                            ' the field in edit mode both when no hire is linked and when the name
                            ' is blank.
                            If HireID_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same contact-through-hire read as FirstName, with the same 30-character limit declared on
    ''' the attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property HireID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.LastName
        End Get
    End Property
    Public ReadOnly Property HireID_LastName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_LastName", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("LastName", "Last Name")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Example: EditItem, hire linked, LastName blank, no user rule:
                            ' returns False. The same hire in any other view mode: returns True.
                            If HireID_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable, unlike the debtor's flag further down. A missing hire gives Nothing here but False
    ''' for HireID_DebtorBlockAllCommunication, so bindings on this property must handle three
    ''' states.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property HireID_BlockAllCommunication As Boolean?
        Get
            ' The designer returns False, not Nothing, so a designer preview shows the flag as a
            ' plain unticked value.
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property HireID_BlockAllCommunication_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_BlockAllCommunication", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Even though the value can be Nothing, visibility never tests it, so the
                    ' field stays visible when no hire is linked.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable flag from the contact columns, reading False both when no hire is linked and
    ''' when the contact is not marked as an individual.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property HireID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return False

            Return lk.Individual
        End Get
    End Property
    Public ReadOnly Property HireID_Individual_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_Individual", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("Individual", "Individual")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_Individual_Visible As Boolean
        Get
            ' Visible in every view mode unless a user rule hides it.
            Select Case UserCodeCheckVisibility("HireID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The designer returns the same literal as HireID_FirstName, so in the designer the two fields
    ''' cannot be told apart by their values.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.DebtorFirstName
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorFirstName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DebtorFirstName", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' A blank or missing debtor first name hides the field in edit mode,
                            ' through the same Nothing-equals-empty comparison used for the
                            ' contact names.
                            If HireID_DebtorFirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor surname read through the hire lookup, limited to 30 characters on the attribute like
    ''' the other name fields.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.DebtorLastName
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorLastName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DebtorLastName", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' Same edit-mode empty test as the debtor first name. Each name is
                            ' judged separately, so one may show while the other is hidden.
                            If HireID_DebtorLastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The length limit here is 100, compared with 30 for the debtor's first and last names.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property HireID_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.DebtorContactName
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorContactName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DebtorContactName", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' In edit mode a blank or missing debtor contact name hides the field,
                            ' and other modes always show it.
                            If HireID_DebtorContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, so no linked hire and an unblocked debtor both read as False, unlike the
    ''' nullable contact-level flag above.
    ''' </summary>
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property HireID_DebtorBlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return False

            Return lk.DebtorBlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_DebtorBlockAllCommunication", retVal) = True Then GoTo exitP
            retVal = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Visible As Boolean
        Get
            ' No value test: the flag is visible in every mode unless a user rule hides it.
            Select Case UserCodeCheckVisibility("HireID_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Description text from tblResourceGroup, read through the same hire lookup, so it changes
    ''' whenever HireID_HireLK points at a different hire.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroupDsc_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_ResourceGroupDsc", retVal) = True Then GoTo exitP
            ' The language key keeps the Dsc suffix, while the fallback text shows only Resource
            ' Group.
            retVal = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
exitP:
            Return retVal
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.EditItem
                            ' In edit mode a hire with a blank or missing resource group
                            ' description hides the field.
                            If HireID_ResourceGroupDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Service type description from tblServiceType, read through the hire lookup. It uses the same
    ''' designer literal and the same Nothing result for a missing hire as the other string fields.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Dim lk As LKHireViewModel = HireID_HireLK
            If lk Is Nothing Then Return Nothing

            Return lk.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property HireID_ServiceTypeDsc_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("HireID_ServiceTypeDsc", retVal) = True Then GoTo exitP
            ' As with the resource group, the key keeps the Dsc suffix and the fallback shows
            ' Service Type. A user label set under HireID_ServiceTypeDsc takes precedence over
            ' both.
            retVal = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
exitP:
            Return retVal
        End Get
    End Property
End Class
