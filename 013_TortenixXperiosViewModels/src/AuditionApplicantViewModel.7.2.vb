' Exposes read-only, display-ready details of the audition tied to an applicant, each value read
' from the object that Audition_AuditionLK returns. Most fields come as a group: a value getter, a
' _Label getter, a _Visible getter and sometimes a _Formatted getter. Value getters return a fixed
' sample in design mode and the type's default when no lookup object exists. Label, format and
' visibility getters first give the UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility hooks the chance to decide, then fall back to built-in rules. No field
' here caches anything, so each binding rereads the current lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Audition_StartDate"

    ''' <summary>
    ''' Visibility pattern shared by the _Visible getters below. A Hidden or Visible answer from the
    ''' hook wins outright. DependsOnData always shows the field in an editable view so it can be
    ''' filled in, and in ReadOnly mode it shows the field only when there is data.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Visible As Boolean
        Get
            ' The hook is keyed by the property-name string, so renaming a property without
            ' updating this literal silently changes which rule applies.
            Select Case UserCodeCheckVisibility("Audition_StartDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Equality with Nothing compares against the default value of
                        ' Audition_StartDate's type, so an unset value hides the field when
                        ' read-only.
                        If Audition_StartDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when the hook returns a value outside the three handled members, so an
            ' unrecognised answer hides the field.
            Return False

        End Get
    End Property

#End Region

#Region "Audition_EndDate"

    ''' <summary>
    ''' The VSEditor attribute pairs this property with the EndDate column of tblAudition; the other
    ''' value properties carry their own table and column pairs.
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")>
    Public ReadOnly Property Audition_EndDate As DateTime
        Get
            ' In design mode no lookup is loaded, so a fixed sample is returned; Visual Basic
            ' converts the string literal to DateTime.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' Reading Audition_AuditionLK once into a local means the lookup property is evaluated
            ' a single time per get, and the null check and the read use the same object.
            Dim vwLU = Audition_AuditionLK
            ' Nothing in a DateTime property yields DateTime.MinValue, not a null, and that
            ' default is what Audition_EndDate_Visible treats as empty.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.EndDate
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Formatted As String
        Get
            Dim _ret As String = ""
            ' If the hook fills _ret and returns True, its text replaces the built-in formatting
            ' entirely.
            If UserGetFormattedValue("Audition_EndDate", _ret) Then Return _ret

            ' Uses CurrentUICulture for the month abbreviation, giving a two-digit day, the
            ' abbreviated month name and a two-digit year joined by hyphens. A missing lookup
            ' shows the DateTime.MinValue date rather than a blank.
            Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Label As String
        Get
            Dim _ret As String = ""
            ' The key is the bare column name; the second argument to GetLanguageString is the
            ' English fallback text.
            Dim lngString As String = "EndDate"

            ' A label supplied by the hook takes priority over the language table.
            If UserGetLabelDsc("Audition_EndDate", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "End Date")
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode a missing lookup and an unset date both reach this line
                        ' as DateTime.MinValue, so both hide the field.
                        If Audition_EndDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_AcademicYear"

    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property Audition_AcademicYear As Guid
        Get
            ' Design-mode sample Guid, so designers have a value to render without data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim vwLU = Audition_AuditionLK
            ' For a non-nullable Guid, Nothing becomes the default Guid value rather than a null.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.AcademicYear
        End Get
    End Property

    Public ReadOnly Property Audition_AcademicYear_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "AcademicYear"

            If UserGetLabelDsc("Audition_AcademicYear", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Academic Year")
        End Get
    End Property

    Public ReadOnly Property Audition_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AcademicYear")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' DependsOnData never hides Academic Year: both view modes return True,
                        ' because no empty-value test is made for this field.
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_FullDsc"

    ''' <summary>
    ''' MaxLength of 10000 is the limit stated for the FullDsc column.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_FullDsc As String
        Get
            ' The bracketed sample text shows which field a design-time control is bound to.
            If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"

            Dim vwLU = Audition_AuditionLK
            ' A missing lookup yields a null string, which the visibility check below treats as
            ' empty.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.FullDsc
        End Get
    End Property

    Public ReadOnly Property Audition_FullDsc_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "FullDsc"

            If UserGetLabelDsc("Audition_FullDsc", _ret) Then Return _ret

            ' The fallback text "Full" differs from the key "FullDsc", so the English label shows
            ' the shorter word unless the language table overrides it.
            Return XperiosLanguage.GetLanguageString(lngString, "Full")
        End Get
    End Property

    Public ReadOnly Property Audition_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Visual Basic's string = operator treats Nothing as equal to "", so a
                        ' missing lookup and an empty description both hide the field when
                        ' read-only.
                        If Audition_FullDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_Audience"

    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public ReadOnly Property Audition_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"

            Dim vwLU = Audition_AuditionLK
            ' As with FullDsc, a missing lookup gives Nothing, which the read-only check counts as
            ' empty.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.Audience
        End Get
    End Property

    Public ReadOnly Property Audition_Audience_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "Audience"

            If UserGetLabelDsc("Audition_Audience", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Audience")
        End Get
    End Property

    Public ReadOnly Property Audition_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Audience")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Null or empty Audience text hides the field in ReadOnly mode;
                        ' whitespace-only text still counts as data.
                        If Audition_Audience = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_ActivitySection"

    ''' <summary>
    ''' Unlike AcademicYear, this column is a nullable Guid, so an empty state can be tested with
    ''' HasValue.
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")>
    Public ReadOnly Property Audition_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim vwLU = Audition_AuditionLK
            ' For Guid?, Nothing gives an instance without a value, not the default Guid.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.ActivitySection
        End Get
    End Property

    Public ReadOnly Property Audition_ActivitySection_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "ActivitySection"

            If UserGetLabelDsc("Audition_ActivitySection", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Activity Section")
        End Get
    End Property

    Public ReadOnly Property Audition_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivitySection")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing lookup or an unset section both leave HasValue False, which
                        ' hides the field in ReadOnly mode.
                        If Audition_ActivitySection.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_ActivityLevel"

    <VSEditor("tblAudition", "ActivityLevel")>
    Public ReadOnly Property Audition_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim vwLU = Audition_AuditionLK
            ' A missing lookup gives a Guid? without a value, the same result as an unset level.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property Audition_ActivityLevel_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "ActivityLevel"

            If UserGetLabelDsc("Audition_ActivityLevel", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Activity Level")
        End Get
    End Property

    Public ReadOnly Property Audition_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivityLevel")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Follows the same HasValue rule as ActivitySection.
                        If Audition_ActivityLevel.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_MinimumRequirements"

    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property Audition_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MinimumRequirements Value)"

            Dim vwLU = Audition_AuditionLK
            ' Nothing here is caught by the = "" test in MinimumRequirements_Visible.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property Audition_MinimumRequirements_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "MinimumRequirements"

            If UserGetLabelDsc("Audition_MinimumRequirements", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Minimum Requirements")
        End Get
    End Property

    Public ReadOnly Property Audition_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Read-only views hide the requirements when they are null or empty.
                        If Audition_MinimumRequirements = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_Instructions"

    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Audition_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"

            Dim vwLU = Audition_AuditionLK
            ' A missing lookup gives Nothing, treated as empty by Instructions_Visible.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.Instructions
        End Get
    End Property

    Public ReadOnly Property Audition_Instructions_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "Instructions"

            If UserGetLabelDsc("Audition_Instructions", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Instructions")
        End Get
    End Property

    Public ReadOnly Property Audition_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Instructions")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Same null-or-empty rule as the other long-text fields.
                        If Audition_Instructions = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_AgeFrom"

    ''' <summary>
    ''' Stored as Byte, so the value is limited to 0 through 255.
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")>
    Public ReadOnly Property Audition_AgeFrom As Byte
        Get
            ' Design-mode sample of 1, so a design surface shows a non-zero age.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim vwLU = Audition_AuditionLK
            ' Nothing in a Byte property yields 0, so a missing lookup reads as age 0.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.AgeFrom
        End Get
    End Property

    Public ReadOnly Property Audition_AgeFrom_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "AgeFrom"

            If UserGetLabelDsc("Audition_AgeFrom", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Age From")
        End Get
    End Property

    Public ReadOnly Property Audition_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeFrom")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Ages are always shown under DependsOnData: 0 is not treated as empty
                        ' here, unlike Cost.
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_AgeTo"

    <VSEditor("tblAudition", "AgeTo")>
    Public ReadOnly Property Audition_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim vwLU = Audition_AuditionLK
            ' As with AgeFrom, a missing lookup reads as 0 rather than failing.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.AgeTo
        End Get
    End Property

    Public ReadOnly Property Audition_AgeTo_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "AgeTo"

            If UserGetLabelDsc("Audition_AgeTo", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Age To")
        End Get
    End Property

    Public ReadOnly Property Audition_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeTo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Same always-shown rule as AgeFrom, in either view mode.
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_Cost"

    <VSEditor("tblAudition", "Cost")>
    Public ReadOnly Property Audition_Cost As Decimal
        Get
            ' Design-mode sample of 1 gives the currency formatter a visible amount.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim vwLU = Audition_AuditionLK
            ' Nothing in a Decimal property yields 0, so a missing lookup looks like a free
            ' audition.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.Cost
        End Get
    End Property

    Public ReadOnly Property Audition_Cost_Formatted As String
        Get
            Dim _ret As String = ""
            If UserGetFormattedValue("Audition_Cost", _ret) Then Return _ret

            ' Without a format provider, "c" uses the current culture rather than CurrentUICulture
            ' as EndDate does. For example, 12.5 renders as "£12.50" under en-GB and "$12.50"
            ' under en-US.
            Return String.Format("{0:c}", Audition_Cost)
        End Get
    End Property

    Public ReadOnly Property Audition_Cost_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "Cost"

            If UserGetLabelDsc("Audition_Cost", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Cost")
        End Get
    End Property

    Public ReadOnly Property Audition_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Cost")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode a zero cost and a missing lookup both hide the field,
                        ' since both read as 0.
                        If Audition_Cost = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_LedgerCode"

    <VSEditor("tblAudition", "LedgerCode")>
    Public ReadOnly Property Audition_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim vwLU = Audition_AuditionLK
            ' A missing lookup yields the default Guid, which the visibility rule below does not
            ' test.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Audition_LedgerCode_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "LedgerCode"

            If UserGetLabelDsc("Audition_LedgerCode", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property Audition_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_LedgerCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Ledger Code is always shown under DependsOnData in both modes.
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_AuditionStatus"

    ''' <summary>
    ''' MaxLength of 1 matches the single-character status codes decoded in
    ''' Audition_AuditionStatus_Formatted.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public ReadOnly Property Audition_AuditionStatus As String
        Get
            ' Design-mode sample "L" makes the formatted value read "Live" at design time.
            If Bootstrapper.IsDesignMode Then Return "L"

            Dim vwLU = Audition_AuditionLK
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.AuditionStatus
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionStatus_Formatted As String
        Get
            Dim _ret As String = ""
            If UserGetFormattedValue("Audition_AuditionStatus", _ret) Then Return _ret

            ' Explicit null branch: a missing lookup or unset status shows blank before any code
            ' matching is tried.
            If Audition_AuditionStatus Is Nothing Then
                Return ""
            Else
                ' Maps the stored code to display text: "L" gives "Live" and "P" gives "Pending".
                Select Case Audition_AuditionStatus
                    Case "L"
                        Return "Live"
                    Case "P"
                        Return "Pending"
                    Case Else
                        ' Any other code, such as "X", shows as blank text.
                        Return ""
                End Select
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionStatus_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "AuditionStatus"

            If UserGetLabelDsc("Audition_AuditionStatus", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Audition Status")
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The test uses the raw code, not the formatted text, so an unrecognised
                        ' code keeps the field visible in ReadOnly mode even though
                        ' Audition_AuditionStatus_Formatted shows it as blank.
                        If Audition_AuditionStatus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Visibility of the individual "Live" option, keyed separately so the hook can hide single
    ''' choices. DependsOnData shows it regardless of view mode or data.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Live")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for "Pending", with its own hook key.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Pending")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    Return True

            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_VATCode"

    <VSEditor("tblAudition", "VATCode")>
    Public ReadOnly Property Audition_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim vwLU = Audition_AuditionLK
            ' A missing lookup yields the default Guid value.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.VATCode
        End Get
    End Property

    Public ReadOnly Property Audition_VATCode_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "VATCode"

            If UserGetLabelDsc("Audition_VATCode", _ret) Then Return _ret

            ' The fallback label is the unspaced "VATCode", unlike the spaced fallbacks of the
            ' other fields.
            Return XperiosLanguage.GetLanguageString(lngString, "VATCode")
        End Get
    End Property

    Public ReadOnly Property Audition_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_VATCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VAT Code is always shown under DependsOnData, like the other
                        ' non-nullable Guid fields.
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_AdditionalInformationForm"

    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public ReadOnly Property Audition_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim vwLU = Audition_AuditionLK
            ' Returns a Guid? without a value when no lookup exists.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property Audition_AdditionalInformationForm_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "AdditionalInformationForm"

            If UserGetLabelDsc("Audition_AdditionalInformationForm", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Additional Information Form")
        End Get
    End Property

    Public ReadOnly Property Audition_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AdditionalInformationForm")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Hidden in ReadOnly mode when no form Guid is set.
                        If Audition_AdditionalInformationForm.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Audition_EvidenceRequired"

    <VSEditor("tblAudition", "EvidenceRequired")>
    Public ReadOnly Property Audition_EvidenceRequired As Integer
        Get
            ' Design-mode sample of 0, which Audition_EvidenceRequired_Formatted renders as "Not
            ' Required".
            If Bootstrapper.IsDesignMode Then Return 0

            Dim vwLU = Audition_AuditionLK
            ' Nothing in an Integer property yields 0, so a missing lookup reads as "Not Required"
            ' when formatted.
            If IsNothing(vwLU) Then Return Nothing

            Return vwLU.EvidenceRequired
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceRequired_Formatted As String
        Get
            Dim _ret As String = ""
            If UserGetFormattedValue("Audition_EvidenceRequired", _ret) Then Return _ret

            ' Maps stored codes to text: 0 gives "Not Required" and 1 gives "With Application".
            Select Case Audition_EvidenceRequired
                Case 0 : Return "Not Required"
                Case 1 : Return "With Application"
                ' Any other number, for example 2, shows as blank text.
                Case Else : Return ""
            End Select

        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceRequired_Label As String
        Get
            Dim _ret As String = ""
            Dim lngString As String = "EvidenceRequired"

            If UserGetLabelDsc("Audition_EvidenceRequired", _ret) Then Return _ret

            Return XperiosLanguage.GetLanguageString(lngString, "Evidence Required")
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnData
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Because 0 is treated as empty here, "Not Required" is only displayed in
                        ' editable views or when the hook returns Visible. A missing lookup also
                        ' reads as 0 and is hidden.
                        If Audition_EvidenceRequired = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False

        End Get
    End Property

#End Region

End Class
