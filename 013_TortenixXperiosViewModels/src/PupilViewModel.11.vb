' Projects read-only fields from two kinds of lookup onto the pupil view model: contact fields
' reached through Contact2ID_ContactLK, and a description for each of seven disability lookups,
' Disability1_DisabilityLK to Disability7_DisabilityLK. Fields come in groups of a value getter, a
' _Label getter and usually a _Visible getter. Value getters return placeholders in design mode
' and otherwise read through the lookup with null propagation. Label getters prefer a user label
' and fall back to a localized string, while visibility getters let a per-field user rule win and
' otherwise decide from ViewMode. Nothing is cached, so every read recomputes from the current
' lookups.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http
Imports System.Runtime.CompilerServices
Imports System.Text.Json

Partial Public Class PupilViewModel

#Region "Contact2ID_CentreArchive_Contact2ID"
#Region "Contact2ID_CentreArchive_Label"
    ''' <summary>
    ''' The key passed to UserGetLabelDsc is the NameOf text "Contact2ID_CentreArchive", so user
    ''' labels are looked up under the field's own name. When the call returns False, result is
    ''' replaced by the localized "CentreArchive" string with "Centre Archive" as its default. When
    ''' it returns True, result is returned as it stands after the call.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CentreArchive_Label As String
        Get
            ' Starts empty and is handed to UserGetLabelDsc, whose Boolean return value decides
            ' whether the localized fallback below replaces it.
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_CentreArchive), result) = False Then
                result = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_CentreArchive_Visible"
    ''' <summary>
    ''' Visibility is decided in order of precedence. A Hide or Show answer from
    ''' UserCodeCheckVisibility for this field's name decides outright, and only Notspecified falls
    ''' through to the ViewMode check. For this flag the ViewMode check has no specific case, so
    ''' every mode yields True.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CentreArchive))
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
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, and such a value hides the field.
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_TeacherArchive_Contact2ID"
    ''' <summary>
    ''' The attribute pairs this Boolean with the column name "TeacherArchive" and, like the other
    ''' archive flags, gives an empty first argument.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Contact2ID_TeacherArchive As Boolean
        Get
            ' Design mode returns False before Contact2ID_ContactLK is read, so no lookup is
            ' needed at design time.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(..., False) turns the nullable result of ?. into a plain Boolean. With no contact
            ' the flag reads False, the same as a contact whose TeacherArchive is False, so
            ' callers cannot tell the two apart.
            Return If(Contact2ID_ContactLK?.TeacherArchive, False)
        End Get
    End Property
#Region "Contact2ID_TeacherArchive_Label"
    ''' <summary>
    ''' Same label pattern: first the user label under "Contact2ID_TeacherArchive", then the
    ''' localized "TeacherArchive" text with default "Teacher Archive".
    ''' </summary>
    Public ReadOnly Property Contact2ID_TeacherArchive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_TeacherArchive), result) = False Then
                result = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_TeacherArchive_Visible"
    ''' <summary>
    ''' Archive flags are not hidden in Edit mode when False, unlike the text, number and Guid
    ''' fields further down. With no user rule the result is True in every ViewMode, so an unset
    ''' flag still shows.
    ''' </summary>
    Public ReadOnly Property Contact2ID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_TeacherArchive))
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
            ' Fallback for a visibility value outside the three handled cases.
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_BookerArchive_Contact2ID"
    ''' <summary>
    ''' Column "BookerArchive", empty first attribute argument, no MaxLength because the value is a
    ''' Boolean.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Contact2ID_BookerArchive As Boolean
        Get
            ' Design-time short-circuit; the lookup is not touched.
            If Bootstrapper.IsDesignMode Then Return False
            ' Both a missing contact and a False BookerArchive read as False here.
            Return If(Contact2ID_ContactLK?.BookerArchive, False)
        End Get
    End Property
#Region "Contact2ID_BookerArchive_Label"
    ''' <summary>
    ''' User label under "Contact2ID_BookerArchive" first, then the localized "BookerArchive" text
    ''' with default "Booker Archive".
    ''' </summary>
    Public ReadOnly Property Contact2ID_BookerArchive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_BookerArchive), result) = False Then
                result = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_BookerArchive_Visible"
    ''' <summary>
    ''' Shown unless a user rule says Hide; Notspecified yields True for every ViewMode.
    ''' </summary>
    Public ReadOnly Property Contact2ID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_BookerArchive))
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
            ' Only a visibility value other than the three listed reaches this line.
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_PupilArchive_Contact2ID"
    ''' <summary>
    ''' Column "PupilArchive" on the contact lookup, exposed read-only; the view model has no setter
    ''' for it.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Contact2ID_PupilArchive As Boolean
        Get
            ' Returns False at design time without reading Contact2ID_ContactLK.
            If Bootstrapper.IsDesignMode Then Return False
            ' With Contact2ID_ContactLK Nothing, ?. yields Nothing and the If operator substitutes
            ' False.
            Return If(Contact2ID_ContactLK?.PupilArchive, False)
        End Get
    End Property
#Region "Contact2ID_PupilArchive_Label"
    ''' <summary>
    ''' Localized fallback key "PupilArchive", default "Pupil Archive", used only when
    ''' UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property Contact2ID_PupilArchive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_PupilArchive), result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_PupilArchive_Visible"
    ''' <summary>
    ''' No Edit-mode emptiness test applies to this flag, so only an explicit Hide from
    ''' UserCodeCheckVisibility removes it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_PupilArchive))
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
#End Region
#End Region
#Region "Contact2ID_RepairerArchive_Contact2ID"
    ''' <summary>
    ''' Column "RepairerArchive"; same shape as the other archive flags.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Contact2ID_RepairerArchive As Boolean
        Get
            ' Design time gives False, independent of any contact.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing contact reads as False rather than raising a null reference.
            Return If(Contact2ID_ContactLK?.RepairerArchive, False)
        End Get
    End Property
#Region "Contact2ID_RepairerArchive_Label"
    ''' <summary>
    ''' Falls back to the localized "RepairerArchive" string, default "Repairer Archive".
    ''' </summary>
    Public ReadOnly Property Contact2ID_RepairerArchive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_RepairerArchive), result) = False Then
                result = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_RepairerArchive_Visible"
    ''' <summary>
    ''' The visibility key is the NameOf text "Contact2ID_RepairerArchive", the same key the label
    ''' uses, so one field name drives both user rules.
    ''' </summary>
    Public ReadOnly Property Contact2ID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_RepairerArchive))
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
#End Region
#End Region
#Region "Contact2ID_CustomerArchive_Contact2ID"
    ''' <summary>
    ''' Last archive flag in the group, column "CustomerArchive".
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Contact2ID_CustomerArchive As Boolean
        Get
            ' Design-time value False; the lookup is not consulted.
            If Bootstrapper.IsDesignMode Then Return False
            ' Nullable result collapsed to False when there is no contact.
            Return If(Contact2ID_ContactLK?.CustomerArchive, False)
        End Get
    End Property
