' Exposes read-only columns of the hire linked to a tuition applicant, each as a value, a caption
' and a visibility flag. Every value getter returns a fixed placeholder in design mode. Otherwise
' it reads HireID_HireLK once and passes the matching property through, or returns Nothing when
' there is no lookup item. Captions come first from UserGetLabelDsc and otherwise from
' XperiosLanguage. Visibility first asks UserCodeCheckVisibility for the field key. For the
' nullable id and text fields, Create mode also hides the field while the value getter reports it
' empty, so each visibility flag depends on its value getter.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class TuitionApplicantViewModel

#Region "HireID_TuitionApplicantView"
    ''' <summary>
    ''' Only visibility is decided for this key. The string passed to UserCodeCheckVisibility must
    ''' match the key the user code options use. With no user override the result is True in every
    ''' view mode, because the inner Select has no case that returns.
    ''' </summary>
    Public ReadOnly Property HireID_ResourcesAssigned_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_ResourcesAssigned")
                ' An explicit Hide or Show from the user code options overrides any view-mode rule
                ' below, so a user setting can show a field even when Create mode would hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified falls through to the view-mode default. Any value outside these
                ' three cases skips every branch and reaches the final Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    ' The only branch is Case Else with no body, so ViewMode does not change the
                    ' default for this field.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    ' For Notspecified the field is shown in every view mode.
                    Return True : Exit Property
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified, so such an unknown value hides the field.
            Return False
        End Get
    End Property

#Region "HireID_Title"

#End Region

#Region "HireID_AcademicYear"
    ''' <summary>
    ''' The attribute names the AcademicYear column of tblHire. The property has no setter, so its
    ''' value changes only through the item that HireID_HireLK returns.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property HireID_AcademicYear As Nullable(Of Guid)
        Get
            ' The design-mode Guid has a value, so HasValue is True and the Create-mode test in
            ' HireID_AcademicYear_Visible does not hide the field in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            ' HireID_HireLK is read once into a local, so the null test and the property read act
            ' on the same item.
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' With no linked hire the nullable result has no value, and the Create-mode visibility
            ' rule treats that the same as an unset year.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.AcademicYear
        End Get
    End Property
    ''' <summary>
    ''' User-defined label text keyed by the full name HireID_AcademicYear takes priority. The
    ''' language lookup is keyed by the bare column name AcademicYear.
    ''' </summary>
    Public ReadOnly Property HireID_AcademicYear_Label As String
        Get
            ' sRet starts empty and is passed to UserGetLabelDsc before any language lookup takes
            ' place.
            Dim sRet As String = ""
            ' When UserGetLabelDsc returns True, sRet is returned as it stands after that call.
            ' Only a False result triggers the language table lookup.
            If Me.UserGetLabelDsc("HireID_AcademicYear", sRet) = False Then
                ' The second argument passes the English caption "Academic Year" alongside the
                ' key.
                sRet = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Uses the same three-way user-code check as the other visibility getters, plus a Create-mode
    ''' rule that depends on HireID_AcademicYear.
    ''' </summary>
    Public ReadOnly Property HireID_AcademicYear_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        ' Only Create mode adds a rule. For example, a new applicant with no
                        ' linked hire gives HireID_AcademicYear = Nothing and HasValue = False, so
                        ' the result is False. A linked hire with a year gives True. Every other
                        ' mode falls to Case Else and shows the field.
                        Case ViewModeEnum.Create
                            If Not (Me.HireID_AcademicYear.HasValue) Then Return False
                        Case Else
                    End Select
                    ' Reached for Notspecified in every mode except Create with an unset year.
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Term1InvoiceLineID"
    ''' <summary>
    ''' Term 1 through Term 6 invoice line ids follow one pattern. Each reads its own column from
    ''' the lookup item and hides in Create mode while that column has no value.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property HireID_Term1InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            ' Same single read of the lookup item as the other getters. A missing item returns a
            ' nullable with no value.
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' Whatever nullable value the lookup item holds for Term1InvoiceLineID passes through
            ' unchanged, so an unset line id stays without a value here.
            Return lkItem.Term1InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term1InvoiceLineID_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_Term1InvoiceLineID", sRet) = False Then
                ' The language key Term1InvoiceLineID carries no HireID_ prefix, while the user
                ' label key above does. Renaming one does not rename the other.
                sRet = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Term1InvoiceLineID_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' In Create mode, a hire whose Term1InvoiceLineID is unset gives
                            ' HasValue False, so the field is hidden. Once the lookup item carries
                            ' an id, the same mode shows it.
                            If Not (Me.HireID_Term1InvoiceLineID.HasValue) Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Term2InvoiceLineID"
    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property HireID_Term2InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            ' Reads the shared lookup item, so all six term line ids come from the same hire
            ' record.
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.Term2InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term2InvoiceLineID_Label As String
        Get
            Dim sRet As String = ""
            ' The user label key HireID_Term2InvoiceLineID and the language key Term2InvoiceLineID
            ' must both be kept in step with the column if it is renamed.
            If Me.UserGetLabelDsc("HireID_Term2InvoiceLineID", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Term2InvoiceLineID_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Create mode hides Term 2 independently of Term 1. For example, Term
                            ' 1 set and Term 2 unset shows only the Term 1 field.
                            If Not (Me.HireID_Term2InvoiceLineID.HasValue) Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Term3InvoiceLineID"
    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property HireID_Term3InvoiceLineID As Nullable(Of Guid)
        Get
            ' A non-null design-mode Guid lets the Create-mode HasValue test pass in the designer,
            ' so layout work still sees this field.
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.Term3InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term3InvoiceLineID_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_Term3InvoiceLineID", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Term3InvoiceLineID_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Same HasValue rule as the other term ids. Outside Create mode an
                            ' unset Term 3 line id is still shown.
                            If Not (Me.HireID_Term3InvoiceLineID.HasValue) Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Term4InvoiceLineID"
    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property HireID_Term4InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' No conversion is applied, so the lookup item's nullable Guid reaches the view as is.
            Return lkItem.Term4InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term4InvoiceLineID_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_Term4InvoiceLineID", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Term4InvoiceLineID_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Hidden in Create mode only while Term4InvoiceLineID has no value. An
                            ' explicit Show from user code still overrides this.
                            If Not (Me.HireID_Term4InvoiceLineID.HasValue) Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Term5InvoiceLineID"
    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property HireID_Term5InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' A missing lookup item and an unset Term 5 column both yield a nullable with no
            ' value, and the visibility rule cannot tell them apart.
            Return lkItem.Term5InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term5InvoiceLineID_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_Term5InvoiceLineID", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Term5InvoiceLineID_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Create mode hides Term 5 while it has no value. Every other mode
                            ' shows it.
                            If Not (Me.HireID_Term5InvoiceLineID.HasValue) Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Term6InvoiceLineID"
    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property HireID_Term6InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property HireID_Term6InvoiceLineID_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_Term6InvoiceLineID", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Term6InvoiceLineID_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' The last of the six term rules: Create mode and no value hides the
                            ' field, and anything else shows it.
                            If Not (Me.HireID_Term6InvoiceLineID.HasValue) Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DeliveryOffered"
    ''' <summary>
    ''' Declared as plain Boolean rather than nullable. Design mode, a missing lookup and a hire
    ''' with delivery not offered all read False.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property HireID_DeliveryOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' Visual Basic converts Nothing returned from a Boolean property to False, so no
            ' lookup item reads as False rather than null.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.DeliveryOffered
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryOffered_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DeliveryOffered", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryOffered_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    ' No view mode alters the default. With no user override the flag is visible
                    ' even when it reads False, and there is no empty-value rule for Booleans.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DeliveryRequired"
    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property HireID_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' Same conversion as HireID_DeliveryOffered: no lookup item returns Nothing, which
            ' becomes False.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.DeliveryRequired
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryRequired_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DeliveryRequired", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DeliveryRequired_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    ' Like the other Boolean flags, no view-mode rule applies, so Create mode
                    ' shows this flag too.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DepositRequired"
    <VSEditor("tblHire", "DepositRequired")>
    Public ReadOnly Property HireID_DepositRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' A missing lookup item yields False through the Nothing-to-Boolean conversion, the
            ' same value as a hire with no deposit required.
            Return lkItem.DepositRequired
        End Get
    End Property
    Public ReadOnly Property HireID_DepositRequired_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DepositRequired", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DepositRequired_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DepositRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_VATCode"
    ''' <summary>
    ''' Unlike the term invoice line ids, this Guid is not nullable, and its visibility getter has
    ''' no Create-mode rule, so it stays visible whatever it holds.
    ''' </summary>
    <VSEditor("tblHire", "VATCode")>
    Public ReadOnly Property HireID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' Guid is a value type, so Nothing here converts to the default Guid value rather than
            ' a null reference.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.VATCode
        End Get
    End Property
    Public ReadOnly Property HireID_VATCode_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_VATCode", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_VATCode_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    ' The empty Select leaves ViewMode without effect, so VATCode is shown in
                    ' Create mode even when no hire is linked.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_FirstName"
    ''' <summary>
    ''' This and the following contact fields name tblContact columns but are still read through the
    ''' hire lookup item. MaxLength 30 appears only on the attribute, and the getter neither trims
    ''' nor checks length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' Returns a null string when no hire is linked. The Create-mode test in the visibility
            ' getter treats that like an empty string.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.FirstName
        End Get
    End Property
    Public ReadOnly Property HireID_FirstName_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_FirstName", sRet) = False Then
                ' The user label keyed HireID_FirstName wins. Otherwise the FirstName language
                ' entry with English text "First Name" supplies the caption.
                sRet = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_FirstName_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Visual Basic string = treats Nothing as equal to "", so a missing
                            ' lookup and a blank first name both hide the field in Create mode.
                            ' For example, "Ann" shows it, while Nothing or "" hides it.
                            If (Me.HireID_FirstName = "") Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_LastName"
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property HireID_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' Passes the lookup item's LastName through unchanged, with no trimming, so a name of
            ' only spaces does not count as empty below.
            Return lkItem.LastName
        End Get
    End Property
    Public ReadOnly Property HireID_LastName_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_LastName", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_LastName_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Same empty test as the first name, applied to LastName alone. A
                            ' blank last name hides only this field, not the first name.
                            If (Me.HireID_LastName = "") Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_BlockAllCommunication"
    ''' <summary>
    ''' Nullable Boolean: design mode gives False and a missing lookup gives a null, so here an
    ''' absent hire differs from False, unlike the plain Boolean flags.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property HireID_BlockAllCommunication As Nullable(Of Boolean)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' Returning Nothing into Nullable(Of Boolean) gives a value with HasValue False, not
            ' False.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property HireID_BlockAllCommunication_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_BlockAllCommunication", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_BlockAllCommunication_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    ' No Create-mode rule exists for this nullable flag, so it is shown even when
                    ' it holds no value.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_Individual"
    ''' <summary>
    ''' Plain Boolean, so design mode, a missing lookup and a contact whose Individual is False all
    ''' read the same.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property HireID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' A missing lookup item converts Nothing to False.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.Individual
        End Get
    End Property
    Public ReadOnly Property HireID_Individual_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_Individual", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_Individual_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DebtorFirstName"
    ''' <summary>
    ''' The debtor name fields follow the contact name fields but read the Debtor-prefixed
    ''' properties of the lookup item, with their own label keys.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' No link to FirstName: a debtor first name is read separately and can differ from, or
            ' be empty beside, the applicant's first name.
            Return lkItem.DebtorFirstName
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorFirstName_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DebtorFirstName", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorFirstName_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' In Create mode the debtor first name is hidden when it is Nothing or
                            ' "", whatever the applicant's own first name holds.
                            If (Me.HireID_DebtorFirstName = "") Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DebtorLastName"
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' Returns Nothing when no hire is linked, which the Create-mode test compares equal to
            ' "".
            Return lkItem.DebtorLastName
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorLastName_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DebtorLastName", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorLastName_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Hidden in Create mode when the debtor last name is Nothing or "".
                            ' Every other mode shows it even when blank.
                            If (Me.HireID_DebtorLastName = "") Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DebtorContactName"
    ''' <summary>
    ''' MaxLength 100 on the attribute is wider than the 30 on the name fields. The getter itself
    ''' applies no limit.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property HireID_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' Passes the lookup item's DebtorContactName through unchanged, or returns Nothing
            ' with no linked hire.
            Return lkItem.DebtorContactName
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorContactName_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DebtorContactName", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorContactName_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' Same empty test as the debtor name fields: Nothing or "" hides the
                            ' contact name in Create mode.
                            If (Me.HireID_DebtorContactName = "") Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_DebtorBlockAllCommunication"
    ''' <summary>
    ''' Declared as plain Boolean, unlike HireID_BlockAllCommunication, so a missing lookup here
    ''' reads as False rather than as a null.
    ''' </summary>
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property HireID_DebtorBlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            ' Nothing converted to Boolean gives False.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.DebtorBlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_DebtorBlockAllCommunication", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_DebtorBlockAllCommunication_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    ' No view-mode rule, so the flag is shown in Create mode whatever it holds.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_ResourceGroupDsc"
    ''' <summary>
    ''' The attribute names tblResourceGroup, yet the value is still read from the hire lookup item,
    ''' not from a resource group query.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceGroupDsc Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' Returns the description string from the lookup item, or Nothing when HireID_HireLK
            ' gives no item.
            Return lkItem.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroupDsc_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("HireID_ResourceGroupDsc", sRet) = False Then
                ' The English caption "Resource Group" drops the Dsc suffix of the key
                ' ResourceGroupDsc.
                sRet = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroupDsc_Visible As Boolean
        Get
            'Check the UserCode Options
            Select Case Me.UserCodeCheckVisibility("HireID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified ' Do not hide this Field
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create
                            ' In Create mode a resource group description that is Nothing or ""
                            ' hides the field. Other modes show it even when blank.
                            If (Me.HireID_ResourceGroupDsc = "") Then Return False
                        Case Else
                    End Select
                    Return True : Exit Property
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "HireID_ServiceTypeDsc"
    ''' <summary>
    ''' The attribute names tblServiceType and MaxLength 100, and the value comes from the hire
    ''' lookup item like every other field here.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeDsc Value)"
            End If
            Dim lkItem As LKHireViewModel = Me.HireID_HireLK
            If lkItem Is Nothing Then Return Nothing
            ' Returns the lookup item's ServiceTypeDsc, or Nothing with no linked hire.
            Return lkItem.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property HireID_ServiceTypeDsc_Label As String
        Get
            Dim sRet As String = ""
            ' The user label keyed HireID_ServiceTypeDsc wins. Otherwise the ServiceTypeDsc
            ' language entry supplies "Service Type".
            If Me.UserGetLabelDsc("HireID_ServiceTypeDsc", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return sRet
        End Get
    End Property
#End Region
#End Region

#Region "Hire"

#End Region
End Class
