' Exposes read-only, display-ready fields of the activity plan year record linked to a teacher pay
' claim: session counts, costs and invoiced amounts for terms up to six, plus a virtual flag and
' the school year. Each field follows one pattern of up to four properties: a raw value read
' through ActivityPlanYear_ActivityPlanYearLK, an optional currency-formatted string, a label and
' a visibility flag. The label, format and visibility properties first ask a user-code hook keyed
' by the prefixed property name (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility),
' and use built-in defaults only when the hook declines. Visibility also depends on ViewMode, so
' list views hide zero-valued fields while other modes show them. No property stores state; every
' getter recomputes from the linked record on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the Term 3 sessions field is shown. The user-code hook wins outright, and
    ''' only when it leaves the choice open do the view mode and the value itself decide.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term3Sessions_Visible As Boolean
        Get
            ' The hook key is the value property's full name without the _Visible suffix, so a
            ' hook rule must use ActivityPlanYear_Term3Sessions to affect this field.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the hook gave no ruling, so the built-in default below
                ' applies.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In list view a zero count hides the field. For example, a year with
                            ' Term3Sessions = 0 hides it, while 5 keeps it visible.
                            If ActivityPlanYear_Term3Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every non-list mode shows the field whatever its value, so a zero still
                        ' appears when a single item is viewed or edited.
                        Case Else
                            Return True
                    End Select
                ' A hook result other than the three handled values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tagged with the table name tblActivityPlanYear and column Term4Sessions through VSEditor.
    ''' The getter itself reads the value from the linked record already held by the view model, not
    ''' by querying that table.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Sessions")>
    Public ReadOnly Property ActivityPlanYear_Term4Sessions As Integer
        Get
            ' At design time a fixed 1 is returned instead of touching the linked record. Being
            ' nonzero, it also keeps the field visible in list-mode designs.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Null-conditional access avoids dereferencing a missing linked record before
            ' Term4Sessions is read. The value is fetched on every call and never cached here.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term4Sessions
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption for Term 4 sessions, letting a user-code label override the
    ''' language-table text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Sessions_Label As String
        Get
            Dim result As String = ""
            ' result starts empty. When the hook returns True, whatever text it left in result is
            ' returned unchanged, so a hook that reports success without setting it yields an
            ' empty caption.
            If UserGetLabelDsc("ActivityPlanYear_Term4Sessions", result) = False Then
                ' The language key is the bare column name Term4Sessions, not the prefixed
                ' property name, and the English caption is passed alongside it.
                Return XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same hook-then-mode rule as the other session flags, keyed on
    ''' ActivityPlanYear_Term4Sessions.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' This compares the Integer count with zero by reading the value
                            ' property, so design mode's 1 makes the check pass and the designer
                            ' shows the field.
                            If ActivityPlanYear_Term4Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same read pattern as the other session counts, tagged with column Term5Sessions.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Sessions")>
    Public ReadOnly Property ActivityPlanYear_Term5Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads Term5Sessions from the linked record, with the same null-conditional guard as
            ' the other term values.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term5Sessions
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Sessions_Label As String
        Get
            Dim result As String = ""
            ' If UserGetLabelDsc returns False, its result text is ignored even if it was set, and
            ' the language lookup for Term5Sessions is used instead.
            If UserGetLabelDsc("ActivityPlanYear_Term5Sessions", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook first: Hide and Show are final. Without a ruling, the list view shows Term 5 sessions
    ''' only when nonzero.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A term the plan does not use, with 0 sessions, drops out of list
                            ' displays, while 12 sessions shows.
                            If ActivityPlanYear_Term5Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 6 is the highest term exposed here. Sessions, costs and invoiced amounts all stop at
    ''' six.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Sessions")>
    Public ReadOnly Property ActivityPlanYear_Term6Sessions As Integer
        Get
            ' Same fixed design-time value of 1 as the other numeric fields.
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term6Sessions
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook under ActivityPlanYear_Term6Sessions, otherwise from the
    ''' language key Term6Sessions.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Sessions_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6Sessions", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Term 6 sessions, following the same three-way hook check and list-mode zero
    ''' test.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Zero hides the field in list view only. A negative count is not
                            ' zero, so it would stay visible.
                            If ActivityPlanYear_Term6Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Cost values are Decimal, so design mode's 1 becomes 1D and the list-mode zero test compares
    ''' exactly against 0D.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Cost")>
    Public ReadOnly Property ActivityPlanYear_Term1Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads Term1Cost from the linked record on every access.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term1Cost
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for Term 1 cost: user-code formatting when supplied, otherwise a
    ''' currency string.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Formatted As String
        Get
            Dim result As String = ""
            ' The hook key is the value property name without the _Formatted suffix. A True return
            ' passes the hook's text through untouched.
            If UserGetFormattedValue("ActivityPlanYear_Term1Cost", result) = False Then
                ' {0:c} uses the current culture's currency format. For example, 1234.5 becomes
                ' $1,234.50 under en-US and 1.234,50 € under de-DE, and 0 still formats as $0.00
                ' even though list view hides zero values.
                Return String.Format("{0:c}", ActivityPlanYear_Term1Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label follows the same hook-then-language-table order as every other caption in the
    ''' class.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term1Cost", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term1Cost", "Term 1 Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Term 1 cost. The formatted text is produced whether or not this returns True,
    ''' so hiding is up to the view that binds it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A Decimal cost of 0.00 hides the field in list view, while 0.01 or
                            ' -25.00 keeps it visible because only exact zero is tested.
                            If ActivityPlanYear_Term1Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 2 cost, read from the column named in the VSEditor tag.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Cost")>
    Public ReadOnly Property ActivityPlanYear_Term2Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Returns the linked record's Term2Cost, or 1 in design mode from the line above.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term2Cost
        End Get
    End Property

    ''' <summary>
    ''' The currency fallback means unformatted Term 2 cost, such as 450, shows as $450.00 under
    ''' en-US unless the hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term2Cost_Formatted As String
        Get
            Dim result As String = ""
            ' The key passed here must match the name a formatting hook checks for,
            ' ActivityPlanYear_Term2Cost.
            If UserGetFormattedValue("ActivityPlanYear_Term2Cost", result) = False Then
                Return String.Format("{0:c}", ActivityPlanYear_Term2Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup for Term 2 cost, keyed Term2Cost in the language table.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term2Cost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term2Cost", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term2Cost", "Term 2 Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The hook can force this field on or off regardless of amount. Otherwise list mode hides a
    ''' zero cost.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term2Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Reads the value property again, so a hook-free list row with
                            ' Term2Cost = 0 is hidden and 300.00 is shown.
                            If ActivityPlanYear_Term2Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 3 cost, using the same Decimal read, design value and null-conditional pattern as the
    ''' other costs.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Cost")>
    Public ReadOnly Property ActivityPlanYear_Term3Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term3Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Cost_Formatted As String
        Get
            Dim result As String = ""
            ' Hook formatting for Term 3 cost takes priority over the culture currency format.
            If UserGetFormattedValue("ActivityPlanYear_Term3Cost", result) = False Then
                ' An amount of 99.999 rounds to two currency decimals in en-US, giving $100.00,
                ' because the c specifier uses the culture's default precision.
                Return String.Format("{0:c}", ActivityPlanYear_Term3Cost)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Cost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3Cost", result) = False Then
                ' The fallback caption comes from the language key Term3Cost.
                Return XperiosLanguage.GetLanguageString("Term3Cost", "Term 3 Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Cost_Visible As Boolean
        Get
            ' Hide and Show from the hook are final. Any unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Exact zero hides Term 3 cost in list view. Other view modes skip
                            ' this test.
                            If ActivityPlanYear_Term3Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 4 cost, tagged with column Term4Cost.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Cost")>
    Public ReadOnly Property ActivityPlanYear_Term4Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Null-conditional read of Term4Cost from the linked record.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term4Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Cost_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term4Cost", result) = False Then
                ' Fallback currency text for Term 4 cost. For example, 75 gives $75.00 in en-US.
                Return String.Format("{0:c}", ActivityPlanYear_Term4Cost)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Cost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term4Cost", result) = False Then
                ' The language key Term4Cost supplies the caption when the hook declines.
                Return XperiosLanguage.GetLanguageString("Term4Cost", "Term 4 Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Cost_Visible As Boolean
        Get
            ' Visibility for Term 4 cost, with the same hook precedence and list-mode zero rule.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In list mode a zero Term 4 cost is hidden. In other modes it is
                            ' shown as $0.00 by the formatted property.
                            If ActivityPlanYear_Term4Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 5 cost, read each time from the linked record.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Cost")>
    Public ReadOnly Property ActivityPlanYear_Term5Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term5Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Cost_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term5Cost", result) = False Then
                ' Currency formatting follows the thread's current culture at the moment of the
                ' read, so the same amount can render differently for different users.
                Return String.Format("{0:c}", ActivityPlanYear_Term5Cost)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Cost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term5Cost", result) = False Then
                ' The caption falls back to the language key Term5Cost.
                Return XperiosLanguage.GetLanguageString("Term5Cost", "Term 5 Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Cost_Visible As Boolean
        Get
            ' Hook-first visibility for Term 5 cost.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A zero Term 5 cost hides the field in list view.
                            If ActivityPlanYear_Term5Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 6 cost, the last cost column exposed.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Cost")>
    Public ReadOnly Property ActivityPlanYear_Term6Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term6Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Cost_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term6Cost", result) = False Then
                ' For example, 1500 yields $1,500.00 under en-US when no formatting hook answers.
                Return String.Format("{0:c}", ActivityPlanYear_Term6Cost)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Cost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6Cost", result) = False Then
                ' Language key Term6Cost, used only when UserGetLabelDsc returns False.
                Return XperiosLanguage.GetLanguageString("Term6Cost", "Term 6 Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Cost_Visible As Boolean
        Get
            ' Visibility for Term 6 cost, decided by the hook first and then by view mode.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Zero hides the field in list view. Any nonzero amount, including a
                            ' negative adjustment, shows.
                            If ActivityPlanYear_Term6Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Invoiced amounts mirror the cost fields: Decimal values with formatted, label and visibility
    ''' companions, tagged with column Term1Invoiced.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Invoiced")>
    Public ReadOnly Property ActivityPlanYear_Term1Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads Term1Invoiced from the linked record. It is separate from Term1Cost, and
            ' nothing here relates the two.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term1Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' The hook key ActivityPlanYear_Term1Invoiced lets user code supply its own
            ' invoiced-amount text.
            If UserGetFormattedValue("ActivityPlanYear_Term1Invoiced", result) = False Then
                ' With no hook answer, 200 invoiced shows as $200.00 under en-US.
                Return String.Format("{0:c}", ActivityPlanYear_Term1Invoiced)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Label As String
        Get
            Dim result As String = ""
            ' The caption falls back to the language key Term1Invoiced.
            If UserGetLabelDsc("ActivityPlanYear_Term1Invoiced", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term1Invoiced", "Term 1 Invoiced")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Visible As Boolean
        Get
            ' Visibility for Term 1 invoiced amount, with the hook taking precedence.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In list view a term with nothing invoiced (0) is hidden even if its
                            ' cost is nonzero, because each field tests only its own value.
                            If ActivityPlanYear_Term1Invoiced = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 2 invoiced amount, tagged with column Term2Invoiced.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Invoiced")>
    Public ReadOnly Property ActivityPlanYear_Term2Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Null-conditional read of Term2Invoiced.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term2Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' Hook formatting first, then the culture currency format.
            If UserGetFormattedValue("ActivityPlanYear_Term2Invoiced", result) = False Then
                Return String.Format("{0:c}", ActivityPlanYear_Term2Invoiced)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Label As String
        Get
            Dim result As String = ""
            ' The fallback caption uses the language key Term2Invoiced.
            If UserGetLabelDsc("ActivityPlanYear_Term2Invoiced", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term2Invoiced", "Term 2 Invoiced")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Visible As Boolean
        Get
            ' Visibility for Term 2 invoiced amount.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Zero hides it in list mode only.
                            If ActivityPlanYear_Term2Invoiced = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 3 invoiced amount, following the same pattern.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Invoiced")>
    Public ReadOnly Property ActivityPlanYear_Term3Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term3Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term3Invoiced", result) = False Then
                ' For example, 0.5 formats as $0.50 in en-US when no hook answers.
                Return String.Format("{0:c}", ActivityPlanYear_Term3Invoiced)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3Invoiced", result) = False Then
                ' Language key Term3Invoiced.
                Return XperiosLanguage.GetLanguageString("Term3Invoiced", "Term 3 Invoiced")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Visible As Boolean
        Get
            ' Hook-first visibility for Term 3 invoiced amount.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' An exact 0 hides the field in list view. Any other value shows it.
                            If ActivityPlanYear_Term3Invoiced = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 4 invoiced amount, tagged with column Term4Invoiced.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Invoiced")>
    Public ReadOnly Property ActivityPlanYear_Term4Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term4Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook is consulted under ActivityPlanYear_Term4Invoiced.
            If UserGetFormattedValue("ActivityPlanYear_Term4Invoiced", result) = False Then
                Return String.Format("{0:c}", ActivityPlanYear_Term4Invoiced)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Label As String
        Get
            Dim result As String = ""
            ' Language key Term4Invoiced supplies the default caption.
            If UserGetLabelDsc("ActivityPlanYear_Term4Invoiced", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term4Invoiced", "Term 4 Invoiced")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Visible As Boolean
        Get
            ' Visibility for Term 4 invoiced amount.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Zero-valued Term 4 invoiced amounts drop out of list views.
                            If ActivityPlanYear_Term4Invoiced = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 5 invoiced amount, tagged with column Term5Invoiced.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Invoiced")>
    Public ReadOnly Property ActivityPlanYear_Term5Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term5Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' User formatting wins when the hook returns True.
            If UserGetFormattedValue("ActivityPlanYear_Term5Invoiced", result) = False Then
                Return String.Format("{0:c}", ActivityPlanYear_Term5Invoiced)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Label As String
        Get
            Dim result As String = ""
            ' Language key Term5Invoiced.
            If UserGetLabelDsc("ActivityPlanYear_Term5Invoiced", result) = False Then
                Return XperiosLanguage.GetLanguageString("Term5Invoiced", "Term 5 Invoiced")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Visible As Boolean
        Get
            ' Visibility for Term 5 invoiced amount.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' The list-mode zero test applies here as well.
                            If ActivityPlanYear_Term5Invoiced = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 6 invoiced amount, the last invoiced column exposed.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Invoiced")>
    Public ReadOnly Property ActivityPlanYear_Term6Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlanYear_ActivityPlanYearLK?.Term6Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term6Invoiced", result) = False Then
                ' Falls back to currency text, for example $2,400.00 for 2400 in en-US.
                Return String.Format("{0:c}", ActivityPlanYear_Term6Invoiced)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6Invoiced", result) = False Then
                ' Language key Term6Invoiced.
                Return XperiosLanguage.GetLanguageString("Term6Invoiced", "Term 6 Invoiced")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Visible As Boolean
        Get
            ' Hook-first visibility for Term 6 invoiced amount.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Zero hides the field in list view. Other modes always show it unless
                            ' the hook says Hide.
                            If ActivityPlanYear_Term6Invoiced = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Boolean flag from the linked record. It has no formatted companion, only a label and
    ''' visibility.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Virtual")>
    Public ReadOnly Property ActivityPlanYear_Virtual As Boolean
        Get
            ' Unlike the numeric fields, design mode returns False rather than 1.
            If Bootstrapper.IsDesignMode Then Return False
            ' The brackets let Virtual be used as a member name. The value comes from the linked
            ' record like the others.
            Return ActivityPlanYear_ActivityPlanYearLK?.[Virtual]
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Virtual_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Virtual", result) = False Then
                ' The language key and English caption here are both Virtual.
                Return XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the virtual flag, which has no zero-value rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so without a hook ruling the flag is
                    ' shown in every mode, list view included, even when it is False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' An unrecognised hook result still hides the flag, as for every other field.
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' School year is an Integer. It is tagged with column SchoolYear and has no formatted
    ''' companion, so it displays through its raw value.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "SchoolYear")>
    Public ReadOnly Property ActivityPlanYear_SchoolYear As Integer
        Get
            ' Design mode returns 1, which keeps the field visible in list-mode designs.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads SchoolYear from the same linked record as every other field in the class.
            Return ActivityPlanYear_ActivityPlanYearLK?.SchoolYear
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_SchoolYear_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_SchoolYear", result) = False Then
                ' The caption falls back to the language key SchoolYear.
                Return XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_SchoolYear_Visible As Boolean
        Get
            ' Hook-first visibility for school year, keyed ActivityPlanYear_SchoolYear.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_SchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A SchoolYear of 0 hides the field in list view, while any nonzero
                            ' year such as 2 shows it. Other modes show it regardless.
                            If ActivityPlanYear_SchoolYear = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property



End Class
