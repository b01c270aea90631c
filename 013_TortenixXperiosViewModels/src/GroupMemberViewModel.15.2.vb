' Exposes read-only display properties for a group member's "progressed from" record, each pulling
' one value from ProgressedFrom_GroupMemberLK and returning a fixed sample value when
' Bootstrapper.IsDesignMode is True. Most values come with companion properties: _Formatted gives
' display text, _Label gives caption text, and _Visible gives a show or hide flag, and each names
' its base property through NameOf so the user-code hooks receive the same key. Each companion
' asks its hook first (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and uses
' built-in logic only when the hook declines. Reading any of them is free of side effects in the
' code shown here.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel


#Region "Progressed From Bursary 1 "

    ''' <summary>
    ''' Visibility is decided in two stages: a user-code override first, then a rule based on the
    ''' current ViewMode and on whether ProgressedFrom_VATValue is zero.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            Dim uResult As Boolean
            ' Hide and Show from the user-code check end the decision at once; the ViewMode rule
            ' below never runs for them.
            Select Case Me.UserCodeCheckVisibility(NameOf(ProgressedFrom_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified has an empty branch on purpose, so control drops to the ViewMode
                ' rule; any other enum value drops through the same way.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            ' In Search mode the field is shown whatever its value, so it stays visible even when
            ' the value is zero or absent.
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' Outside Search mode a zero value hides the field: a VAT value of 0 gives
                    ' False, while 12.5 gives True.
                    If Me.ProgressedFrom_VATValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property


















    ''' <summary>
    ''' Remission Amount 
    ''' </summary>
    <VSEditor("tblGroupMember", "RemissionAmt")>
    Public ReadOnly Property ProgressedFrom_RemissionAmt As Decimal
        Get
            ' The designer gets 1 rather than 0, so the amount has a value and the _Visible rule
            ' shows it in preview.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' When the lookup is Nothing, the null-conditional yields Nothing and If
                ' substitutes 0D, so a missing lookup and a real zero amount look the same to the
                ' formatter and the visibility rule.
                Return If(Me.ProgressedFrom_GroupMemberLK?.RemissionAmt, 0D)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Display text for the remission amount, with the user hook taking priority over the default
    ''' currency formatting.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted As String
        Get
            Dim uResult As String = ""
            ' When the hook returns True, the text it placed in uResult is returned unchanged;
            ' only a False result falls back to the format below.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_RemissionAmt), uResult) Then
                ' The "c" specifier formats using the current culture's currency rules, so under
                ' en-US an amount of 1234.5 becomes "$1,234.50"; a missing lookup shows the
                ' currency form of zero.
                uResult = String.Format("{0:c}", Me.ProgressedFrom_RemissionAmt)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_RemissionAmt_Label As String
        Get
            Dim uResult As String = ""
            ' A caption from UserGetLabelDsc wins; otherwise the language lookup is called with
            ' the field key "RemissionAmt" and the text "Remission Amt".
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_RemissionAmt), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Follows the same two-stage rule as the VAT value: the user-code override first, then Search
    ''' mode shows the field, and otherwise a zero amount hides it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' Because the value property returns 0 when the lookup is missing, a member
                    ' with no progressed-from record has this field hidden outside Search mode.
                    If Me.ProgressedFrom_RemissionAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Subsidy
    ''' </summary>
    <VSEditor("tblGroupMember", "Subsidy")>
    Public ReadOnly Property ProgressedFrom_Subsidy As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned, so HasValue is True and the designer
            ' shows the field.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing either when the lookup is missing or when its Subsidy is
                ' itself Nothing; the null-conditional covers the first case without throwing.
                Return Me.ProgressedFrom_GroupMemberLK?.Subsidy
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Subsidy_Label As String
        Get
            Dim uResult As String = ""
            ' The caption key and the fallback text are both "Subsidy"; the language lookup runs
            ' only when the user hook supplies no caption.
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Subsidy), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Uses the same override-then-ViewMode sequence as the other visibility properties, but
    ''' because the value is a nullable Guid the test is for presence rather than zero.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Subsidy_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Subsidy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' Any Guid that is present counts as set and shows the field outside Search
                    ' mode; only Nothing hides it.
                    If Not Me.ProgressedFrom_Subsidy.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Subsidy Amount
    ''' </summary>
    <VSEditor("tblGroupMember", "SubsidyAmt")>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt As Decimal
        Get
            ' A design-time value of 1 keeps the subsidy amount visible in the designer's preview.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A missing lookup collapses to 0D, which the visibility rule below then treats
                ' like a zero subsidy amount.
                Return If(Me.ProgressedFrom_GroupMemberLK?.SubsidyAmt, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_SubsidyAmt), uResult) Then
                ' Currency formatting depends on the culture: under en-US, 250 gives "$250.00";
                ' other cultures change the symbol and the separators.
                uResult = String.Format("{0:c}", Me.ProgressedFrom_SubsidyAmt)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_SubsidyAmt), uResult) Then
                ' The language key "SubsidyAmt" is passed together with the readable fallback
                ' "Subsidy Amt".
                uResult = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_SubsidyAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' Example: a subsidy amount of 0 in an edit view returns False, and 75 returns
                    ' True; in Search mode both return True.
                    If Me.ProgressedFrom_SubsidyAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property








    ''' <summary>
    ''' Multi Discount Type
    ''' </summary>
    <VSEditor("tblGroupMember", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType As String
        Get
            ' The placeholder text is non-empty, so in design mode the visibility check treats the
            ' type as set.
            If Bootstrapper.IsDesignMode = True Then
                Return "(MultiDiscountType Value)"
            Else
                ' Without a lookup this returns Nothing, not an empty string; the comparisons
                ' downstream still treat it as empty.
                Return Me.ProgressedFrom_GroupMemberLK?.MultiDiscountType
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Formatted As String
        Get
            Dim uResult As String = ""
            ' The built-in mapping runs only when the user hook declines; any code the Select does
            ' not list, including Nothing, leaves uResult as the empty string it started with.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_MultiDiscountType), uResult) Then
                Select Case Me.ProgressedFrom_MultiDiscountType
                    Case "N"
                        uResult = ""
                    Case "D"
                        uResult = ""
                End Select
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_MultiDiscountType), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Visible As Boolean
        Get
            Dim uResult As Boolean
            ' The user-code override is consulted under the same NameOf key that the formatted and
            ' label properties use, so one hook entry covers all three.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_MultiDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' In Visual Basic the = operator treats Nothing and "" as equal, so a missing
                    ' lookup hides the field here without a separate null check.
                    If Me.ProgressedFrom_MultiDiscountType = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Multi Discount Value
    ''' </summary>
    <VSEditor("tblGroupMember", "MultiDiscountValue")>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue As Single
        Get
            ' This value is a Single rather than a Decimal; the designer sample of 1 is widened
            ' from an Integer literal.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The 0F fallback gives a Single zero when the lookup is missing, which matches
                ' the property's type.
                Return If(Me.ProgressedFrom_GroupMemberLK?.MultiDiscountValue, 0F)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_MultiDiscountValue), uResult) Then
                ' The "{0}" pattern applies no currency or percent formatting, only the culture's
                ' decimal separator: under en-US, 2.5 becomes "2.5".
                uResult = String.Format("{0}", Me.ProgressedFrom_MultiDiscountValue)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_MultiDiscountValue), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_MultiDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' The comparison against 0 is exact on a Single, so only a stored value of
                    ' exactly zero hides the field; a tiny value such as 0.0001 still shows it.
                    If Me.ProgressedFrom_MultiDiscountValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Multi Discount
    ''' </summary>
    <VSEditor("tblGroupMember", "MultiDiscount")>
    Public ReadOnly Property ProgressedFrom_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The Decimal discount amount falls back to 0D when there is no lookup, in the
                ' same way as the remission and subsidy amounts.
                Return If(Me.ProgressedFrom_GroupMemberLK?.MultiDiscount, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscount_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_MultiDiscount), uResult) Then
                ' Formatted as currency because the property holds a monetary Decimal, unlike
                ' MultiDiscountValue above, which uses the plain "{0}" pattern.
                uResult = String.Format("{0:c}", Me.ProgressedFrom_MultiDiscount)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscount_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_MultiDiscount), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscount_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_MultiDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' Example outside Search mode: a multi discount of 0 hides the row and 15.75
                    ' shows it, unless the user-code check has already returned Hide or Show.
                    If Me.ProgressedFrom_MultiDiscount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Sibling Type
    ''' </summary>
    <VSEditor("tblGroupMember", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType As String
        Get
            ' As with the multi discount type, a non-empty placeholder is returned in design mode
            ' so the field appears in preview.
            If Bootstrapper.IsDesignMode = True Then
                Return "(SiblingDiscountType Value)"
            Else
                ' The value is passed through exactly as the lookup holds it; any code the lookup
                ' returns is displayed as stored.
                Return Me.ProgressedFrom_GroupMemberLK?.SiblingDiscountType
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As String
        Get
            Dim uResult As String = ""
            ' A caption from the user hook takes priority over the language lookup keyed by
            ' "SiblingDiscountType".
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_SiblingDiscountType), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' As with the multi discount type, Nothing from a missing lookup compares
                    ' equal to "" and hides the field outside Search mode.
                    If Me.ProgressedFrom_SiblingDiscountType = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Sibling Discount Value
    ''' </summary>
    <VSEditor("tblGroupMember", "SiblingDiscountValue")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Falls back to a Single zero, so a member without a lookup has this value hidden
                ' outside Search mode.
                Return If(Me.ProgressedFrom_GroupMemberLK?.SiblingDiscountValue, 0F)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_SiblingDiscountValue), uResult) Then
                ' Shown as a plain number with no currency symbol, like the multi discount value;
                ' a stored 10 becomes "10".
                uResult = String.Format("{0}", Me.ProgressedFrom_SiblingDiscountValue)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_SiblingDiscountValue), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_SiblingDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' The exact zero test applies here as well: only 0 hides the field, and any
                    ' non-zero Single, including a negative one, shows it.
                    If Me.ProgressedFrom_SiblingDiscountValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Sibling Discount
    ''' </summary>
    <VSEditor("tblGroupMember", "SiblingDiscount")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Returns the Decimal sibling discount amount, or 0D when the lookup is Nothing.
                Return If(Me.ProgressedFrom_GroupMemberLK?.SiblingDiscount, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_SiblingDiscount), uResult) Then
                ' Currency formatting here follows the current culture: under en-US, 40 becomes
                ' "$40.00".
                uResult = String.Format("{0:c}", Me.ProgressedFrom_SiblingDiscount)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_SiblingDiscount), uResult) Then
                ' The key "SiblingDiscount" and the fallback "Sibling Discount" follow the same
                ' pattern as the other label properties in this region.
                uResult = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' A zero amount hides the field outside Search mode; a design-time value of 1
                    ' always leaves it visible in the designer.
                    If Me.ProgressedFrom_SiblingDiscount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property




#End Region

End Class
