' Exposes read-only display properties on DiaryViewModel for fields reached through two lookups,
' SchoolID_SchoolLK and TaskResult_TaskResultLK, plus the numeric setting
' SchoolID_AlternativeTermBreak. Most fields come as a trio: a value getter, a label getter and a
' visibility getter. The value getter returns a placeholder in design mode and otherwise reads the
' lookup with the null-conditional operator. The label getter prefers text from UserGetLabelDsc
' and falls back to XperiosLanguage. Each visibility getter asks UserCodeCheckVisibility first, so
' Hide and Show settle the answer, and only Notspecified drops to built-in defaults keyed on
' ViewMode, where several getters read their own value property; no state is stored, so every
' result is recomputed on each read.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

#Region "SchoolID_AlternativeTermBreak"

    ''' <summary>
    ''' Text shown for the numeric SchoolID_AlternativeTermBreak value, whose getter lives elsewhere
    ''' in the class. A user-code result from UserGetFormattedValue wins, and the built-in mapping
    ''' below runs only when that call reports False.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted As String
        Get
            ' Initialised to an empty string before UserGetFormattedValue receives it with the
            ' key; on True, RV is returned as it stands after that call.
            Dim RV As String = ""
            If UserGetFormattedValue("SchoolID_AlternativeTermBreak", RV) = False Then
                ' Worked example: a stored value of 0 yields "Standard Breaks", 1 yields
                ' "Alternative 1" and 2 yields "Alternative 2".
                Select Case SchoolID_AlternativeTermBreak
                    Case 0
                        RV = "Standard Breaks"
                    Case 1
                        RV = "Alternative 1"
                    Case 2
                        RV = "Alternative 2"
                    ' Any value outside 0 to 2, such as 3 or -1, yields an empty string rather
                    ' than an exception, so the formatted text is simply blank.
                    Case Else
                        RV = ""
                End Select
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' The override key passed to UserGetLabelDsc keeps the SchoolID_ prefix, while the language
    ''' lookup key drops it, so the fallback text is found under AlternativeTermBreak.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_AlternativeTermBreak", RV) = False Then
                ' Reached only when no user label was supplied; the second argument is the English
                ' text passed alongside the key.
                Return XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified both ViewMode branches return True, so the field shows in every mode
    ''' unless user code hides it; unlike the text fields below there is no emptiness test, because
    ''' the value here is numeric.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only if UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for one option of the term-break choice, checked under its own key built by
    ''' adding _Standard. There is no ViewMode test, so Notspecified shows it and only an explicit
    ''' Hide from user code removes it.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the _Standard option, keyed with _Alternative1; Hide is the only listed result
    ''' that returns False.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Keyed with _Alternative2; with the two getters above, each option can be hidden on its own
    ''' while SchoolID_AlternativeTermBreak_Visible still governs the field as a whole.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' An unlisted enum value falls through here and hides the option, as in every other
            ' visibility getter in this file.
            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_Archive"

    ''' <summary>
    ''' Label for the archive field, looked up under Archive in XperiosLanguage when UserGetLabelDsc
    ''' supplies nothing.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_Archive", RV) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility has no value check, so under Notspecified it is True in View mode and in
    ''' every other mode alike.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_AddressLine1"

    ''' <summary>
    ''' The VSEditor attribute records tblContact, AddressLine1 and a MaxLength of 50 on this
    ''' read-only property; the getter itself does not apply that length.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine1 As String
        Get
            ' In design mode a bracketed placeholder is returned, so a designer has text to show
            ' without any lookup being loaded.
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
            ' The null-conditional read returns Nothing instead of throwing when SchoolID_SchoolLK
            ' is Nothing.
            Return SchoolID_SchoolLK?.AddressLine1
        End Get
    End Property

    ''' <summary>
    ''' Override-first label: UserGetLabelDsc under the full key SchoolID_AddressLine1, then
    ''' XperiosLanguage under AddressLine1.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine1_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine1", RV) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Follows the pattern used for the lookup text fields in this file: user code decides when it
    ''' returns Hide or Show; otherwise View mode hides an empty value and any other mode shows the
    ''' field.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB's = operator treats Nothing as equal to an empty string, so this
                            ' hides the row both when the address is blank and when
                            ' SchoolID_SchoolLK is Nothing. Example: no school loaded, ViewMode
                            ' View, user code Notspecified gives False.
                            If SchoolID_AddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_AddressLine2"

    ''' <summary>
    ''' Same shape as AddressLine1, with its own placeholder and a MaxLength of 50 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            ' Evaluated again on every read, including from the visibility getter below, so a
            ' replaced SchoolID_SchoolLK shows up at once with no cached copy to refresh.
            Return SchoolID_SchoolLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine2_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine2", RV) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second address line, judged on its own value and independent of
    ''' AddressLine1.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a missing second line hides only this row; a filled
                            ' first line stays visible through its own getter.
                            If SchoolID_AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_Town"

    ''' <summary>
    ''' Town value from the school lookup; design mode returns a placeholder instead.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property SchoolID_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            Return SchoolID_SchoolLK?.Town
        End Get
    End Property

    Public ReadOnly Property SchoolID_Town_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_Town", RV) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Town visibility: Hide and Show from user code return before ViewMode is read.
    ''' </summary>
    Public ReadOnly Property SchoolID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty or Nothing town hides the row in View mode; in any other
                            ' ViewMode the row is shown even when empty.
                            If SchoolID_Town = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_County"

    ''' <summary>
    ''' County value; it reads Nothing when no school lookup is present.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property SchoolID_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            Return SchoolID_SchoolLK?.County
        End Get
    End Property

    Public ReadOnly Property SchoolID_County_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_County", RV) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' County visibility, keyed SchoolID_County for the user-code check.
    ''' </summary>
    Public ReadOnly Property SchoolID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A blank county in View mode returns False, but Show from user code
                            ' bypasses this test because that case returns first.
                            If SchoolID_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_PostCode"

    ''' <summary>
    ''' The attribute carries a MaxLength of 10 here, shorter than the 50 used for the other address
    ''' parts.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property SchoolID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            ' Nothing when the school lookup is absent, which the visibility getter below treats
            ' as empty.
            Return SchoolID_SchoolLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property SchoolID_PostCode_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_PostCode", RV) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Post code visibility with the same three-way user-code check.
    ''' </summary>
    Public ReadOnly Property SchoolID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing or an empty string hides the post code in View mode only;
                            ' edit modes always show it under Notspecified.
                            If SchoolID_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_Email"

    ''' <summary>
    ''' MaxLength 100 in the attribute; the value is still returned unchanged whatever its length.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SchoolID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            Return SchoolID_SchoolLK?.Email
        End Get
    End Property

    Public ReadOnly Property SchoolID_Email_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_Email", RV) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Email visibility; note that reading SchoolID_Email here also runs the design-mode test
    ''' inside that getter.
    ''' </summary>
    Public ReadOnly Property SchoolID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An email of Nothing, whether from a missing lookup or a missing
                            ' address, compares equal to an empty string and hides the row in View
                            ' mode.
                            If SchoolID_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_LandLine1"

    ''' <summary>
    ''' First landline number, with a MaxLength of 20 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SchoolID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            Return SchoolID_SchoolLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property SchoolID_LandLine1_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_LandLine1", RV) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Landline visibility keyed SchoolID_LandLine1.
    ''' </summary>
    Public ReadOnly Property SchoolID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Same emptiness rule as the other contact text fields: blank or
                            ' Nothing hides it in View mode.
                            If SchoolID_LandLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_WebSiteURL"

    ''' <summary>
    ''' Web site value, the longest contact text with a MaxLength of 256 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SchoolID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
            Return SchoolID_SchoolLK?.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property SchoolID_WebSiteURL_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_WebSiteURL", RV) = False Then
                Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Web site visibility under the usual user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property SchoolID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Only emptiness is tested; the text is not checked for form before
                            ' deciding to show it.
                            If SchoolID_WebSiteURL = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_SchoolTypeDsc"

    ''' <summary>
    ''' School type description; its attribute names tblSchoolType rather than tblContact, yet the
    ''' value is still read through SchoolID_SchoolLK.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_SchoolTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolTypeDsc Value)"
            Return SchoolID_SchoolLK?.SchoolTypeDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_SchoolTypeDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the school type, keyed SchoolID_SchoolTypeDsc.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty type description hides the row in View mode.
                            If SchoolID_SchoolTypeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_SchoolCategoryDsc"

    ''' <summary>
    ''' The first attribute argument is an empty string here, unlike the contact fields, and the
    ''' MaxLength is 30; the value still comes from SchoolID_SchoolLK.
    ''' </summary>
    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolCategoryDsc Value)"
            Return SchoolID_SchoolLK?.SchoolCategoryDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategoryDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' School category visibility, following the same order of checks.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing from a missing lookup counts as empty here too.
                            If SchoolID_SchoolCategoryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_FundingDsc"

    ''' <summary>
    ''' Funding description, another lookup field whose attribute has an empty first argument and a
    ''' MaxLength of 30.
    ''' </summary>
    <VSEditor("", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_FundingDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FundingDsc Value)"
            Return SchoolID_SchoolLK?.FundingDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_FundingDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_FundingDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Funding visibility, keyed SchoolID_FundingDsc.
    ''' </summary>
    Public ReadOnly Property SchoolID_FundingDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_FundingDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Blank funding text hides the row in View mode only.
                            If SchoolID_FundingDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_WardDsc"

    ''' <summary>
    ''' Ward description with a MaxLength of 100 in the attribute.
    ''' </summary>
    <VSEditor("", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property SchoolID_WardDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WardDsc Value)"
            Return SchoolID_SchoolLK?.WardDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_WardDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_WardDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Ward visibility under the usual order of checks.
    ''' </summary>
    Public ReadOnly Property SchoolID_WardDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WardDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty ward description returns False.
                            If SchoolID_WardDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_LocalAuthorityDsc"

    ''' <summary>
    ''' Local authority description; design mode returns its own placeholder text.
    ''' </summary>
    <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LocalAuthorityDsc Value)"
            Return SchoolID_SchoolLK?.LocalAuthorityDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthorityDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Local authority visibility keyed SchoolID_LocalAuthorityDsc.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty or Nothing hides it in View mode; other modes show it.
                            If SchoolID_LocalAuthorityDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "SchoolID_ZendevioContactID"

    ''' <summary>
    ''' Declared as a Nullable Guid so the null-conditional read can return Nothing when
    ''' SchoolID_SchoolLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property SchoolID_ZendevioContactID As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid constant, which has a value, so the Nothing test
            ' in the visibility getter below does not fire for it.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing whenever the school lookup is absent.
            Return SchoolID_SchoolLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("SchoolID_ZendevioContactID", RV) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact ID, keyed SchoolID_ZendevioContactID.
    ''' </summary>
    Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Uses Is Nothing instead of the empty-string comparison because the
                            ' value is a Nullable Guid; any Guid that has a value keeps the row
                            ' visible in View mode.
                            If SchoolID_ZendevioContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "TaskResult_TaskResultDsc"

    ''' <summary>
    ''' Task result fields are read through TaskResult_TaskResultLK, a separate lookup from the
    ''' school one.
    ''' </summary>
    <VSEditor("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
    Public ReadOnly Property TaskResult_TaskResultDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(TaskResultDsc Value)"
            ' Returns Nothing when TaskResult_TaskResultLK is Nothing.
            Return TaskResult_TaskResultLK?.TaskResultDsc
        End Get
    End Property

    Public ReadOnly Property TaskResult_TaskResultDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TaskResult_TaskResultDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Task result visibility, with the same user-code-first order.
    ''' </summary>
    Public ReadOnly Property TaskResult_TaskResultDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing task result lookup yields Nothing, which compares equal to
                            ' an empty string and hides the row in View mode.
                            If TaskResult_TaskResultDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "TaskResult_TaskResultFullDsc"

    ''' <summary>
    ''' Full task result description, with the largest MaxLength here, 500.
    ''' </summary>
    <VSEditor("tblTaskResult", "TaskResultFullDsc", MaxLength:=500)>
    Public ReadOnly Property TaskResult_TaskResultFullDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(TaskResultFullDsc Value)"
            Return TaskResult_TaskResultLK?.TaskResultFullDsc
        End Get
    End Property

    Public ReadOnly Property TaskResult_TaskResultFullDsc_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TaskResult_TaskResultFullDsc", RV) = False Then
                Return XperiosLanguage.GetLanguageString("TaskResultFullDsc", "Task Result Full")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the full description, keyed TaskResult_TaskResultFullDsc.
    ''' </summary>
    Public ReadOnly Property TaskResult_TaskResultFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_TaskResultFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Judged on its own value, so the short description can show while
                            ' this one is hidden, or the other way round.
                            If TaskResult_TaskResultFullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "TaskResult_MarkAsDelivered"

    ''' <summary>
    ''' A Boolean has no Nothing state, so design mode returns False rather than a placeholder.
    ''' </summary>
    <VSEditor("tblTaskResult", "MarkAsDelivered")>
    Public ReadOnly Property TaskResult_MarkAsDelivered As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' The two-argument If replaces the Nothing produced by ?. with False, so a missing
            ' task result reads as not delivered.
            Return If(TaskResult_TaskResultLK?.MarkAsDelivered, False)
        End Get
    End Property

    Public ReadOnly Property TaskResult_MarkAsDelivered_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TaskResult_MarkAsDelivered", RV) = False Then
                Return XperiosLanguage.GetLanguageString("MarkAsDelivered", "Mark As Delivered")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Delivered-flag visibility, keyed TaskResult_MarkAsDelivered.
    ''' </summary>
    Public ReadOnly Property TaskResult_MarkAsDelivered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_MarkAsDelivered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Under Notspecified the flag is shown in View mode even when False,
                            ' since a Boolean has no empty value to test.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "TaskResult_PayTeacher"

    ''' <summary>
    ''' Pay-teacher flag from the task result lookup; design mode returns False.
    ''' </summary>
    <VSEditor("tblTaskResult", "PayTeacher")>
    Public ReadOnly Property TaskResult_PayTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' Same coalescing: a missing TaskResult_TaskResultLK gives False instead of an
            ' exception.
            Return If(TaskResult_TaskResultLK?.PayTeacher, False)
        End Get
    End Property

    Public ReadOnly Property TaskResult_PayTeacher_Label As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TaskResult_PayTeacher", RV) = False Then
                Return XperiosLanguage.GetLanguageString("PayTeacher", "Pay Teacher")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Pay-teacher visibility, keyed TaskResult_PayTeacher.
    ''' </summary>
    Public ReadOnly Property TaskResult_PayTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_PayTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' As with the delivered flag, View mode shows it regardless of value.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region

End Class
