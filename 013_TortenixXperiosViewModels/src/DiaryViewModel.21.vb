' Exposes the columns of the linked group member record as read-only, display-ready properties of
' DiaryViewModel, with one family of properties per column. Each value property reads the
' LKGroupMemberViewModel returned by GroupMemberID_GroupMemberLK and passes one column through;
' when Bootstrapper.IsDesignMode is set it returns a fixed placeholder instead. The _Formatted and
' _Label companions first let UserGetFormattedValue or UserGetLabelDsc fill the text through a
' ByRef argument. They fall back to a built-in format or a language lookup only when that call
' returns False. The _Visible companions ask UserCodeCheckVisibility first and, when it leaves the
' choice open, hide empty values in search view; the properties keep no state of their own, so
' they can be read in any order.
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Decides visibility in three tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, Notspecified falls through to a view-mode rule, and any other enum value
    ''' hides the field. Only in SearchView does the stored amount matter, so a Bursary1Amt of 0
    ''' gives False in SearchView but True in every other view mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Visible As Boolean
        Get
            ' The user-code hook is consulted before the value is read, so an explicit Show or
            ' Hide never touches the linked member record at all.
            Select case UserCodeCheckVisibility("GroupMemberID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Search view hides fields that carry no value, which keeps a search result
                    ' free of empty columns; outside search view the field shows whatever its
                    ' content.
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        if Me.GroupMemberID_Bursary1Amt = 0
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                ' Case Else catches any enum value other than the three listed and treats it as
                ' hidden rather than shown.
                Case Else
                    Return False
            end select
        End Get
    End Property

    ''' <summary>
    ''' Passes Bursary2Amt through from the linked group member. The property returns Decimal, so in
    ''' Visual Basic Return Nothing yields 0, not a null. A missing linked member and a stored
    ''' amount of 0 therefore look the same to callers and to the _Visible check. The design-mode
    ''' value 1 is non-zero, so the designer shows the field even under the search-view rule.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property GroupMemberID_Bursary2Amt As Decimal
        Get
            if Bootstrapper.IsDesignMode
                return 1
            else
                ' The lookup property is read once into a local, so the null test and the member
                ' access both work on the same instance.
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Bursary2Amt
            end if
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue gets the first chance to fill formattedValue through its ByRef
    ''' argument; only when it returns False is the amount formatted with the standard currency
    ''' specifier. String.Format without a provider uses the thread's current culture, so 1250.5
    ''' shows as £1,250.50 under en-GB and $1,250.50 under en-US. With no linked member, the 0 from
    ''' the value property still renders as a currency zero, never as blank.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Formatted As String
        Get
            'Value returned in the most appropiate datatype format
            Dim formattedValue as String = ""
            If Not Me.UserGetFormattedValue("GroupMemberID_Bursary2Amt", formattedValue) Then
                formattedValue = string.format("{0:c}", Me.GroupMemberID_Bursary2Amt) 
            End If
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that call returns True. Otherwise the language
    ''' lookup is called with the column key Bursary2Amt and the readable default text. Changing the
    ''' key string here changes which entry the lookup is asked for.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Bursary2Amt",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Uses the same three-tier rule as the other _Visible properties and tests emptiness as = 0.
    ''' Because the value property yields 0 when GroupMemberID_GroupMemberLK is Nothing, a search
    ''' view hides the field both for a zero bursary and when no member is linked.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        if Me.GroupMemberID_Bursary2Amt = 0
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Returns a nullable Guid, so a missing linked member and an unset Remission both come back as
    ''' Nothing. In design mode a Guid parsed from a fixed literal is returned. It has a value, so
    ''' design-time search-view visibility treats the field as present.
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property GroupMemberID_Remission As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Remission
            end if
        End Get
    End Property
    ''' <summary>
    ''' Only a label and a visibility flag accompany this Guid column; the raw Guid is what a
    ''' binding receives from the value property.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Remission",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Guid? is tested with Is Nothing, a plain null test: any Guid value at all counts as present,
    ''' and only Nothing hides the field in search view.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        if Me.GroupMemberID_Remission Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Passes the discount description through from the linked member; the attribute records the
    ''' table, the column and a MaxLength of 255. A missing linked member gives Nothing, while
    ''' design mode returns a bracketed placeholder that names the column.
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_DiscountDsc As String
        Get
            if Bootstrapper.IsDesignMode
                return "(DiscountDsc Value)"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.DiscountDsc
            end if
        End Get
    End Property
    ''' <summary>
    ''' The fallback text Discount differs from the key DiscountDsc, so the description column and
    ''' the Discount amount column below can share the same default caption.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_DiscountDsc",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Follows the three-tier rule, but the search-view test on this String column is an equality
    ''' check against the empty string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' In Visual Basic, = "" is true for Nothing as well as for an empty
                        ' string. In search view this hides the description both when it is blank
                        ' and when no linked member exists, while a value of a single space still
                        ' counts as present and stays visible.
                        if Me.GroupMemberID_DiscountDsc = ""
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property

    ''' <summary>
    ''' The amount comes back unchanged from the linked member; no rounding or sign handling happens
    ''' here, so a stored 12.5 reaches the UI as 12.5. Like Bursary2Amt, it returns 0 when nothing
    ''' is linked and 1 in design mode.
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property GroupMemberID_Discount As Decimal
        Get
            if Bootstrapper.IsDesignMode
                return 1
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Discount
            end if
        End Get
    End Property
    ''' <summary>
    ''' The override hook runs first. The fallback {0:c} rounds to the culture's currency decimals,
    ''' so a stored 12.345 becomes $12.35 under en-US, while the value property still returns the
    ''' unrounded 12.345.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Formatted As String
        Get
            'Value returned in the most appropiate datatype format
            Dim formattedValue as String = ""
            If Not Me.UserGetFormattedValue("GroupMemberID_Discount", formattedValue) Then
                formattedValue = string.format("{0:c}", Me.GroupMemberID_Discount) 
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Discount_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Discount",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Follows the three-tier visibility rule, with the amount as the search-view emptiness test.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' = 0 on a Decimal is an exact comparison, so 0.00 hides in search view
                        ' but 0.001 stays visible even though the currency format would display it
                        ' as zero.
                        if Me.GroupMemberID_Discount = 0
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Passes the narrative text through with a recorded MaxLength of 255; it returns Nothing when
    ''' no member is linked and a bracketed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Narrative As String
        Get
            if Bootstrapper.IsDesignMode
                return "(Narrative Value)"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Narrative
            end if
        End Get
    End Property
    ''' <summary>
    ''' Key and default text are the same word here; the user hook can still replace the caption
    ''' entirely.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Narrative",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the three-tier rule; in search view the string test decides.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' As with DiscountDsc, comparing to "" treats Nothing and an empty string
                        ' alike, so an unlinked diary entry hides this field in search view.
                        if Me.GroupMemberID_Narrative = ""
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Passes the experience text through. The attribute records a MaxLength of 4000, larger than
    ''' the 255 recorded for DiscountDsc and Narrative.
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Experience As String
        Get
            if Bootstrapper.IsDesignMode
                return "(Experience Value)"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Experience
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label resolution: the UserGetLabelDsc override first, then the language lookup keyed by
    ''' Experience.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Experience",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the three-tier rule, with a string emptiness test in search view.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' A long text made only of whitespace is not equal to "", so it keeps the
                        ' field visible in search view.
                        if Me.GroupMemberID_Experience = ""
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Passes the reason text through with a recorded MaxLength of 4000. Nothing means either no
    ''' linked member or no stored reason; the two cases cannot be told apart here.
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Reason As String
        Get
            if Bootstrapper.IsDesignMode
                return "(Reason Value)"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Reason
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for Reason, resolved through the same override-then-lookup sequence.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Reason_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Reason",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Reason follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Reason_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' Nothing and "" both compare equal to "", so both hide the field in
                        ' search view.
                        if Me.GroupMemberID_Reason = ""
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Returns a nullable Date from the linked member. The design-mode branch returns a String
    ''' literal from a Date? property, which Visual Basic converts implicitly through its
    ''' string-to-date conversion when the property runs.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent As Date?
        Get
            if Bootstrapper.IsDesignMode
                return "01-Jan-2000"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.InviteAuditionSent
            end if
        End Get
    End Property
    ''' <summary>
    ''' Unlike the currency columns, the date format is given CurrentUICulture explicitly, so month
    ''' abbreviations follow the UI language rather than the formatting culture. The pattern
    ''' dd-MMM-yy gives a two-digit day, the abbreviated month and the last two digits of the year.
    ''' When the date has no value the result stays the empty string, so a missing linked member
    ''' shows blank rather than a default date.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue ("GroupMemberID_InviteAuditionSent",FormattedValue) then
                ' HasValue is read through the property, which fetches the linked member again,
                ' and the value is fetched once more for String.Format, so each fallback call
                ' performs two lookups.
                if GroupMemberID_InviteAuditionSent.HasValue then
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",GroupMemberID_InviteAuditionSent)
                End if
            End If
            Return FormattedValue

        End Get
    End Property
    ''' <summary>
    ''' Label for InviteAuditionSent; the default text splits the key into words.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_InviteAuditionSent",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the invite date follows the three-tier rule, with a null test in search view.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' Only a missing date hides the field in search view; every real date,
                        ' however early, counts as present.
                        if Me.GroupMemberID_InviteAuditionSent Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from the linked member. Design mode returns a parsed fixed Guid so the value
    ''' is non-null at design time.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.InviteAuditionApplicant
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for InviteAuditionApplicant, resolved by the override first and the language lookup
    ''' second.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_InviteAuditionApplicant",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the applicant link follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' The Is Nothing test means any Guid counts as present; only an absent
                        ' link or an absent member hides it in search view.
                        if Me.GroupMemberID_InviteAuditionApplicant Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Nullable approval date from the linked member; design mode returns the same converted
    ''' literal as the other date columns.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate As Date?
        Get
            if Bootstrapper.IsDesignMode
                return "01-Jan-2000"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.AuditionApprovedDate
            end if
        End Get
    End Property
    ''' <summary>
    ''' Formats with the same dd-MMM-yy pattern under CurrentUICulture. Because only two year digits
    ''' are kept, dates a century apart with the same day and month render identically, e.g. years
    ''' ending in 99 in both centuries.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue ("GroupMemberID_AuditionApprovedDate",FormattedValue) then
                if GroupMemberID_AuditionApprovedDate.HasValue then
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",GroupMemberID_AuditionApprovedDate)
                End if
            End If
            Return FormattedValue

        End Get
    End Property
    ''' <summary>
    ''' Label for AuditionApprovedDate.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_AuditionApprovedDate",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the approval date follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' In search view an unapproved member, whose date is Nothing, has this
                        ' field hidden.
                        if Me.GroupMemberID_AuditionApprovedDate Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Passes the tag text through with a recorded MaxLength of 4000. The text is returned as
    ''' stored; no splitting into separate tags happens here.
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get
            if Bootstrapper.IsDesignMode
                return "(Tags Value)"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Tags
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for Tags; key and default text coincide.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Tags_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Tags",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Tags follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Tags_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' An empty tag string or no linked member hides Tags in search view, since
                        ' = "" matches both.
                        if Me.GroupMemberID_Tags = ""
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid for the academic year link, passed through unchanged. Design mode gives a
    ''' parsed fixed Guid.
    ''' </summary>
    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property GroupMemberID_AcademicYear As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.AcademicYear
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for AcademicYear, with the default text Academic Year.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AcademicYear_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_AcademicYear",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the academic year follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AcademicYear_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' A null test on the Guid: any set link shows in search view.
                        if Me.GroupMemberID_AcademicYear Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Nullable offer date from the linked member; Nothing when no member is linked or no offer is
    ''' recorded.
    ''' </summary>
    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property GroupMemberID_OfferDate As Date?
        Get
            if Bootstrapper.IsDesignMode
                return "01-Jan-2000"
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.OfferDate
            end if
        End Get
    End Property
    ''' <summary>
    ''' Uses the override hook first and then dd-MMM-yy under CurrentUICulture. A day below 10 keeps
    ''' its leading zero, so the fifth of March renders as 05-Mar followed by two year digits;
    ''' without a date the result is the empty string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue ("GroupMemberID_OfferDate",FormattedValue) then
                if GroupMemberID_OfferDate.HasValue then
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",GroupMemberID_OfferDate)
                End if
            End If
            Return FormattedValue

        End Get
    End Property
    ''' <summary>
    ''' Label for OfferDate.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_OfferDate",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the offer date follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' Search view hides the offer date only when it is Nothing.
                        if Me.GroupMemberID_OfferDate Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' First of four independent term invoice-line links, each a nullable Guid read separately, so
    ''' a member may have Term1 set while Term3 is Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Term1InvoiceLineID
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for Term1InvoiceLineID; the default text spaces out the term number.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Term1InvoiceLineID",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 1 link follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' In search view the term 1 field hides only when its link is Nothing.
                        if Me.GroupMemberID_Term1InvoiceLineID Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Term 2 invoice-line link, read the same way as term 1 but from its own column.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Term2InvoiceLineID
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for Term2InvoiceLineID.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Term2InvoiceLineID",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 2 link follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' In search view a term 2 link shows whenever it holds any Guid.
                        if Me.GroupMemberID_Term2InvoiceLineID Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Term 3 invoice-line link, a nullable Guid from its own column of the linked member.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Term3InvoiceLineID
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for Term3InvoiceLineID.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Term3InvoiceLineID",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 3 link follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' Is Nothing decides search-view visibility for term 3.
                        if Me.GroupMemberID_Term3InvoiceLineID Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
    ''' <summary>
    ''' Term 4 invoice-line link, the last of the four independent term columns.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID As Guid?
        Get
            if Bootstrapper.IsDesignMode
                return Guid.Parse("00000000-0000-0000-0000-000000000000")
            else
                Dim Item As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
                If Item Is Nothing Then Return Nothing
                Return Item.Term4InvoiceLineID
            end if
        End Get
    End Property
    ''' <summary>
    ''' Label for Term4InvoiceLineID.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Label As String
        Get
            'Label is to display the column display description
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Term4InvoiceLineID",strLabel)
                strLabel = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 4 link follows the three-tier rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("GroupMemberID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return false
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DefaultViewModeEnum.SearchView
                        ' In search view the term 4 field hides only when its link is Nothing.
                        if Me.GroupMemberID_Term4InvoiceLineID Is Nothing
                            Return False
                        else
                            Return true
                        end if
                    else
                        Return True
                    end if
                Case Else
                    Return False
            end select
        End Get
    End Property
End Class
