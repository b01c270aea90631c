' HireViewModel exposes read-only, display-ready fields about a pupil's doctor and a remission,
' reading each value through the PupilID_PupilLK or Remission_RemissionLK lookup object. Each
' field follows the same pattern: a value getter with a design-mode placeholder, an optional
' _Formatted text, a _Label and a _Visible flag, plus per-option _Visible flags for enumerated
' fields. Before falling back to built-in behaviour, the formatted, label and visibility getters
' consult the hooks UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility, and a
' hook's answer wins. Nothing is cached, so every read recomputes from the current lookups, and a
' lookup left as Nothing yields Nothing, zero or False.
Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization
Imports Tortenix.Xperios.ClientDataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Partial Public Class HireViewModel

#Region "PupilID_DoctorsSurgery"
    ''' <summary>
    ''' The attribute ties the property to the DoctorsSurgery column of tblPupil and records a
    ''' 256-character maximum length. The property itself has no setter, so it only displays data.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            ' Design mode returns a visible placeholder, so a layout can be previewed without a
            ' loaded pupil lookup.
            If Bootstrapper.IsDesignMode Then Return "(DoctorsSurgery Value)"

            ' The null-conditional read returns Nothing rather than throwing when no pupil lookup
            ' has been loaded.
            Return PupilID_PupilLK?.DoctorsSurgery
        End Get
    End Property
    ''' <summary>
    ''' The label text comes from the user hook if it supplies one, and otherwise from the language
    ''' service keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim ValueLabel As String = ""
            ' When UserGetLabelDsc returns True, ValueLabel is returned exactly as the hook left
            ' it, and the language service is not called. The second argument is the English
            ' wording paired with the key.
            If Not UserGetLabelDsc("PupilID_DoctorsSurgery", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            Return ValueLabel
        End Get
    End Property
    ''' <summary>
    ''' The hook result takes precedence. Only when the hook returns neither Hide nor Show does the
    ''' view mode decide.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            ' Hide and Show are explicit overrides. Any other enum value from the hook falls
            ' through to the view-mode default below.
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    ' In Create mode, an empty field is hidden. In every other view mode, the
                    ' field is shown unconditionally.
                    Select Case Me.ViewMode
                        ' Visual Basic string comparison treats Nothing as equal to "", so both a
                        ' missing pupil lookup and a blank value hide the field here.
                        Case XperiosClientService.ViewModeEnum.Create : Return PupilID_DoctorsSurgery <> ""
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_DoctorsAddress"
    ''' <summary>
    ''' Same pattern as DoctorsSurgery, but the declared maximum length is 1000, which allows for a
    ''' multi-line address.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsAddress Value)"

            ' Yields Nothing when PupilID_PupilLK is Nothing, which the Create-mode check below
            ' treats as empty.
            Return PupilID_PupilLK?.DoctorsAddress
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsAddress", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' A Nothing or blank address hides the field in Create mode, because
                        ' Nothing <> "" is False in Visual Basic.
                        Case XperiosClientService.ViewModeEnum.Create : Return PupilID_DoctorsAddress <> ""
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_DoctorsTelNo"
    ''' <summary>
    ''' The telephone column is declared with a 20-character maximum length.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsTelNo Value)"

            ' Like the other pupil fields, this reads through the lookup and gives Nothing when no
            ' pupil is loaded.
            Return PupilID_PupilLK?.DoctorsTelNo
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsTelNo", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' In Create mode the number is shown only when non-blank. In other modes
                        ' it is always shown unless the hook hides it.
                        Case XperiosClientService.ViewModeEnum.Create : Return PupilID_DoctorsTelNo <> ""
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_AssistedPurchaseDate"
    ''' <summary>
    ''' The attribute gives no MaxLength because the column holds a date rather than text.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Nullable(Of Date)
        Get
            ' The string placeholder is turned into a Date by Visual Basic's implicit conversion,
            ' because the property type is Nullable(Of Date).
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' The result stays Nothing when either the lookup or its date is missing, which is why
            ' callers test HasValue.
            Return PupilID_PupilLK?.AssistedPurchaseDate
        End Get
    End Property
    ''' <summary>
    ''' Builds display text for the date. The result is an empty string, never Nothing, when no date
    ''' is present.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim ValueFormatted As String = ""
            ' A hook that returns True fully replaces the built-in formatting, even if it leaves
            ' ValueFormatted empty.
            If Not UserGetFormattedValue("PupilID_AssistedPurchaseDate", ValueFormatted) Then
                ' Without this check, a missing date would be passed to String.Format. The check
                ' guarantees that an absent date renders as "".
                If PupilID_AssistedPurchaseDate.HasValue Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year, separated by hyphens. The month name follows the UI culture rather
                    ' than the formatting culture, so a translated UI also translates the month.
                    ValueFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
                End If
            End If
            Return ValueFormatted
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("PupilID_AssistedPurchaseDate", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            Return ValueLabel
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the text fields, except that emptiness in Create mode is judged by
    ''' HasValue instead of a string comparison.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' In Create mode the date is shown only when one is set. A missing pupil
                        ' lookup also counts as no value.
                        Case XperiosClientService.ViewModeEnum.Create : Return PupilID_AssistedPurchaseDate.HasValue
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionDsc"
    ''' <summary>
    ''' From here on, values come from the remission lookup and are tied to tblRemission columns. A
    ''' missing Remission_RemissionLK affects only these fields.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"

            ' Gives Nothing when no remission lookup is loaded, so the short description is
            ' treated as blank.
            Return Remission_RemissionLK?.RemissionDsc
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim ValueLabel As String = ""
            ' The language key is the column name, and the English wording paired with it is just
            ' "Remission".
            If Not UserGetLabelDsc("Remission_RemissionDsc", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' A blank or missing short description hides the field in Create mode
                        ' only.
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_RemissionDsc <> ""
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionFullDsc"
    ''' <summary>
    ''' The longer description column allows up to 500 characters, against 50 for the short one.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)"

            ' Null-propagating read, consistent with the other remission text fields.
            Return Remission_RemissionLK?.RemissionFullDsc
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim ValueLabel As String = ""
            ' The English wording "Remission Full" differs from the key RemissionFullDsc. A hook
            ' can still override both.
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_RemissionFullDsc <> ""
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionType"
    ''' <summary>
    ''' A one-character code column. The formatter below translates "P" and "V" into readable text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            ' The placeholder "P" is one of the codes the formatter recognises, so design previews
            ' show "Percentage Remission".
            If Bootstrapper.IsDesignMode Then Return "P"

            Return Remission_RemissionLK?.RemissionType
        End Get
    End Property
    ''' <summary>
    ''' Maps the stored code to a description unless the formatting hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim ValueFormatted As String = ""
            If Not UserGetFormattedValue("Remission_RemissionType", ValueFormatted) Then
                ' A missing code, whether from a missing lookup or an unset column, yields an
                ' empty string.
                If Remission_RemissionType Is Nothing Then
                    ValueFormatted = ""
                Else
                    ' For example, "V" becomes "Value Remission", while any unrecognised code,
                    ' including "", yields "".
                    Select Case Remission_RemissionType
                        Case "P" : ValueFormatted = "Percentage Remission"
                        Case "V" : ValueFormatted = "Value Remission"
                        Case Else : ValueFormatted = ""
                    End Select
                End If
            End If
            Return ValueFormatted
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' In Create mode the type field is hidden when the code is Nothing or
                        ' blank.
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_RemissionType <> ""
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual "Percentage Remission" option. Only the hook can hide it, and
    ''' unlike the field-level flags there is no view-mode rule.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            ' The hook key appends the option name to the field key, so each option can be hidden
            ' on its own.
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            ' Reached whenever the hook returns neither Hide nor Show, which makes the option
            ' visible by default.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the percentage option, for the "Value Remission" choice.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "Remission_RemissionValue"
    ''' <summary>
    ''' A Single value with no nullable wrapper, so a missing value has to be represented as 0.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            ' The design-mode placeholder of 1 is non-zero, so the Create-mode visibility check
            ' shows the field in previews.
            If Bootstrapper.IsDesignMode Then Return 1

            ' If() coalesces a Nothing result from the null-conditional read to 0. A missing
            ' remission lookup is therefore indistinguishable from a stored value of zero.
            Return If(Remission_RemissionLK?.RemissionValue, 0)
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim ValueFormatted As String = ""
            If Not UserGetFormattedValue("Remission_RemissionValue", ValueFormatted) Then
                ' String.Format without a format provider uses the current culture, so 12.5 may
                ' appear as "12.5" or "12,5". No rounding or fixed decimals are applied.
                ValueFormatted = String.Format("{0}", Remission_RemissionValue)
            End If
            Return ValueFormatted
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' A zero value, including the coalesced zero from a missing lookup, hides
                        ' the field in Create mode.
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_RemissionValue <> 0
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_AvailableOnline"
    ''' <summary>
    ''' A Boolean flag read from tblRemission. A missing lookup coalesces to False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' A False value cannot be told apart from an absent remission lookup.
            Return If(Remission_RemissionLK?.AvailableOnline, False)
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            Return ValueLabel
        End Get
    End Property
    ''' <summary>
    ''' Flags have no empty state, so nothing is hidden for being unset.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' The inner Select has only Case Else, so every view mode, including
                        ' Create, shows the flag unless the hook hides it.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_AvailableForSchoolsPortal"
    ''' <summary>
    ''' Another Boolean remission flag, following the same read-and-coalesce pattern as
    ''' AvailableOnline.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return If(Remission_RemissionLK?.AvailableForSchoolsPortal, False)
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' As with the other Boolean flags, every view mode shows this one unless
                        ' the hook returns Hide.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_RequestEvidence"
    ''' <summary>
    ''' Another Boolean remission flag, read with the same False coalescing.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return If(Remission_RemissionLK?.RequestEvidence, False)
        End Get
    End Property
    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_RequestEvidence", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' Always visible unless overridden, because a Boolean has no blank state
                        ' to hide in Create mode.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_Funding"
    ''' <summary>
    ''' A nullable Guid reference. The label is shown, but the property itself does not resolve the
    ''' Guid to any text.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so HasValue is True in
            ' previews.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when either the remission lookup or its Funding value is absent.
            Return Remission_RemissionLK?.Funding
        End Get
    End Property
    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_Funding", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("Funding", "Funding")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' In Create mode the field is shown only when a Guid is present.
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_Funding.HasValue
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Remission_ServiceTypeCategoryGroup"
    ''' <summary>
    ''' An Integer holding a combination of ServiceTypeCategoryGroupEnum flags. The formatter tests
    ''' each flag separately.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            ' The placeholder 1 is non-zero, so the Create-mode check shows the field in design
            ' previews.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Coalesces to 0 when the lookup is missing. Zero matches no flag test below, so it
            ' formats as "".
            Return If(Remission_RemissionLK?.ServiceTypeCategoryGroup, 0)
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim ValueFormatted As String = ""
            ' When the hook declines, the text is assembled from the set flags in the fixed order
            ' of the tests below.
            If Not UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", ValueFormatted) Then
                ' Each test masks the value with one enum member and compares the result to that
                ' member. A value whose bit is set for CentreTuition therefore contributes "Centre
                ' Tuition".
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition Then
                    ' The separator is added only after at least one name is present, so no
                    ' leading " And " appears. For example, a value with the Exams and Events bits
                    ' set yields "Exams And Events".
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Centre Tuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams) = RemissionModel.ServiceTypeCategoryGroupEnum.Exams Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Exams"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire) = RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Resource Hire"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "School Tuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies) = RemissionModel.ServiceTypeCategoryGroupEnum.Studies Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Studies"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions) = RemissionModel.ServiceTypeCategoryGroupEnum.Auditions Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Auditions"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition) = RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "HomeTuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events) = RemissionModel.ServiceTypeCategoryGroupEnum.Events Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Events"
                End If
                If (Remission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership) = RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership Then
                    If ValueFormatted <> "" Then ValueFormatted &= " And "
                    ValueFormatted &= "Group Membership"
                End If
            End If
            ' The result is an empty string when the hook declines and no tested flag is set.
            Return ValueFormatted
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' A value of zero, meaning no category set or no lookup loaded, hides the
                        ' field in Create mode.
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_ServiceTypeCategoryGroup <> 0
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-flag visibility for the Centre Tuition choice. Only the hook can hide it, and the view
    ''' mode plays no part.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            ' The default is visible whenever the hook returns anything other than Hide or Show.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Each remaining flag option repeats this rule under its own hook key, which is the field key
    ''' plus the flag name.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "Remission_ServiceType"
    ''' <summary>
    ''' A nullable Guid reference to a service type, handled like Funding.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Nullable(Of Guid)
        Get
            ' The fixed parsed Guid makes HasValue True in design mode, so the field shows in
            ' previews.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Remission_RemissionLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim ValueLabel As String = ""
            If Not UserGetLabelDsc("Remission_ServiceType", ValueLabel) Then ValueLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return ValueLabel
        End Get
    End Property
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    Select Case Me.ViewMode
                        ' Visible in Create mode only when a service type Guid is present. A
                        ' missing remission lookup also hides it.
                        Case XperiosClientService.ViewModeEnum.Create : Return Remission_ServiceType.HasValue
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

End Class