#Region "Contact2ID_CustomerArchive_Label"
    ''' <summary>
    ''' Localized fallback "CustomerArchive", default "Customer Archive".
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerArchive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_CustomerArchive), result) = False Then
                result = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_CustomerArchive_Visible"
    ''' <summary>
    ''' Visible in every ViewMode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CustomerArchive))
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
#End Region
#End Region
#Region "Contact2ID_AccountNo_Contact2ID"
    ''' <summary>
    ''' MaxLength:=30 on the attribute records a length limit for the account number text; this
    ''' getter neither truncates nor checks it.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_AccountNo As String
        Get
            ' Design mode returns the fixed text "(AccountNo Value)". Because it is non-empty,
            ' Contact2ID_AccountNo_Visible treats it as present in Edit mode.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Returns Nothing when Contact2ID_ContactLK is Nothing, so callers must allow for a
            ' null string.
            Return Contact2ID_ContactLK?.AccountNo
        End Get
    End Property
#Region "Contact2ID_AccountNo_Label"
    ''' <summary>
    ''' User label under "Contact2ID_AccountNo" first, then the localized "AccountNo" text with
    ''' default "Account No".
    ''' </summary>
    Public ReadOnly Property Contact2ID_AccountNo_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_AccountNo), result) = False Then
                result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_AccountNo_Visible"
    Public ReadOnly Property Contact2ID_AccountNo_Visible As Boolean
        Get
            ' With no user rule, Edit mode hides an empty account number, while every other
            ' ViewMode shows it even when blank.
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' VB's = treats Nothing as equal to "", so a missing contact and a
                            ' blank AccountNo both hide the field. With Contact2ID_ContactLK
                            ' Nothing the getter returns Nothing, Nothing = "" is True, and the
                            ' result is False. An account number such as "A100" gives True.
                            If Contact2ID_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallback for any visibility value outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_CustomerNo_Contact2ID"
    ''' <summary>
    ''' An Integer field, so emptiness is judged by zero rather than by Nothing.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Contact2ID_CustomerNo As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the Edit-mode check below treats it as
            ' present.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing contact gives 0 through If(..., 0), the same value the visibility check
            ' treats as having no customer number.
            Return If(Contact2ID_ContactLK?.CustomerNo, 0)
        End Get
    End Property
#Region "Contact2ID_CustomerNo_Label"
    ''' <summary>
    ''' Localized fallback "CustomerNo", default "Customer No".
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerNo_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_CustomerNo), result) = False Then
                result = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_CustomerNo_Visible"
    Public ReadOnly Property Contact2ID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CustomerNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Zero stands for no value. In Edit mode a missing contact and a
                            ' stored CustomerNo of 0 both hide the field, while 42 shows it.
                            If Contact2ID_CustomerNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_SchoolArea_Contact2ID"
    ''' <summary>
    ''' The attribute gives "tblSchool" as its first argument together with the column "SchoolArea";
    ''' the getter itself reads only from Contact2ID_ContactLK.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Contact2ID_SchoolArea As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so
            ' Contact2ID_SchoolArea_Visible treats the design-time value as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no contact or when the contact's SchoolArea is itself Nothing.
            Return Contact2ID_ContactLK?.SchoolArea
        End Get
    End Property
