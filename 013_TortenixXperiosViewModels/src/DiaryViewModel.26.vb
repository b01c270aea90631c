' Exposes read-only fields for data-bound views, drawn from a teacher contact, a teacher contract
' and a tuition applicant that the view model reaches through TeacherID_TeacherLK,
' TeacherContract_TeacherContractLK and TuitionApplicant_TuitionApplicantLK. Most fields come as a
' value getter with a _Label and a _Visible companion, and the application date also has a
' _Formatted one. A value getter returns a fixed value in design mode, the declared type's default
' when its lookup object is Nothing, and the lookup's member otherwise. Labels, formatting and
' visibility first consult user-level hooks keyed by the full property name. They fall back to
' XperiosLanguage strings, a culture-aware format, or ViewMode combined with an emptiness test on
' the value.
Imports Tortenix.Xperios.Core
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports VelneNor.SDK.Models

Partial Public Class DiaryViewModel




#Region "Teacher"

    ''' <summary>
    ''' The override is looked up under the prefixed name "TeacherID_County", but the language
    ''' fallback uses the bare key "County". An override therefore affects this property alone,
    ''' while a language entry is shared by any property asking for the same bare key.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim strResult As String = ""
            ' When UserGetLabelDsc returns True, whatever it has left in strResult is returned
            ' untouched. The language lookup runs only when it returns False.
            If UserGetLabelDsc("TeacherID_County", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' The decision has three levels. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright. Notspecified defers to ViewMode, where ContentView hides an empty county and every
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' In VB a String compared with "" is also equal when it is Nothing, so
                            ' this hides the county both when the contact has none and when
                            ' TeacherID_TeacherLK is missing.
                            If TeacherID_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only when UserCodeCheckVisibility returns a member other than Hide, Show or
            ' Notspecified, so any such state leaves the field hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to tblContact.PostCode with a 10-character limit. The getter
    ''' only reads, and it checks design mode before touching TeacherID_TeacherLK, so a designer
    ''' never needs a loaded contact.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' A missing contact yields Nothing. The ContentView test in TeacherID_PostCode_Visible
            ' then treats that the same as a blank post code.
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language pattern, with override key "TeacherID_PostCode" and language key
    ''' "PostCode". Changing either string moves the label to a different configuration entry.
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherID_PostCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' Example: with no override in ContentView, a contact whose PostCode
                            ' is Nothing or "" gives False here. The same contact in any other
                            ' ViewMode still gets True from the Case Else branch.
                            If TeacherID_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as a nullable Guid, so a missing contact surfaces as a real null rather than a Guid
    ''' value. That is what allows the Is Nothing test in the visibility getter below.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property TeacherID_ZendevioContactID As System.Guid?
        Get
            ' The design-mode branch parses a constant string, so the designer receives a
            ' well-formed Guid without any record being loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherID_ZendevioContactID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' Is Nothing works because the property is Guid?. A contact with no
                            ' stored value and an absent contact both hide the field in
                            ' ContentView.
                            If TeacherID_ZendevioContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as plain Boolean, so Return Nothing on a missing contact converts to False. Callers
    ''' cannot tell "no contact" apart from "communication not blocked" through this property.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherID_BlockAllCommunication", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Only Hide and Show from user code can change the result here. With Notspecified the flag is
    ''' shown in every ViewMode, ContentView included.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Select on ViewMode has only Case Else, so it always returns True. A
                    ' Boolean has no empty state for the emptiness test that the string and Guid?
                    ' fields use.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TeacherContract"

    ''' <summary>
    ''' All getters in this region read the same TeacherContract_TeacherContractLK object, so they
    ''' all reflect whichever object it currently holds. This one is capped at 50 characters by its
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)> Public ReadOnly Property TeacherContract_TeacherContractDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherContractDsc Value)"
            ' Returning Nothing here makes the ContentView check in
            ' TeacherContract_TeacherContractDsc_Visible treat a missing contract as a blank
            ' description.
            If TeacherContract_TeacherContractLK Is Nothing Then Return Nothing
            Return TeacherContract_TeacherContractLK.TeacherContractDsc
        End Get
    End Property

    Public ReadOnly Property TeacherContract_TeacherContractDsc_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherContract_TeacherContractDsc", strResult) = False Then
                ' The language key is "TeacherContractDsc" but the fallback text omits the "Dsc"
                ' suffix, so the displayed default reads "Teacher Contract".
                strResult = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherContract_TeacherContractDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract_TeacherContractDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' The string comparison with "" hides the description in ContentView
                            ' for Nothing and for a zero-length value alike.
                            If TeacherContract_TeacherContractDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so Return Nothing produces the default Guid rather than null. To detect
    ''' a missing contract, callers must test TeacherContract_TeacherContractLK itself, not this
    ''' value.
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeacherID")> Public ReadOnly Property TeacherContract_TeacherID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TeacherContract_TeacherContractLK Is Nothing Then Return Nothing
            Return TeacherContract_TeacherContractLK.TeacherID
        End Get
    End Property

    Public ReadOnly Property TeacherContract_TeacherID_Label As String
        Get
            Dim strResult As String = ""
            ' The bare language key "TeacherID" can also be requested by other properties ending
            ' in TeacherID, while the override key here is specific to the contract's teacher.
            If UserGetLabelDsc("TeacherContract_TeacherID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherContract_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract_TeacherID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test is possible on a non-nullable Guid, so Notspecified shows
                    ' the field in every ViewMode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A missing contract reads as False, exactly like a contract that is not primary, because
    ''' Nothing converts to the Boolean default.
    ''' </summary>
    <VSEditor("tblTeacherContract", "PrimaryContract")> Public ReadOnly Property TeacherContract_PrimaryContract As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If TeacherContract_TeacherContractLK Is Nothing Then Return Nothing
            Return TeacherContract_TeacherContractLK.PrimaryContract
        End Get
    End Property

    Public ReadOnly Property TeacherContract_PrimaryContract_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherContract_PrimaryContract", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PrimaryContract", "Primary Contract")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherContract_PrimaryContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract_PrimaryContract")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other Boolean and non-nullable fields, only a user-code Hide can
                    ' keep this flag off screen.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as TeacherContract_TeacherID. A missing contract surfaces as the default Guid,
    ''' and the visibility getter never hides it on that basis.
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeachingContract")> Public ReadOnly Property TeacherContract_TeachingContract As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TeacherContract_TeacherContractLK Is Nothing Then Return Nothing
            Return TeacherContract_TeacherContractLK.TeachingContract
        End Get
    End Property

    Public ReadOnly Property TeacherContract_TeachingContract_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherContract_TeachingContract", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherContract_TeachingContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract_TeachingContract")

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
    ''' A Byte field: design mode returns 1, and a missing contract returns 0 because Nothing
    ''' converts to the Byte default. Nothing here decides whether 0 is a meaningful basis.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractBasis")> Public ReadOnly Property TeacherContract_ContractBasis As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If TeacherContract_TeacherContractLK Is Nothing Then Return Nothing
            Return TeacherContract_TeacherContractLK.ContractBasis
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ContractBasis_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherContract_ContractBasis", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless user code says Hide; a 0 basis from a missing contract is
    ''' displayed like any other value.
    ''' </summary>
    Public ReadOnly Property TeacherContract_ContractBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract_ContractBasis")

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
    ''' Archive has a label and visibility but no value getter in this region. Its label still
    ''' follows the override-first pattern, with language key "Archive".
    ''' </summary>
    Public ReadOnly Property TeacherContract_Archive_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TeacherContract_Archive", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility never inspects a value here, so with Notspecified Archive is shown in all modes.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract_Archive")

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

#Region "TuitionApplicant"

    ''' <summary>
    ''' Nullable Guid read from TuitionApplicant_TuitionApplicantLK, which every getter in this
    ''' region shares. Design mode returns a parsed constant, and a missing applicant returns null.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")> Public ReadOnly Property TuitionApplicant_PupilID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.PupilID
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' Hidden in ContentView both when the applicant has no pupil and when
                            ' there is no applicant object at all.
                            If TuitionApplicant_PupilID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same nullable pattern as TuitionApplicant_PupilID. A null Booker feeds the ContentView test
    ''' below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")> Public ReadOnly Property TuitionApplicant_Booker As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.Booker
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Booker_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_Booker", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Booker")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            If TuitionApplicant_Booker Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike PupilID and Booker, ServiceType is a non-nullable Guid. A missing applicant therefore
    ''' gives the default Guid, and its visibility cannot use Is Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")> Public ReadOnly Property TuitionApplicant_ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ServiceType
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceType_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_ServiceType", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no emptiness test, ServiceType shows in every ViewMode unless user code
                    ' hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable like ServiceType, so an absent applicant and a present one are
    ''' indistinguishable through this value alone.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")> Public ReadOnly Property TuitionApplicant_VenueContactID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.VenueContactID
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_VenueContactID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactID")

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
    ''' Nullable Guid. A null Debtor is the only thing that hides it under Notspecified, and only in
    ''' ContentView.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")> Public ReadOnly Property TuitionApplicant_Debtor As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.Debtor
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_Debtor", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            If TuitionApplicant_Debtor Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid following the PupilID pattern. Null comes from either an applicant without a
    ''' plan or a missing applicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")> Public ReadOnly Property TuitionApplicant_ActivityPlan As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ActivityPlan
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityPlan", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            If TuitionApplicant_ActivityPlan Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Date field: design mode converts a fixed literal with CDate. A missing applicant returns
    ''' Nothing, which becomes the default Date value rather than a null.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")> Public ReadOnly Property TuitionApplicant_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ApplicationDateTime
        End Get
    End Property

    ''' <summary>
    ''' Built for display next to the raw Date property, so views can bind text without formatting
    ''' the value themselves.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim strResult As String = ""
            ' UserGetFormattedValue gets first chance to supply the text under the full property
            ' name. Only when it returns False is the built-in format used.
            If UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", strResult) = False Then
                ' Formats with CurrentUICulture rather than CurrentCulture, so month abbreviations
                ' follow the UI language. The pattern dd-MMM-yy gives a two-digit day, abbreviated
                ' month name and two-digit year; for example, day 7 of the third month in an
                ' English UI culture starts "07-Mar-".
                strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ApplicationDateTime)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", strResult) = False Then
                ' Override key "TuitionApplicant_ApplicationDateTime", language key
                ' "ApplicationDateTime". The default text spells out "Application Date Time".
                strResult = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' For a Date, = Nothing compares against the default Date value that
                            ' the getter returns for a missing applicant, so that case hides in
                            ' ContentView. A stored value equal to that default would be hidden
                            ' too.
                            If TuitionApplicant_ApplicationDateTime = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A string capped at 20 characters by the attribute. Nothing from a missing applicant is later
    ''' treated as blank by the ContentView test.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)> Public ReadOnly Property TuitionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationRef_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TuitionApplicant_ApplicationRef", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ContentView
                            ' As with the other string fields, Nothing and "" both count as empty
                            ' here, so either hides the reference in ContentView.
                            If TuitionApplicant_ApplicationRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A single-character code (MaxLength 1) returned straight from the applicant without
    ''' translation. Design mode returns "A", and a missing applicant returns Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)> Public ReadOnly Property TuitionApplicant_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.Status
        End Get
    End Property

#End Region

End Class
