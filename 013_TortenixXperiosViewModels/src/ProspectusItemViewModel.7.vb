' Exposes read-only display data for a prospectus item, taken from its linked activity plan
' (debtor contact details and venue name) and its linked activity rate (description, type and
' charge basis). Most fields come as a group of properties: the value getter reads through the
' link with ?., the _Label getter prefers a saved user label over a language string, and the
' _Visible getter combines the user's visibility setting with ViewMode and whether the value is
' empty. Rate type and charge basis also have a _Formatted getter that maps single-letter codes to
' text, plus option flags driven only by user settings. Every getter works out its result again on
' each read from the two links, ViewMode and the user settings keyed by literal strings, so no
' call order is needed. Design mode replaces the linked values with fixed placeholders.
Imports Tortenix.Xperios.Core
Imports System.Text.Json.Serialization

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Display Fields - LK Activity expanded"

#Region "LK( ActivityPlan ) - Code fields"

    ''' <summary>
    ''' Each field comes as a set: a read-only value from the linked plan, a _Label with a user
    ''' override, and a _Visible driven by user settings and ViewMode. All keys are the literal
    ''' property names, so they must stay in step with them.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName() As String
        Get
            ' The design-mode check comes first, so the designer never touches the plan
            ' lookup. The placeholder is non-empty, so _Visible in Item view with no user
            ' setting shows the field at design time.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' ?. returns Nothing when no plan is linked instead of throwing, so every getter
            ' below yields Nothing for an unlinked item.
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorFirstName
        End Get
    End Property

    ''' <summary>
    ''' Nothing is cached here. A saved override or a language change appears the next time the
    ''' property is read, and each read repeats the UserGetLabelDsc lookup.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label() As String
        Get
            Dim dsc As String = ""
            ' The user-setting key carries the ActivityPlan_ prefix, while the language key
            ' below does not. Renaming this property therefore orphans saved label overrides
            ' but leaves translations working.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorFirstName", dsc)) Then
                ' The second argument is the English fallback used when the language table has
                ' no entry for the key.
                Return XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")

            Else
                ' dsc is only read when UserGetLabelDsc returned True, so its "" start value
                ' never reaches the screen.
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example with no saved setting: in Item view with a linked plan whose DebtorFirstName is "",
    ''' this returns False. With a non-empty name it returns True. In any other ViewMode it returns
    ''' True even when the plan is unlinked.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible() As Boolean
        Get
            ' The user setting decides first: Hide and Show are final, and only Notspecified
            ' falls back to the value check.
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorFirstName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' In Item view an unset visibility also hides a field with no value.
                        ' VB's = treats Nothing as equal to "", so a missing plan link (the ?.
                        ' lookup gives Nothing) hides the field just as an empty string does.
                        ' Other view modes show it whatever the value.
                        If ActivityPlan_DebtorFirstName = "" Then Return False
                    End If

                    ' Reached in every ViewMode other than Item, and in Item view whenever the
                    ' value tested above is non-empty.
                    Return True

                ' Any visibility value other than the three handled above hides the field. A
                ' new enum member stays hidden here until a case is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the first name: the linked plan's DebtorLastName, Nothing when no plan is
    ''' linked, and a fixed placeholder in design mode. The MaxLength of 30 matches the first-name
    ''' field.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorLastName
        End Get
    End Property

    ''' <summary>
    ''' Example: with no saved override under "ActivityPlan_DebtorLastName", the result is the
    ''' language entry for "DebtorLastName", or "Debtor Last Name" when the table has none. A saved
    ''' override is returned unchanged.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLastName_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityPlan_DebtorLastName", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorLastName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' Reads the value property again, so this check repeats the plan lookup
                        ' rather than using a stored copy. In design mode the placeholder
                        ' "(LastName Value)" is non-empty and keeps the field visible.
                        If ActivityPlan_DebtorLastName = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The contact name allows 100 characters, more than the 30 given to first and last name. The
    ''' three name fields are read independently, so any of them can be empty while the others have
    ''' values.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorContactName
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Label() As String
        Get
            Dim dsc As String = ""
            ' The user-setting key and the language key differ only by the ActivityPlan_ prefix.
            ' Both must change together with the property name if it is renamed.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorContactName", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorContactName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' Example: in Item view with no saved setting, a linked plan with
                        ' DebtorContactName Nothing (or "") hides the field. A saved Show would
                        ' keep it visible regardless, because that case returns before this test.
                        If ActivityPlan_DebtorContactName = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first address line comes straight from the linked plan with no trimming or formatting,
    ''' so whitespace-only text counts as a value in the visibility check below.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorAddressLine1
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' A value of only spaces is not equal to "", so it keeps the field visible
                        ' in Item view.
                        If ActivityPlan_DebtorAddressLine1 = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor column name uses the same DebtorAddressLin2 spelling as the property, with
    ''' MaxLength 50 like the first address line.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' The member, user-setting key and language key all use the spelling
            ' DebtorAddressLin2. Saved settings and translations match only on that exact
            ' text.
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorAddressLin2
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label() As String
        Get
            Dim dsc As String = ""
            ' The English fallback text is shown as written when no translation or user label
            ' exists.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        If ActivityPlan_DebtorAddressLin2 = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town is read from the same plan link as the other debtor fields, so it becomes Nothing at
    ''' the same moment they do.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorTown
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Label() As String
        Get
            Dim dsc As String = ""
            ' Example: a saved label "City" under "ActivityPlan_DebtorTown" is returned instead of
            ' any language text. Without one, the language entry for "DebtorTown" or "Debtor Town"
            ' is used.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorTown", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorTown"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' Example: in Item view with no saved setting, a town of "Leeds" returns
                        ' True, and a missing plan link returns False.
                        If ActivityPlan_DebtorTown = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The post code allows 10 characters, the shortest limit among the debtor fields in this
    ''' group.
    ''' </summary>
    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorPostCode
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label() As String
        Get
            Dim dsc As String = ""
            ' Same key convention as the other debtor fields: the prefixed key for user labels and
            ' the bare key for language lookups.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorPostCode", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorPostCode"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' Only emptiness is tested here, not the format of the post code. Any
                        ' non-empty text keeps the field visible in Item view.
                        If ActivityPlan_DebtorPostCode = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Land line and mobile both allow 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorLandLine1
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityPlan_DebtorLandLine1", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' An unlinked plan gives Nothing here, which VB's = treats as "", so the
                        ' land line hides in Item view along with the other debtor fields.
                        If ActivityPlan_DebtorLandLine1 = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The mobile number is read through the same ?. link, so it is Nothing rather than an error
    ''' when no plan is attached.
    ''' </summary>
    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorMobile1
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label() As String
        Get
            Dim dsc As String = ""
            ' The key "ActivityPlan_DebtorMobile1" must match exactly for a saved label to be
            ' found.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorMobile1", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorMobile1"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' Example: a plan with a mobile but no land line, viewed in Item mode with
                        ' no saved settings, shows the mobile field and hides the land line field.
                        If ActivityPlan_DebtorMobile1 = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The email is passed through unchanged. Any check on its format is not made in this getter.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.ActivityPlan_ActivityPlanLK?.DebtorEmail
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Label() As String
        Get
            Dim dsc As String = ""
            ' Same label resolution as the other fields: a saved user label first, then the
            ' language entry for "DebtorEmail", then the English fallback.
            If (Not UserGetLabelDsc("ActivityPlan_DebtorEmail", dsc)) Then
                Return XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_DebtorEmail"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' This closes the debtor group. Every debtor _Visible in Item view depends
                        ' on the same plan link, so unlinking the plan hides all of them unless a
                        ' user setting says Show.
                        If ActivityPlan_DebtorEmail = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Display Fields - LK Venue expanded"