#Region "Contact2ID_SchoolArea_Label"
    ''' <summary>
    ''' Localized fallback "SchoolArea", default "School Area".
    ''' </summary>
    Public ReadOnly Property Contact2ID_SchoolArea_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_SchoolArea), result) = False Then
                result = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_SchoolArea_Visible"
    Public ReadOnly Property Contact2ID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_SchoolArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' For a Guid? only Nothing counts as empty. Any Guid value keeps the
                            ' field visible in Edit mode.
                            If Contact2ID_SchoolArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_CentreArea_Contact2ID"
    ''' <summary>
    ''' Same table argument "tblSchool", column "CentreArea".
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Contact2ID_CentreArea As Guid?
        Get
            ' Design-time value is a non-Nothing Guid, so the Edit-mode test below shows it.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable Guid passed straight through; no default is substituted when the contact is
            ' missing.
            Return Contact2ID_ContactLK?.CentreArea
        End Get
    End Property
#Region "Contact2ID_CentreArea_Label"
    ''' <summary>
    ''' Localized fallback "CentreArea", default "Centre Area".
    ''' </summary>
    Public ReadOnly Property Contact2ID_CentreArea_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_CentreArea), result) = False Then
                result = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_CentreArea_Visible"
    Public ReadOnly Property Contact2ID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_CentreArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Edit mode hides the field only when the Guid? is Nothing, whether
                            ' from a missing contact or a null CentreArea.
                            If Contact2ID_CentreArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_TeacherArea_Contact2ID"
    ''' <summary>
    ''' Third area field, column "TeacherArea", with the same "tblSchool" first argument.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Contact2ID_TeacherArea As Guid?
        Get
            ' A Guid value at design time, never Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing propagates from a missing Contact2ID_ContactLK.
            Return Contact2ID_ContactLK?.TeacherArea
        End Get
    End Property
