Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "Progressed From Bursary 1 "

    ''' <summary>
    ''' Every _Visible property in this region follows the same order. The user setting comes first.
    ''' In Search mode the field is always shown. Otherwise it is shown only when its value is
    ''' non-empty or nonzero.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATValue_Visible As Boolean
        Get
            Dim uResult As Boolean
            ' The user's visibility setting is checked first. An explicit Hide or Show ends the
            ' decision there, so it overrides both Search mode and the empty-value test.
            Select Case Me.UserCodeCheckVisibility(NameOf(ProgressedFrom_VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified has no body, so it falls through to the view-mode rule below. Any
                ' other enum value falls through the same way, because there is no Case Else.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            End Select
            Select Case Me.ViewMode
                ' In Search mode the field shows whatever its value, including when no membership
                ' is linked.
                Case TortenixCoreEnums.ViewModeEnum.Search
                    Return True
                Case Else
                    ' A missing progressed-from membership and a real value of 0 both read as 0
                    ' here, so outside Search both hide the field.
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
    ''' BURSARY1
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
        Get
            ' In the designer this returns a fixed non-null Guid, so HasValue is True and
            ' ProgressedFrom_Bursary1_Visible shows the field outside Search mode.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional gives Nothing when ProgressedFrom_GroupMemberLK is Nothing,
                ' so HasValue is False and the field is hidden outside Search.
                Return Me.ProgressedFrom_GroupMemberLK?.Bursary1
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim uResult As String = ""
            ' NameOf makes the property name the key for the user's label. Renaming the property
            ' changes the key, and existing label settings would no longer match.
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Bursary1), uResult) Then
                ' This language string is used only when UserGetLabelDsc returns False.
                uResult = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get
            Dim uResult As Boolean
            ' The same NameOf key is used for visibility settings, so renaming the property also
            ' detaches any saved Hide or Show.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Bursary1))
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
                    ' Outside Search the field is hidden when no Bursary1 Guid is present.
                    If Not Me.ProgressedFrom_Bursary1.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' BURSARY2
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
        Get
            ' The designer returns a fixed non-null Guid so the field is visible outside Search
            ' mode.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This gives Nothing when no membership is linked, which hides the field outside
                ' Search.
                Return Me.ProgressedFrom_GroupMemberLK?.Bursary2
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Bursary2), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get
            Dim uResult As Boolean
            ' Same rule order as ProgressedFrom_VATValue_Visible. An explicit user Hide or Show
            ' wins, and Notspecified falls through.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Bursary2))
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
                    ' Outside Search the field is hidden when no Bursary2 Guid is present.
                    If Not Me.ProgressedFrom_Bursary2.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' BURSARY1 AMT
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The designer value is 1 rather than 0, so ProgressedFrom_Bursary1Amt_Visible
                ' does not hide the field and the formatted text has something to show.
                Return 1
            Else
                ' If(..., 0D) turns a missing linked membership into 0. The _Visible check then
                ' treats that as nothing to show, the same as a stored 0.
                Return If(Me.ProgressedFrom_GroupMemberLK?.Bursary1Amt, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim uResult As String = ""
            ' When UserGetFormattedValue returns True, the default format below is skipped and
            ' uResult is returned as that call left it. The NameOf key follows the property name,
            ' as with labels.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_Bursary1Amt), uResult) Then
                ' The "c" specifier uses the current culture's currency format. For example, 12.5
                ' under en-GB gives "£12.50".
                uResult = String.Format("{0:c}", Me.ProgressedFrom_Bursary1Amt)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Bursary1Amt), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Bursary1Amt))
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
                    If Me.ProgressedFrom_Bursary1Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' BURSARY2 AMT
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A missing linked membership becomes 0, which hides the field outside Search.
                Return If(Me.ProgressedFrom_GroupMemberLK?.Bursary2Amt, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim uResult As String = ""
            ' A user format takes precedence. Otherwise "c" gives the current culture's currency,
            ' for example 12.5 gives "£12.50" under en-GB.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_Bursary2Amt), uResult) Then
                uResult = String.Format("{0:c}", Me.ProgressedFrom_Bursary2Amt)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Bursary2Amt), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Bursary2Amt))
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
                    ' A stored 0 and a missing linked membership are indistinguishable here. Both
                    ' hide the field outside Search.
                    If Me.ProgressedFrom_Bursary2Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property


    ''' <summary>
    ''' Remission
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property ProgressedFrom_Remission As Guid?
        Get
            ' The designer returns a non-null Guid so HasValue is True and the field shows.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when no membership is linked.
                Return Me.ProgressedFrom_GroupMemberLK?.Remission
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Remission_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Remission), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Remission))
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
                    ' Outside Search the field is hidden when no Remission Guid is present.
                    If Not Me.ProgressedFrom_Remission.HasValue Then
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
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A missing linked membership becomes 0, which hides the field outside Search.
                Return If(Me.ProgressedFrom_GroupMemberLK?.RemissionAmt, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted As String
        Get
            Dim uResult As String = ""
            ' A user format takes precedence over the currency default.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_RemissionAmt), uResult) Then
                uResult = String.Format("{0:c}", Me.ProgressedFrom_RemissionAmt)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_RemissionAmt_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_RemissionAmt), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return uResult
        End Get
    End Property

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
                    ' A stored 0 and a missing link both hide the remission amount outside Search.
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
            ' The designer returns a non-null Guid so the field shows.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when no membership is linked.
                Return Me.ProgressedFrom_GroupMemberLK?.Subsidy
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Subsidy_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Subsidy), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return uResult
        End Get
    End Property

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
                    ' Outside Search the field is hidden when no Subsidy Guid is present.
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
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A missing linked membership becomes 0, which hides the field outside Search.
                Return If(Me.ProgressedFrom_GroupMemberLK?.SubsidyAmt, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
        Get
            Dim uResult As String = ""
            ' A user format takes precedence over the currency default.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_SubsidyAmt), uResult) Then
                uResult = String.Format("{0:c}", Me.ProgressedFrom_SubsidyAmt)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_SubsidyAmt), uResult) Then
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
                    ' A stored 0 and a missing link both hide the subsidy amount outside Search.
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
    ''' DiscDsc
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The designer placeholder is non-empty so that the "" test in
                ' ProgressedFrom_DiscountDsc_Visible shows the field.
                Return "(DiscountDsc Value)"
            Else
                ' This returns Nothing, not "", when no membership is linked.
                ' ProgressedFrom_DiscountDsc_Visible relies on VB string equality to treat both
                ' the same.
                Return Me.ProgressedFrom_GroupMemberLK?.DiscountDsc
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DiscountDsc_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_DiscountDsc), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_DiscountDsc))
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
                    ' VB string "=" treats Nothing as equal to "". A Nothing value, as returned
                    ' when no membership is linked, hides the field just as an empty string does.
                    If Me.ProgressedFrom_DiscountDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    ''' <summary>
    ''' Discount
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property ProgressedFrom_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A missing linked membership becomes 0, which hides the field outside Search.
                Return If(Me.ProgressedFrom_GroupMemberLK?.Discount, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Discount_Formatted As String
        Get
            Dim uResult As String = ""
            ' A user format takes precedence over the currency default.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_Discount), uResult) Then
                uResult = String.Format("{0:c}", Me.ProgressedFrom_Discount)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Discount_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Discount), uResult) Then
                uResult = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Discount_Visible As Boolean
        Get
            Dim uResult As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_Discount))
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
                    ' A stored 0 and a missing link both hide the discount outside Search.
                    If Me.ProgressedFrom_Discount = 0 Then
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
            If Bootstrapper.IsDesignMode = True Then
                ' The designer placeholder is longer than the MaxLength of 1 on the attribute
                ' above. It is returned only in design mode.
                Return "(MultiDiscountType Value)"
            Else
                ' This returns Nothing when no membership is linked.
                Return Me.ProgressedFrom_GroupMemberLK?.MultiDiscountType
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Formatted As String
        Get
            Dim uResult As String = ""
            ' A user format, when UserGetFormattedValue returns True, takes precedence over the
            ' type-code handling below.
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
                    ' The = "" test is also True for Nothing, so a missing linked membership hides
                    ' the type code outside Search.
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
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' This field is a Single, so the fallback is 0F rather than 0D. A missing linked
                ' membership reads as 0.
                Return If(Me.ProgressedFrom_GroupMemberLK?.MultiDiscountValue, 0F)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_MultiDiscountValue), uResult) Then
                ' "{0}" applies no currency symbol, unlike the Decimal amounts. It uses the
                ' current culture's default number format, for example 2.5 gives "2,5" under
                ' fr-FR.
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
                    ' The Single is compared exactly with 0, so any nonzero value, however small,
                    ' shows the field outside Search.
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
                ' A missing linked membership becomes 0, which hides the field outside Search.
                Return If(Me.ProgressedFrom_GroupMemberLK?.MultiDiscount, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_MultiDiscount_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_MultiDiscount), uResult) Then
                ' A user format takes precedence over the currency default.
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
                    ' A stored 0 and a missing link both hide the multi discount outside Search.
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
            If Bootstrapper.IsDesignMode = True Then
                ' The designer placeholder is non-empty so the "" test below shows the field.
                Return "(SiblingDiscountType Value)"
            Else
                ' This returns Nothing when no membership is linked.
                Return Me.ProgressedFrom_GroupMemberLK?.SiblingDiscountType
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As String
        Get
            Dim uResult As String = ""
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
                    ' The = "" test is also True for Nothing, so a missing linked membership hides
                    ' the field outside Search.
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
                ' This field is a Single with a 0F fallback, so a missing linked membership reads
                ' as 0.
                Return If(Me.ProgressedFrom_GroupMemberLK?.SiblingDiscountValue, 0F)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_SiblingDiscountValue), uResult) Then
                ' No currency specifier is applied. The current culture's default number format is
                ' used instead.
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
                    ' The exact comparison with 0 means any nonzero Single shows the field outside
                    ' Search.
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
                ' A missing linked membership becomes 0, which hides the field outside Search.
                Return If(Me.ProgressedFrom_GroupMemberLK?.SiblingDiscount, 0D)
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted As String
        Get
            Dim uResult As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_SiblingDiscount), uResult) Then
                ' A user format takes precedence over the currency default.
                uResult = String.Format("{0:c}", Me.ProgressedFrom_SiblingDiscount)
            End If
            Return uResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_SiblingDiscount), uResult) Then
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
                    ' A stored 0 and a missing link both hide the sibling discount outside Search.
                    If Me.ProgressedFrom_SiblingDiscount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return uResult
        End Get
    End Property

    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The designer returns non-empty placeholder text so bound controls have something
                ' to display.
                Return "(Narrative Value)"
            Else
                ' This returns Nothing when no membership is linked.
                Return Me.ProgressedFrom_GroupMemberLK?.Narrative
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Narrative_Label As String
        Get
            Dim uResult As String = ""
            If Not UserGetLabelDsc(NameOf(Me.ProgressedFrom_Narrative), uResult) Then
                ' This language string is used only when no user label is set for
                ' ProgressedFrom_Narrative.
                uResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return uResult
        End Get
    End Property


#End Region

End Class