#Region "LK(ActivityPlan) - Code fields"

    ''' <summary>
    ''' Venue fields come from the same ActivityPlan_ActivityPlanLK as the debtor fields, so an
    ''' unlinked plan empties and, in Item view, hides them together.
    ''' </summary>
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_VenueName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' Nothing when no plan is linked, the same as the debtor fields, because it reads
            ' through the same link.
            Return Me.ActivityPlan_ActivityPlanLK?.VenueName
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueName_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityPlan_VenueName", dsc)) Then
                ' The language key "VenueName" carries no ActivityPlan_ prefix, following the same
                ' convention as the debtor labels.
                Return XperiosLanguage.GetLanguageString("VenueName", "Venue Name")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueName_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityPlan_VenueName"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' Example: an item whose plan has a venue name but empty debtor details
                        ' shows only the venue field in Item view when no saved settings exist.
                        If ActivityPlan_VenueName = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The rate fields name tblActivityRate in their VSEditor attribute, unlike the plan fields
    ''' above. A MaxLength of 500 is the largest limit in this class.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate1_ActivityRateDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' Rate fields read ActivityRate1_ActivityRateLK, which is separate from the plan
            ' link. An item can therefore show plan details while every rate field is Nothing,
            ' or the other way round.
            Return Me.ActivityRate1_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateDsc_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityRate1_ActivityRateDsc", dsc)) Then
                ' The English fallback is "Activity Rate" rather than a spaced form of the key, so
                ' the label text and the key name differ.
                Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateDsc_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateDsc"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' In Item view with no saved setting, a missing rate link hides the
                        ' description even when the plan fields are visible.
                        If ActivityRate1_ActivityRateDsc = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that _Formatted maps to text.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate1_ActivityRateType() As String
        Get
            ' In design mode _Formatted has no user override to fall back on, so it maps this
            ' "D" to "Pupil Billed Tuition Charge".
            If Bootstrapper.IsDesignMode Then Return "D"
            Return Me.ActivityRate1_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    ''' <summary>
    ''' Example without a user override: type "S" gives "School Billed Tuition Charge", "H" gives
    ''' "Hire Charge", and an unlinked rate gives "".
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateType_Formatted() As String
        Get
            Dim ValueTag As String = ""
            ' A user-supplied formatted value takes precedence over the built-in code mapping,
            ' even for codes that mapping knows.
            If (Not UserGetFormattedValue("ActivityRate1_ActivityRateType", ValueTag)) Then
                ' A missing rate link or an unset type gives empty text rather than a
                ' description.
                If ActivityRate1_ActivityRateType Is Nothing Then
                    ' An empty string is not Nothing, so "" skips this branch. It then reaches
                    ' Case Else and also returns "", so callers see the same result in both cases.
                    Return ""
                Else
                    ' The type getter runs again here. Each mention in this method repeats the
                    ' link lookup, because nothing is stored in a local.
                    Select Case ActivityRate1_ActivityRateType
                        Case "D"
                            Return "Pupil Billed Tuition Charge"
                        Case "G"
                            Return "Group Membership Charge"
                        Case "H"
                            Return "Hire Charge"
                        Case "S"
                            Return "School Billed Tuition Charge"
                        Case "W"
                            Return "School Billed Workshop Charge"
                        ' Any code not listed gives "" rather than the raw code, so a new type
                        ' letter shows blank until a case is added here.
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                ' ValueTag is returned exactly as UserGetFormattedValue filled it. No code mapping
                ' is applied to it, even when it is empty.
                Return ValueTag
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateType_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityRate1_ActivityRateType", dsc)) Then
                ' The language key is the bare "ActivityRateType". The user key passed to
                ' UserGetLabelDsc keeps the ActivityRate1_ prefix.
                Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateType_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateType"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' This checks the raw code, not _Formatted. An unknown letter is
                        ' non-empty and stays visible in Item view even though its formatted
                        ' text is "".
                        If ActivityRate1_ActivityRateType = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-option visibility properties below only consult the user setting. They ignore
    ''' ViewMode and the current value, so with no setting they always show. Their keys are the
    ''' literal strings shown and do not follow the code letters.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateType_DirectTuitionCharge_Visible() As Boolean
        Get
            ' Example: a saved Hide under this key returns False. With no saved setting the result
            ' is True in every ViewMode and for every rate type, including when no rate is linked.
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateType_DirectTuitionCharge"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level _Visible, this does not test ViewMode or the current
                    ' value.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag does not depend on the current ActivityRate1_ActivityRateType. An item whose type
    ''' is "D" still gets True here unless the user hid this key.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateType_GroupMembershipCharge_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateType_GroupMembershipCharge"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag is read from its own user-setting key, so hiding it does not affect the _Visible
    ''' of the rate type field itself.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateType_HireCharge_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateType_HireCharge"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other option flags: only a saved Hide returns False, and an enum value not
    ''' listed also returns False.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateType_IndirectTuitionCharge_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateType_IndirectTuitionCharge"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the last rate-type option flag. Its key ends in "Workshop" and is matched by
    ''' UserCodeCheckVisibility exactly as written.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateType_Workshop_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateType_Workshop"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-letter charge basis codes mapped in _Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis() As String
        Get
            ' With no user override this design-mode "H" formats as "Charge per Hour".
            If Bootstrapper.IsDesignMode Then Return "H"
            ' Nothing when no rate is linked. The _Formatted and _Visible getters both read this
            ' property and handle that case differently.
            Return Me.ActivityRate1_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_Formatted() As String
        Get
            ' ValueTag is read only when UserGetFormattedValue reports True, so its "" start value
            ' is never returned on its own.
            Dim ValueTag As String = ""
            ' A user-supplied formatted value replaces the built-in text for every code.
            If (Not UserGetFormattedValue("ActivityRate1_ActivityRateChargeBasis", ValueTag)) Then
                ' A missing rate link or an unset basis gives empty text.
                If ActivityRate1_ActivityRateChargeBasis Is Nothing Then
                    ' When no rate is linked the formatted text is "", while _Visible in a view
                    ' other than Item still returns True. The field can then show blank.
                    Return ""
                Else
                    ' Example without an override: "T" gives "Charge per Term", "Y" gives "Charge
                    ' per Year/Provision", and "Q" falls through to "".
                    Select Case ActivityRate1_ActivityRateChargeBasis
                        Case "H"
                            Return "Charge per Hour"
                        Case "M"
                            Return "Monthly"
                        Case "P"
                            Return "Provision"
                        Case "S"
                            Return "Charge per Session"
                        Case "T"
                            Return "Charge per Term"
                        Case "Y"
                            Return "Charge per Year/Provision"
                        ' Unlisted codes give "" rather than the raw letter.
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                ' A user-supplied formatted value replaces the built-in text for every basis code,
                ' including codes listed above.
                Return ValueTag
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_Label() As String
        Get
            Dim dsc As String = ""
            If (Not UserGetLabelDsc("ActivityRate1_ActivityRateChargeBasis", dsc)) Then
                ' The fallback "Activity Rate Charge Basis" is used only when neither a saved
                ' label nor a translation for "ActivityRateChargeBasis" exists.
                Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")

            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Item Then
                        ' The raw code is tested, so an unmapped letter still counts as a
                        ' value and keeps the field visible in Item view.
                        If ActivityRate1_ActivityRateChargeBasis = "" Then Return False
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The charge basis option flags follow the same rule as the rate type ones. Only the user
    ''' setting can hide them, and Notspecified shows them regardless of the current basis.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_HourlyRate_Visible() As Boolean
        Get
            ' Example: with no saved setting under this key, the flag is True whatever the item's
            ' current basis code is, including an unlinked rate.
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis_HourlyRate"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_Monthly_Visible() As Boolean
        Get
            ' Follows the same rule as the hourly flag, with its own key. A saved Show and no
            ' saved setting both return True.
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis_Monthly"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_Provision_Visible() As Boolean
        Get
            ' Hiding this key affects only this flag.
            ' ActivityRate1_ActivityRateChargeBasis_Visible reads a different key and is
            ' unchanged.
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis_Provision"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_SessionRate_Visible() As Boolean
        Get
            ' This is the last charge-basis option flag. Any visibility value other than Hide,
            ' Show or Notspecified returns False, just as the other flags do.
            Select Case (Me.UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis_SessionRate"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region
End Class