#Region "Contact2ID_TeacherArea_Label"
    ''' <summary>
    ''' Localized fallback "TeacherArea", default "Teacher Area".
    ''' </summary>
    Public ReadOnly Property Contact2ID_TeacherArea_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_TeacherArea), result) = False Then
                result = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_TeacherArea_Visible"
    Public ReadOnly Property Contact2ID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_TeacherArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Same Is Nothing test as the other area fields. Outside Edit mode the
                            ' field shows even when it has no value.
                            If Contact2ID_TeacherArea Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact2ID_SchoolName_Contact2ID"
    ''' <summary>
    ''' MaxLength:=100 on the attribute is recorded for the school name; the getter applies no limit
    ''' itself.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_SchoolName As String
        Get
            ' Non-empty placeholder "(SchoolName Value)", so the Edit-mode check treats it as
            ' present.
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            ' Nothing when there is no contact; a caller doing string work on it must allow for
            ' that.
            Return Contact2ID_ContactLK?.SchoolName
        End Get
    End Property
#Region "Contact2ID_SchoolName_Label"
    ''' <summary>
    ''' Localized fallback "SchoolName", default "School Name".
    ''' </summary>
    Public ReadOnly Property Contact2ID_SchoolName_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Contact2ID_SchoolName), result) = False Then
                result = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Contact2ID_SchoolName_Visible"
    Public ReadOnly Property Contact2ID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_SchoolName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing and "" both compare equal to "" in VB, so either hides the
                            ' school name in Edit mode.
                            If Contact2ID_SchoolName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability1_DisabilityDsc_Disability1"
    ''' <summary>
    ''' Each DisabilityN_DisabilityDsc reads from its own lookup, DisabilityN_DisabilityLK, so the
    ''' seven slots are independent. All of them share table argument "tblDisability", column
    ''' "DisabilityDsc" and MaxLength:=500.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability1_DisabilityDsc As String
        Get
            ' The placeholder text "(DisabilityDsc Value)" is the same for every slot, so slots
            ' are indistinguishable at design time.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' Nothing when Disability1_DisabilityLK is Nothing, that is, when this slot has no
            ' disability.
            Return Disability1_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability1_DisabilityDsc_Label"
    ''' <summary>
    ''' All disability labels fall back to the same localized "DisabilityDsc" key with default
    ''' "Disability". They therefore display identically unless a user label exists under a slot's
    ''' own NameOf key, here "Disability1_DisabilityDsc".
    ''' </summary>
    Public ReadOnly Property Disability1_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability1_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability1_DisabilityDsc_Visible"
    Public ReadOnly Property Disability1_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability1_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode an empty description, or Nothing from a missing
                            ' Disability1_DisabilityLK, hides the slot. In other modes the slot
                            ' shows even when blank.
                            If Disability1_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability1_Archive_Disability1"
