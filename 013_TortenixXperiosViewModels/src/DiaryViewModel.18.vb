' Builds display-ready values, captions and visibility flags for one event-delegate record and its
' joined event and service-type columns, all read from the shared EventDelegate_EventDelegateLK
' object. Each column gets a value property, a _Label property and a _Visible property, and
' Discount also gets a _Formatted one. Value getters return fixed sample data while
' Bootstrapper.IsDesignMode is set; otherwise they read the lookup through ?., so string and Guid?
' values come back as Nothing when it is absent. Caption and visibility getters first ask the
' UserGetLabelDsc and UserCodeCheckVisibility hooks, keyed by a string literal, and fall back to
' XperiosLanguage or ViewMode rules only when the hook does not decide. Nothing is cached, so
' every binding read reruns these steps against the current lookup and ViewMode.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

#Region "Event Delegate"

    ''' <summary>
    ''' Decides whether the change-request date is shown. The user hook wins when it answers Hide or
    ''' Show. When the hook leaves the field Notspecified, the field is hidden only in View mode
    ''' with no date; in any other ViewMode it stays visible even when empty.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible() As Boolean
        Get
            ' The hook is keyed by this string literal, not by the property itself, so renaming
            ' the property means changing the literal too or any per-user rule stops matching.
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only branch where the record's own content matters; Hide and
                ' Show ignore both the value and ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' HasValue is the whole emptiness test, so any date that is present,
                        ' however early, keeps the field visible in View mode.
                        If EventDelegate_ChangeRequestDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum member other than the three handled above hides the field. A new
                ' CheckVisibilityEnum option would therefore hide every field in this region until
                ' a case for it is added.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Change Request Info (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo() As String
        Get
            ' The design-time placeholder names the column, so a designer shows recognisable text
            ' without a loaded record; it is non-empty, so the View-mode test below keeps the
            ' field visible.
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"

            ' ?. yields Nothing when no event-delegate lookup is loaded, and the caller receives
            ' Nothing rather than an empty string.
            Return EventDelegate_EventDelegateLK?.ChangeRequestInfo

        End Get
    End Property
    ''' <summary>
    ''' The caption comes from the user hook when it supplies one, otherwise from the language table
    ''' by key.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label As String
        Get
            ' The caption starts empty and is handed to UserGetLabelDsc. When the hook returns
            ' True, whatever labelDsc then holds is returned unchanged, with no language lookup.
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_ChangeRequestInfo", labelDsc) = False Then
                ' The fallback caption is looked up under the key ChangeRequestInfo, with the
                ' English text passed alongside.
                labelDsc = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' This follows the same Hide/Show/Notspecified rule as the date above, with emptiness judged
    ''' on the text.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' VB's = treats Nothing and "" as equal, so both a missing lookup and a
                        ' blank value hide the field in View mode. Text made only of spaces is not
                        ' equal to "" and is still shown.
                        If EventDelegate_ChangeRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Lead Delegate Qty (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeadDelegateQty")>
    Public ReadOnly Property EventDelegate_LeadDelegateQty() As Integer
        Get
            ' The design-time sample is 1 rather than 0, so the zero test in
            ' EventDelegate_LeadDelegateQty_Visible keeps the field shown in View mode while
            ' designing.
            If Bootstrapper.IsDesignMode Then Return 1

            ' ?. produces an Integer? here, which is narrowed to the Integer return type on the
            ' way out.
            Return EventDelegate_EventDelegateLK?.LeadDelegateQty

        End Get
    End Property
    ''' <summary>
    ''' The caption key LeadDelegateQty differs from the hook key EventDelegate_LeadDelegateQty; the
    ''' hook uses the prefixed name and the language table uses the bare column name.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeadDelegateQty_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_LeadDelegateQty", labelDsc) = False Then
                ' The English fallback adds spaces to the column name, for example LeadDelegateQty
                ' becomes Lead Delegate Qty.
                labelDsc = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Zero stands for empty in the View-mode rule for this count.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeadDelegateQty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeadDelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' A recorded quantity of 0 is hidden in View mode just as a blank string
                        ' would be. Any non-zero value, negative included, is shown.
                        If EventDelegate_LeadDelegateQty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Delegate Qty (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateQty")>
    Public ReadOnly Property EventDelegate_DelegateQty() As Integer
        Get
            ' This is the same design-time sample as the other quantity fields, so all of them
            ' appear during design.
            If Bootstrapper.IsDesignMode Then Return 1

            ' This reads DelegateQty from the same lookup object as the lead quantity, so both
            ' reflect one record at the moment of the read.
            Return EventDelegate_EventDelegateLK?.DelegateQty

        End Get
    End Property
    ''' <summary>
    ''' The caption follows the prefixed-hook-key and bare-language-key pattern used by every label
    ''' in this region.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateQty_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateQty", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the overall delegate count applies the zero-means-empty rule in View mode
    ''' only.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateQty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' For example, a record with DelegateQty 0 viewed in View mode returns
                        ' False here, while the same record in any other ViewMode returns True
                        ' further down.
                        If EventDelegate_DelegateQty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Delegate Type 1 Qty (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType1Qty")>
    Public ReadOnly Property EventDelegate_DelegateType1Qty() As Integer
        Get
            ' The design-time sample for the type 1 count is 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Each of the four per-type counts is read separately from the lookup. Nothing here
            ' checks that they add up to DelegateQty.
            Return EventDelegate_EventDelegateLK?.DelegateType1Qty

        End Get
    End Property
    Public ReadOnly Property EventDelegate_DelegateType1Qty_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType1Qty", labelDsc) = False Then
                ' The fallback caption is Delegate Type 1 Qty. The hook can replace it with a
                ' site-specific name for the type.
                labelDsc = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The four per-type visibility getters differ only in key and source property; changing the
    ''' rule means editing all four.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType1Qty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType1Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' The type 1 count is hidden in View mode only when it equals 0.
                        If EventDelegate_DelegateType1Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Delegate Type 2 Qty (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType2Qty")>
    Public ReadOnly Property EventDelegate_DelegateType2Qty() As Integer
        Get
            ' The design-time sample for the type 2 count is 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' This value passes through the same Integer? narrowing as the other counts.
            Return EventDelegate_EventDelegateLK?.DelegateType2Qty

        End Get
    End Property
    Public ReadOnly Property EventDelegate_DelegateType2Qty_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType2Qty", labelDsc) = False Then
                ' The type 2 caption falls back to Delegate Type 2 Qty under the key
                ' DelegateType2Qty.
                labelDsc = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, the type 2 count appears in every mode except View with a zero value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType2Qty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType2Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' A zero type 2 count hides only this field; the other counts are tested
                        ' independently.
                        If EventDelegate_DelegateType2Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Delegate Type 3 Qty (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType3Qty")>
    Public ReadOnly Property EventDelegate_DelegateType3Qty() As Integer
        Get
            ' The design-time sample for the type 3 count is 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' This reads DelegateType3Qty from the shared lookup.
            Return EventDelegate_EventDelegateLK?.DelegateType3Qty

        End Get
    End Property
    Public ReadOnly Property EventDelegate_DelegateType3Qty_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType3Qty", labelDsc) = False Then
                ' The type 3 caption falls back to Delegate Type 3 Qty.
                labelDsc = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The type 3 count follows the same visibility rule as the other counts.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType3Qty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType3Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' Zero hides the type 3 count in View mode.
                        If EventDelegate_DelegateType3Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Delegate Type 4 Qty (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "DelegateType4Qty")>
    Public ReadOnly Property EventDelegate_DelegateType4Qty() As Integer
        Get
            ' The design-time sample for the type 4 count is 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' This reads DelegateType4Qty from the shared lookup.
            Return EventDelegate_EventDelegateLK?.DelegateType4Qty

        End Get
    End Property
    Public ReadOnly Property EventDelegate_DelegateType4Qty_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType4Qty", labelDsc) = False Then
                ' The type 4 caption falls back to Delegate Type 4 Qty.
                labelDsc = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The type 4 count follows the same visibility rule as the other counts.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DelegateType4Qty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType4Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' Zero hides the type 4 count in View mode.
                        If EventDelegate_DelegateType4Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Remission (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "Remission")>
    Public ReadOnly Property EventDelegate_Remission() As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned. Because the property is Guid?,
            ' HasValue is True for it, so the field stays visible in View mode while designing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The result is Nothing both when the lookup is absent and when the column has no
            ' value, and callers cannot tell the two apart.
            Return EventDelegate_EventDelegateLK?.Remission

        End Get
    End Property
    Public ReadOnly Property EventDelegate_Remission_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_Remission", labelDsc) = False Then
                ' The key and the English fallback text are both Remission.
                labelDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' For this nullable reference, emptiness means no Guid at all, not any particular Guid.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' Only the absence of a value hides the field in View mode; every Guid
                        ' that is present counts as filled.
                        If EventDelegate_Remission.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Subsidy (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "Subsidy")>
    Public ReadOnly Property EventDelegate_Subsidy() As Guid?
        Get
            ' This is the same design-time Guid sample as Remission, which keeps the subsidy field
            ' visible in designers.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The value is nullable like Remission, so a missing lookup and a missing subsidy both
            ' give Nothing.
            Return EventDelegate_EventDelegateLK?.Subsidy

        End Get
    End Property
    Public ReadOnly Property EventDelegate_Subsidy_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_Subsidy", labelDsc) = False Then
                ' The subsidy caption falls back to Subsidy.
                labelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The subsidy field follows the same HasValue-based rule as Remission.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' A Subsidy without a value is hidden only in View mode.
                        If EventDelegate_Subsidy.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Discount Dsc (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property EventDelegate_DiscountDsc() As String
        Get
            ' This returns a placeholder string during design, in the same style as the other text
            ' columns.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"

            ' The attribute declares MaxLength 255, but this getter does not truncate or check the
            ' length of what it returns.
            Return EventDelegate_EventDelegateLK?.DiscountDsc

        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_DiscountDsc", labelDsc) = False Then
                ' The key DiscountDsc falls back to the text Discount, the same text
                ' EventDelegate_Discount_Label uses. The description and the amount therefore
                ' share one caption unless the language table or the hook tells them apart.
                labelDsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The discount description follows the string emptiness rule, independent of whether the
    ''' discount amount itself is zero.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' A description that is Nothing or "" hides the field in View mode even
                        ' when a non-zero discount amount is shown next to it.
                        If EventDelegate_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Discount (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "Discount")>
    Public ReadOnly Property EventDelegate_Discount() As Decimal
        Get
            ' The sample 1 feeds both the View-mode zero test and, during design, the currency
            ' formatting in EventDelegate_Discount_Formatted.
            If Bootstrapper.IsDesignMode Then Return 1

            ' ?. yields a Decimal?, which is narrowed to Decimal on return.
            Return EventDelegate_EventDelegateLK?.Discount

        End Get
    End Property
    ''' <summary>
    ''' This is the text form of the discount for display. The hook may supply it; otherwise
    ''' currency formatting is applied.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Discount_Formatted As String
        Get
            ' The value starts empty and is handed to the hook. A True result returns the hook's
            ' text untouched, with no currency formatting applied.
            Dim value As String = ""
            ' In the default path, for example, a discount of 12.5 formats as $12.50 under the
            ' en-US culture. The symbol, separators and decimals follow the current culture at
            ' read time.
            If Not UserGetFormattedValue("EventDelegate_Discount", value) Then
                'do default formatting
                value = String.Format("{0:c}", EventDelegate_Discount)
            End If

            Return value
        End Get
    End Property
    ''' <summary>
    ''' The caption key Discount is distinct from DiscountDsc even though both default to the same
    ''' English text.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Discount_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_Discount", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends on the numeric amount, not on the formatted text or the description.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' Decimal equality with 0 means 0.00 also counts as empty and is hidden in
                        ' View mode. A negative discount is non-zero and is shown.
                        If EventDelegate_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Narrative (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "Narrative", MaxLength:=255)>
    Public ReadOnly Property EventDelegate_Narrative() As String
        Get
            ' This returns a placeholder string during design.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"

            ' The narrative text comes straight from the lookup with no trimming, so leading or
            ' trailing spaces reach the view as stored.
            Return EventDelegate_EventDelegateLK?.Narrative

        End Get
    End Property
    Public ReadOnly Property EventDelegate_Narrative_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_Narrative", labelDsc) = False Then
                ' The narrative caption falls back to Narrative.
                labelDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The narrative follows the blank-string rule in View mode.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' Nothing or "" hides the narrative in View mode; any other text shows it.
                        If EventDelegate_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate Reason (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "Reason", MaxLength:=10000)>
    Public ReadOnly Property EventDelegate_Reason() As String
        Get
            ' The attribute allows up to 10000 characters for Reason, far more than the 255
            ' allowed for Narrative, but this getter returns the text as is.
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"

            ' The result is Nothing when no lookup is loaded.
            Return EventDelegate_EventDelegateLK?.Reason

        End Get
    End Property
    Public ReadOnly Property EventDelegate_Reason_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_Reason", labelDsc) = False Then
                ' The reason caption falls back to Reason.
                labelDsc = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The reason field follows the blank-string rule in View mode.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Reason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' The comparison is on the full text, so long values cost a full read of
                        ' the lookup each time visibility is evaluated.
                        If EventDelegate_Reason = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Experience (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "Experience", MaxLength:=10000)>
    Public ReadOnly Property EventDelegate_Experience() As String
        Get
            ' This returns a placeholder string during design.
            If Bootstrapper.IsDesignMode Then Return "(Experience Value)"

            ' Experience shares the 10000-character limit declared for Reason and is returned
            ' unchanged.
            Return EventDelegate_EventDelegateLK?.Experience

        End Get
    End Property
    Public ReadOnly Property EventDelegate_Experience_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_Experience", labelDsc) = False Then
                ' The experience caption falls back to Experience.
                labelDsc = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The experience field follows the same blank-string rule as the other long text fields.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Experience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' Blank experience text is hidden in View mode only.
                        If EventDelegate_Experience = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Delegate VATCode (tblEventDelegate)
    ''' </summary>
    <VSEditor("tblEventDelegate", "VATCode")>
    Public ReadOnly Property EventDelegate_VATCode() As Guid
        Get
            ' The return type is a plain Guid, not a Guid?, so there is no HasValue test for this
            ' column anywhere in this region.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' ?. produces a Guid?, which is narrowed to Guid on return.
            Return EventDelegate_EventDelegateLK?.VATCode

        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATCode_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_VATCode", labelDsc) = False Then
                ' Key and fallback text are both VATCode, without the spacing used for other
                ' captions.
                labelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text, count and nullable fields, VATCode has no emptiness test.
    ''' </summary>
    Public ReadOnly Property EventDelegate_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Select Case whose only arm is Case Else means that, without a hook
                    ' decision, the field is shown in every ViewMode, View included, whatever its
                    ' value.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Event Dsc (tblEvent)
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_EventDsc() As String
        Get
            ' EventDsc is listed against tblEvent, yet it is read from the same
            ' EventDelegate_EventDelegateLK object, which therefore carries event columns
            ' alongside delegate ones.
            If Bootstrapper.IsDesignMode Then Return "(EventDsc Value)"

            ' The result is Nothing when the lookup is absent.
            Return EventDelegate_EventDelegateLK?.EventDsc

        End Get
    End Property
    Public ReadOnly Property EventDelegate_EventDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_EventDsc", labelDsc) = False Then
                ' The key EventDsc falls back to the shorter caption Event.
                labelDsc = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The event description is text, so it follows the blank-string rule rather than the
    ''' always-visible rule used for the Guid columns.
    ''' </summary>
    Public ReadOnly Property EventDelegate_EventDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' A blank or missing event description is hidden only in View mode.
                        If EventDelegate_EventDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Service Type (tblEvent)
    ''' </summary>
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventDelegate_ServiceType() As Guid
        Get
            ' This is a non-nullable Guid with the same design-time sample Guid as the other key
            ' columns.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The value is read from the shared lookup and narrowed from Guid? to Guid.
            Return EventDelegate_EventDelegateLK?.ServiceType

        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_ServiceType", labelDsc) = False Then
                ' The fallback caption Service Type is the same English text as the ServiceTypeDsc
                ' caption, although the two use different language keys.
                labelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The ServiceType key column is visible in every ViewMode when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No case compares ViewMode here, so reaching this point always returns True.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Academic Year (tblEvent)
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventDelegate_AcademicYear() As Guid
        Get
            ' The academic year is a plain Guid, sampled like the other key columns during design.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' It is read from the shared lookup, so it reflects the same record as the event
            ' columns.
            Return EventDelegate_EventDelegateLK?.AcademicYear

        End Get
    End Property
    Public ReadOnly Property EventDelegate_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_AcademicYear", labelDsc) = False Then
                ' The academic year caption falls back to Academic Year.
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The academic year follows the always-visible rule unless the hook hides it or returns an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is the same single-arm Select as VATCode, so the View mode with an
                    ' unset year is not treated specially.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Service Type Dsc (tblServiceType)
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_ServiceTypeDsc() As String
        Get
            ' ServiceTypeDsc belongs to tblServiceType, a second joined table that is also exposed
            ' through EventDelegate_EventDelegateLK.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"

            ' The result is Nothing when the lookup is absent.
            Return EventDelegate_EventDelegateLK?.ServiceTypeDsc

        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceTypeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_ServiceTypeDsc", labelDsc) = False Then
                ' The fallback caption is Service Type; only the key ServiceTypeDsc differs from
                ' the ServiceType label.
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The description uses the blank-string rule, unlike the ServiceType key it describes, which
    ''' is always shown.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = fmActionMode.View Then
                        ' A blank description is hidden in View mode even while the ServiceType
                        ' Guid field remains visible.
                        If EventDelegate_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    '''Service Type Category (tblServiceType)
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property EventDelegate_ServiceTypeCategory() As Byte
        Get
            ' The sample 1 fits the Byte return type.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Byte? from ?. is narrowed to Byte on return.
            Return EventDelegate_EventDelegateLK?.ServiceTypeCategory

        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceTypeCategory_Label As String
        Get
            Dim labelDsc As String = ""
            If UserGetLabelDsc("EventDelegate_ServiceTypeCategory", labelDsc) = False Then
                ' The category caption falls back to Service Type Category.
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' The category has no zero test, so a category of 0 is shown in View mode, unlike the Integer
    ''' counts.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is the same single-arm Select as the other always-visible fields, so
                    ' ViewMode never changes the outcome here.
                    Select Case ViewMode

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
