' Exposes read-only display properties on GroupMemberViewModel that surface columns of two related
' records, reached through PupilID_PupilLK and Remission_RemissionLK. A field usually comes as a
' value property plus _Label and _Visible properties, and some add a _Formatted property. Value
' getters return fixed sample values when Bootstrapper.IsDesignMode is True. Otherwise they read
' through a null-conditional lookup, so a missing related record yields Nothing or the type's
' default. Label, format and visibility getters first ask the user-code hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, and use built-in rules only when the hook
' gives no answer. The built-in visibility rule hides an empty field only in SearchView and shows
' it in every other view.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' The VSEditor attribute ties this property to the DoctorsAddress column of tblPupil with a
    ''' MaxLength of 1000. Outside design mode the value comes from PupilID_PupilLK, and the ?.
    ''' operator makes it Nothing when that lookup is Nothing instead of throwing.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)> Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DoctorsAddress Value)"
            Return PupilID_PupilLK?.DoctorsAddress
        End Get
    End Property
    ''' <summary>
    ''' Label resolution: UserGetLabelDsc gets first say under the key PupilID_DoctorsAddress. Only
    ''' when it returns False is the localized string for the key DoctorsAddress used, with "Doctors
    ''' Address" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim ls As String = ""
            ' When the hook returns True, ls is returned as it stands after the call, so text the
            ' hook leaves in ls wins over the language lookup.
            If Me.UserGetLabelDsc("PupilID_DoctorsAddress", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return ls
        End Get
    End Property
    ''' <summary>
    ''' Resolution order: an explicit Hide or Show from UserCodeCheckVisibility decides outright.
    ''' Notspecified falls through to the view-mode rule, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' VB string equality treats Nothing as equal to "", so both an empty
                            ' address and a missing PupilID_PupilLK record hide the field in
                            ' SearchView.
                            If Me.PupilID_DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside SearchView the field is shown even when it is empty, so only
                        ' search results drop blank entries.
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as PupilID_DoctorsAddress, here for the tblPupil DoctorsTelNo column with a
    ''' 20-character MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)> Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DoctorsTelNo Value)"
            Return PupilID_PupilLK?.DoctorsTelNo
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim ls As String = ""
            ' The hook key carries the PupilID_ prefix, while the language key is the bare column
            ' name DoctorsTelNo.
            If Me.UserGetLabelDsc("PupilID_DoctorsTelNo", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' As with the address, Nothing and "" count as empty here, so a pupil
                            ' without a telephone number has this field hidden in SearchView only.
                            If Me.PupilID_DoctorsTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date from the pupil record. It is Nothing when either PupilID_PupilLK or its
    ''' AssistedPurchaseDate is missing.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")> Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            ' The string literal becomes a Date through VB's implicit String-to-Date conversion,
            ' which parses it with the current culture's settings at run time.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.AssistedPurchaseDate
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim ls As String = ""
            ' A formatted value supplied by UserGetFormattedValue takes priority. Without one, a
            ' missing date leaves ls as "", and a present date is formatted below.
            If Me.UserGetFormattedValue("PupilID_AssistedPurchaseDate", ls) = False Then
                If Me.PupilID_AssistedPurchaseDate.HasValue Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year. CurrentUICulture supplies the month abbreviation, so it follows the
                    ' user-interface language rather than CurrentCulture.
                    ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_AssistedPurchaseDate)
                End If
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("PupilID_AssistedPurchaseDate", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' Date? is tested with Is Nothing, so any stored date, whatever its
                            ' value, keeps the field visible in SearchView.
                            If Me.PupilID_AssistedPurchaseDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads through Remission_RemissionLK rather than the pupil lookup, and is Nothing when there
    ''' is no remission record. The attribute records a MaxLength of 50 for
    ''' tblRemission.RemissionDsc.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)> Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(RemissionDsc Value)"
            Return Remission_RemissionLK?.RemissionDsc
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim ls As String = ""
            ' The language key is RemissionDsc, but the default text drops the suffix and reads
            ' just "Remission".
            If Me.UserGetLabelDsc("Remission_RemissionDsc", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' A missing remission record and an empty description are treated
                            ' alike here, because Nothing equals "" in VB string comparison.
                            If Me.Remission_RemissionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Longer description of the remission, MaxLength 500, with the same design-mode and
    ''' null-lookup behaviour as Remission_RemissionDsc.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)> Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(RemissionFullDsc Value)"
            Return Remission_RemissionLK?.RemissionFullDsc
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionFullDsc", ls) = False Then
                ' The default text is "Remission Full"; the hook key keeps the Remission_ prefix.
                ls = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            If Me.Remission_RemissionFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A single-character code (MaxLength 1). The design-time sample "P" is one that _Formatted
    ''' maps to text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)> Public ReadOnly Property Remission_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "P"
            Return Remission_RemissionLK?.RemissionType
        End Get
    End Property
    ''' <summary>
    ''' Maps the code to fixed English text, which, unlike the labels, does not go through
    ''' XperiosLanguage: "P" gives "Percentage Remission", "V" gives "Value Remission", and anything
    ''' else gives "".
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim ls As String = ""
            ' A hook-supplied formatted value bypasses the code mapping entirely.
            If Me.UserGetFormattedValue("Remission_RemissionType", ls) = False Then
                Select Case Me.Remission_RemissionType
                    ' Case Nothing uses VB string equality, so an empty string matches it as well,
                    ' and both leave ls as "".
                    Case Nothing
                        ls = ""
                    ' These branches return directly instead of assigning ls. The result is the
                    ' same as falling through to Return ls.
                    Case "P" : Return "Percentage Remission"
                    Case "V" : Return "Value Remission"
                    ' An unknown code such as "X" yields an empty string rather than the raw code,
                    ' so an unmapped code shows as blank.
                    Case Else
                        ls = ""
                End Select
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionType", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' A missing remission record gives Nothing, which equals "" here, so
                            ' the type is hidden in SearchView.
                            If Me.Remission_RemissionType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the percentage option of the type choice. Unlike field visibility there is no
    ''' view-mode rule, so Notspecified shows it in every view, and only Hide or an unlisted enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the value option; the hook key ends in _ValueRemission.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Single. GetValueOrDefault turns a missing remission record into 0, so a
    ''' missing record and a stored zero look the same to callers. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")> Public ReadOnly Property Remission_RemissionValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (Remission_RemissionLK?.RemissionValue).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("Remission_RemissionValue", ls) = False Then
                ' String.Format without a provider uses CurrentCulture, so 12.5 renders as "12.5"
                ' or "12,5" depending on the decimal separator. A missing record renders "0".
                ls = String.Format("{0}", Me.Remission_RemissionValue)
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionValue", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' Comparing a Single with Nothing compares it against 0, so a zero
                            ' value, or no remission record at all, hides the field in SearchView.
                            If Me.Remission_RemissionValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag. It is False both when the record stores False and when there is no remission
    ''' record, because of GetValueOrDefault.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")> Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (Remission_RemissionLK?.AvailableOnline).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_AvailableOnline", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean always has a value, so both branches return True when the hook
                    ' says Notspecified. Only the hook can hide this field.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern as Remission_AvailableOnline, reading AvailableForSchoolsPortal; False
    ''' without a record and False in design mode.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")> Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (Remission_RemissionLK?.AvailableForSchoolsPortal).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_AvailableForSchoolsPortal", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The SearchView branch has no emptiness test, since False is a real value for
                    ' this flag.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same flag pattern again for RequestEvidence: False when there is no remission record.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")> Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (Remission_RemissionLK?.RequestEvidence).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_RequestEvidence", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Boolean fields, it is visible in every view unless the hook
                    ' returns Hide or an unlisted enum value.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid from the remission record. In design mode it returns a fixed Guid parsed
    ''' from a literal, which is not Nothing, so _Visible treats it as present.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")> Public ReadOnly Property Remission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Remission_RemissionLK?.Funding
        End Get
    End Property
    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_Funding", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' Only a missing Guid, from no record or no stored value, hides this
                            ' field in SearchView. Any Guid at all counts as present.
                            If Me.Remission_Funding Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An Integer used as a bit set of RemissionModel.ServiceTypeCategoryGroupEnum flags, which
    ''' _Formatted tests with bitwise And. It is 0 without a remission record; design mode returns
    ''' 1.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")> Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (Remission_RemissionLK?.ServiceTypeCategoryGroup).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim ls As String = ""
            ' With no hook value, the flag names are built up in ls, which starts as "".
            If Me.UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", ls) = False Then
                ' And acts bitwise here, and the nonzero result converts to True. Names are
                ' appended in this fixed order, so a value holding the Exams and Events bits
                ' renders "Exams And Events" whatever order the bits were set in.
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition Then
                    ' The separator is added only after a name is already present, so a single
                    ' flag gives just its name and 0 gives "".
                    If ls <> "" Then ls &= " And "
                    ls &= "Centre Tuition"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams Then
                    If ls <> "" Then ls &= " And "
                    ls &= "Exams"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire Then
                    If ls <> "" Then ls &= " And "
                    ls &= "Resource Hire"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition Then
                    If ls <> "" Then ls &= " And "
                    ls &= "School Tuition"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies Then
                    If ls <> "" Then ls &= " And "
                    ls &= "Studies"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions Then
                    If ls <> "" Then ls &= " And "
                    ls &= "Auditions"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition Then
                    If ls <> "" Then ls &= " And "
                    ls &= "HomeTuition"
                End If
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events Then
                    If ls <> "" Then ls &= " And "
                    ls &= "Events"
                End If
                ' Bits that match none of these checks add nothing to the text. The texts are
                ' fixed English and are not localized.
                If Me.Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership Then
                    If ls <> "" Then ls &= " And "
                    ls &= "Group Membership"
                End If
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' Comparing an Integer with Nothing compares it against 0, so a group
                            ' with no flags set is hidden in SearchView.
                            If Me.Remission_ServiceTypeCategoryGroup = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the CentreTuition option. Like the other per-flag properties below, it ignores
    ''' ViewMode and is shown unless the hook returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The hook key follows the same scheme: the field name, an underscore, then the flag name.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each flag named in _Formatted has a matching per-flag visibility property like this one.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid read through Remission_RemissionLK, with the same design-mode and Nothing
    ''' handling as Remission_Funding.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")> Public ReadOnly Property Remission_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Remission_RemissionLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_ServiceType", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            ' Same test as Remission_Funding_Visible: only a missing value hides
                            ' it in SearchView.
                            If Me.Remission_ServiceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Byte read through GetValueOrDefault, so a missing remission record yields 0. Design mode
    ''' yields 1.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")> Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (Remission_RemissionLK?.FromSchoolYear).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Remission_FromSchoolYear", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True: a Byte is never empty, so hiding is left to the
                    ' hook alone.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.SearchView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as Remission_FromSchoolYear: 0 without a remission record, 1 in design mode.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")> Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (Remission_RemissionLK?.ToSchoolYear).GetValueOrDefault()
        End Get
    End Property
End Class