#Region "Disability1_Archive_Label"
    ''' <summary>
    ''' The label and visibility for the slot's archive field use the literal key
    ''' "Disability1_Archive" instead of NameOf. Renaming therefore cannot update it automatically,
    ''' and it must match the name under which user labels and visibility rules are stored. The
    ''' fallback is the shared localized "Archive" string.
    ''' </summary>
    Public ReadOnly Property Disability1_Archive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc("Disability1_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability1_Archive_Visible"
    Public ReadOnly Property Disability1_Archive_Visible As Boolean
        Get
            ' Uses the same literal key as the label. With no user rule, the archive field shows
            ' in every ViewMode.
            Select Case UserCodeCheckVisibility("Disability1_Archive")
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
#End Region
#End Region
#Region "Disability2_DisabilityDsc_Disability2"
    ''' <summary>
    ''' Second slot, reading Disability2_DisabilityLK; attribute arguments identical to slot one.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability2_DisabilityDsc As String
        Get
            ' Same design-time placeholder as every other slot.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' Independent of slot one: a missing Disability2_DisabilityLK yields Nothing here even
            ' if Disability1 is set.
            Return Disability2_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability2_DisabilityDsc_Label"
    ''' <summary>
    ''' A user label can override this slot alone through the key "Disability2_DisabilityDsc";
    ''' otherwise the shared "Disability" text is used.
    ''' </summary>
    Public ReadOnly Property Disability2_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability2_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability2_DisabilityDsc_Visible"
    Public ReadOnly Property Disability2_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability2_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' An empty or missing description hides slot two in Edit mode only.
                            If Disability2_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability2_Archive_Disability2"
#Region "Disability2_Archive_Label"
    ''' <summary>
    ''' Literal key "Disability2_Archive", kept in step with the visibility getter below by hand.
    ''' </summary>
    Public ReadOnly Property Disability2_Archive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc("Disability2_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability2_Archive_Visible"
    Public ReadOnly Property Disability2_Archive_Visible As Boolean
        Get
            ' No ViewMode-specific rule: True unless a user rule says Hide.
            Select Case UserCodeCheckVisibility("Disability2_Archive")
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
#End Region
#End Region
#Region "Disability3_DisabilityDsc_Disability3"
    ''' <summary>
    ''' Third slot, backed by Disability3_DisabilityLK.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability3_DisabilityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' Null propagation gives Nothing when this slot's lookup is absent.
            Return Disability3_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability3_DisabilityDsc_Label"
    ''' <summary>
    ''' The NameOf key "Disability3_DisabilityDsc" lets a user label differ per slot, even though
    ''' the localized fallback is shared.
    ''' </summary>
    Public ReadOnly Property Disability3_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability3_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability3_DisabilityDsc_Visible"
    Public ReadOnly Property Disability3_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability3_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Blank or Nothing description hides slot three in Edit mode; other
                            ' modes show it.
                            If Disability3_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability3_Archive_Disability3"
#Region "Disability3_Archive_Label"
    ''' <summary>
    ''' Literal key "Disability3_Archive"; the localized fallback "Archive" is shared by all slots.
    ''' </summary>
    Public ReadOnly Property Disability3_Archive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc("Disability3_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability3_Archive_Visible"
    Public ReadOnly Property Disability3_Archive_Visible As Boolean
        Get
            ' Archive visibility for slot three ignores whether the slot has a disability; only a
            ' user rule can hide it.
            Select Case UserCodeCheckVisibility("Disability3_Archive")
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
#End Region
#End Region
#Region "Disability4_DisabilityDsc_Disability4"
    ''' <summary>
    ''' Fourth slot, backed by Disability4_DisabilityLK.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability4_DisabilityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' Reads DisabilityDsc through ?. so an empty slot gives Nothing rather than an
            ' exception.
            Return Disability4_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability4_DisabilityDsc_Label"
    ''' <summary>
    ''' Shared fallback text unless "Disability4_DisabilityDsc" has a user label.
    ''' </summary>
    Public ReadOnly Property Disability4_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability4_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability4_DisabilityDsc_Visible"
    Public ReadOnly Property Disability4_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability4_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' For example, with Disability4_DisabilityLK Nothing the description
                            ' is Nothing, Nothing = "" is True, and the field is hidden in Edit
                            ' mode.
                            If Disability4_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability4_Archive_Disability4"
#Region "Disability4_Archive_Label"
    ''' <summary>
    ''' Literal key "Disability4_Archive".
    ''' </summary>
    Public ReadOnly Property Disability4_Archive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc("Disability4_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability4_Archive_Visible"
    Public ReadOnly Property Disability4_Archive_Visible As Boolean
        Get
            ' Shown in every ViewMode unless the user rule for "Disability4_Archive" returns Hide.
            Select Case UserCodeCheckVisibility("Disability4_Archive")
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
#End Region
#End Region
#Region "Disability5_DisabilityDsc_Disability5"
    ''' <summary>
    ''' Fifth slot, backed by Disability5_DisabilityLK.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability5_DisabilityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' Nothing when slot five has no lookup.
            Return Disability5_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability5_DisabilityDsc_Label"
    ''' <summary>
    ''' Per-slot user label key "Disability5_DisabilityDsc", then the shared localized text.
    ''' </summary>
    Public ReadOnly Property Disability5_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability5_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability5_DisabilityDsc_Visible"
    Public ReadOnly Property Disability5_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability5_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Edit mode hides an empty slot five; other modes keep it visible.
                            If Disability5_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability5_Archive_Disability5"
#Region "Disability5_Archive_Label"
    ''' <summary>
    ''' Literal key "Disability5_Archive", matching the string passed to UserCodeCheckVisibility
    ''' below.
    ''' </summary>
    Public ReadOnly Property Disability5_Archive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc("Disability5_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability5_Archive_Visible"
    Public ReadOnly Property Disability5_Archive_Visible As Boolean
        Get
            ' Same key as the label, so one user rule name covers both.
            Select Case UserCodeCheckVisibility("Disability5_Archive")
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
#End Region
#End Region
#Region "Disability6_DisabilityDsc_Disability6"
    ''' <summary>
    ''' Sixth slot, backed by Disability6_DisabilityLK.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability6_DisabilityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' An absent lookup yields Nothing.
            Return Disability6_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability6_DisabilityDsc_Label"
    ''' <summary>
    ''' User label under "Disability6_DisabilityDsc" if present, otherwise the shared "Disability".
    ''' </summary>
    Public ReadOnly Property Disability6_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability6_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability6_DisabilityDsc_Visible"
    Public ReadOnly Property Disability6_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability6_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Blank or missing description hides slot six only in Edit mode.
                            If Disability6_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Disability6_Archive_Disability6"
#Region "Disability6_Archive_Label"
    ''' <summary>
    ''' Literal key "Disability6_Archive".
    ''' </summary>
    Public ReadOnly Property Disability6_Archive_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc("Disability6_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
#End Region
#Region "Disability6_Archive_Visible"
    Public ReadOnly Property Disability6_Archive_Visible As Boolean
        Get
            ' True for every ViewMode when no user rule applies to "Disability6_Archive".
            Select Case UserCodeCheckVisibility("Disability6_Archive")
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
#End Region
#End Region
#Region "Disability7_DisabilityDsc_Disability7"
    ''' <summary>
    ''' Seventh and last slot, backed by Disability7_DisabilityLK, with the same attribute arguments
    ''' as the others.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
    Public ReadOnly Property Disability7_DisabilityDsc As String
        Get
            ' Design-time placeholder shared with every other slot.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityDsc Value)"
            ' Nothing when Disability7_DisabilityLK is Nothing.
            Return Disability7_DisabilityLK?.DisabilityDsc
        End Get
    End Property
#Region "Disability7_DisabilityDsc_Label"
    ''' <summary>
    ''' Label key "Disability7_DisabilityDsc" first, then the shared localized "DisabilityDsc" text
    ''' with default "Disability".
    ''' </summary>
    Public ReadOnly Property Disability7_DisabilityDsc_Label As String
        Get
            Dim result = ""
            If Me.UserGetLabelDsc(NameOf(Disability7_DisabilityDsc), result) = False Then
                result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return result
        End Get
    End Property
#End Region
#End Region
End Class
