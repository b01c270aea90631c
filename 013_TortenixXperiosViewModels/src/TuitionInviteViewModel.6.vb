' Exposes read-only, display-ready values of the linked activity plan year and tuition activity
' rate on this part of TuitionInviteViewModel, such as term costs, invoiced amounts, the virtual
' flag, school year, pupil count and rate details. Each field is served by up to four properties:
' a raw value read from ActivityPlanYear_ActivityPlanYearLK or TuitionActivityRate_ActivityRateLK,
' a Formatted text, a Label and a Visible flag. The inherited hooks UserGetFormattedValue,
' UserGetLabelDsc and UserCodeCheckVisibility are asked first under a "Group_Field" key, and the
' built-in fallback applies only when a hook returns False or reports Notspecified. Values are
' computed on every read, and nothing is cached.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Label text for the Term 3 cost field. The UserGetLabelDsc hook gets the first chance to
    ''' supply it under the key "ActivityPlanYear_Term3Cost". When the hook returns True, whatever
    ''' strReturned then holds is returned, which is the empty string unless the hook fills it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term3Cost_Label As String
        Get
            Dim strReturned As String = ""
            ' When the hook returns False, the label comes from XperiosLanguage.GetLanguageString,
            ' which is passed the language key "Term3Cost" and the English text "Term 3 Cost".
            If UserGetLabelDsc("ActivityPlanYear_Term3Cost", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term3Cost", "Term 3 Cost")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the Term 3 cost field is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright. Only Notspecified falls through to the built-in rule
    ''' below.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term3Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no user override, a read-only View hides a zero amount so empty costs do
                ' not clutter the screen. In any other ViewMode the field is always shown, so it
                ' can still be edited or entered.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode with no linked plan year,
                        ' ActivityPlanYear_Term3Cost reads 0, so the field is hidden. The same
                        ' record in edit mode returns True and stays visible.
                        If Me.ActivityPlanYear_Term3Cost = 0 Then Return False
                    End If
                    Return True

                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Cost")> Public ReadOnly Property ActivityPlanYear_Term4Cost As Decimal
        Get
            ' In design mode the lookup is not touched, and 1 is returned. This is non-zero, so
            ' the matching Visible property keeps the field shown.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup property is read once into a local, so the Nothing test and the member
            ' read below act on the same object.
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            ' When no plan year is linked, the cost reads as 0 rather than raising a null
            ' reference. This is why the View-mode visibility rule treats a missing lookup like a
            ' zero amount.
            Return (If(objLK Is Nothing, 0, objLK.Term4Cost))
        End Get
    End Property


    ''' <summary>
    ''' Display text for the Term 4 cost. UserGetFormattedValue may supply it under the key
    ''' "ActivityPlanYear_Term4Cost". Otherwise the raw Decimal is formatted as currency.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Cost_Formatted As String
        Get
            Dim strReturned As String = ""
            ' "{0:c}" with no format provider uses the current culture's currency settings. For
            ' example, 1250.5 formats as "£1,250.50" under en-GB and "$1,250.50" under en-US. A
            ' missing lookup therefore shows as a zero currency amount, not as blank.
            If UserGetFormattedValue("ActivityPlanYear_Term4Cost", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term4Cost)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 4 cost, with the UserGetLabelDsc override first and the language key
    ''' "Term4Cost" as the fallback.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Cost_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term4Cost", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term4Cost", "Term 4 Cost")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 4 cost. Hide and Show from UserCodeCheckVisibility are final, and
    ''' Notspecified applies the zero-in-View rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Term 4 cost of exactly 0 in View mode hides the field. Any non-zero
                        ' amount, including a negative one, keeps it shown.
                        If Me.ActivityPlanYear_Term4Cost = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Cost")> Public ReadOnly Property ActivityPlanYear_Term5Cost As Decimal
        Get
            ' Term 5 cost from the linked plan year. Design mode yields 1, and a missing lookup
            ' yields 0.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term5Cost))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 5 cost, unless the UserGetFormattedValue hook handles the key
    ''' "ActivityPlanYear_Term5Cost".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Cost_Formatted As String
        Get
            Dim strReturned As String = ""
            ' This re-reads ActivityPlanYear_Term5Cost, so the lookup is fetched again. The
            ' formatted text is only as current as the lookup at the moment it is read.
            If UserGetFormattedValue("ActivityPlanYear_Term5Cost", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term5Cost)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 5 cost, using the hook first and then the language key "Term5Cost".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Cost_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term5Cost", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term5Cost", "Term 5 Cost")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 5 cost. The key passed to the hook matches the one used by the
    ''' Formatted and Label properties, so one override entry covers all three.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a Term 5 cost of 0, or no linked plan year, hides the
                        ' field.
                        If Me.ActivityPlanYear_Term5Cost = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Cost")> Public ReadOnly Property ActivityPlanYear_Term6Cost As Decimal
        Get
            ' Term 6 cost from the linked plan year. Design mode returns 1, and a missing lookup
            ' returns 0.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term6Cost))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 6 cost. The hook result takes priority over the culture-based
    ''' "{0:c}" format.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Cost_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term6Cost", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term6Cost)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 6 cost, using the language key "Term6Cost" when UserGetLabelDsc returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Cost_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6Cost", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term6Cost", "Term 6 Cost")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 6 cost, following the same precedence: Hide, Show, then the built-in
    ''' rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: a Term 6 cost of 0.00 in View mode compares equal to 0, so the
                        ' field is hidden.
                        If Me.ActivityPlanYear_Term6Cost = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Invoiced")> Public ReadOnly Property ActivityPlanYear_Term1Invoiced As Decimal
        Get
            ' Amount already invoiced for term 1, taken from the plan-year lookup. It is 1 in
            ' design mode and 0 when no plan year is linked, so it reads the same as "nothing
            ' invoiced".
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term1Invoiced))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 1 invoiced amount. The hook key is
    ''' "ActivityPlanYear_Term1Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Formatted As String
        Get
            Dim strReturned As String = ""
            ' Without a hook result, the invoiced amount is formatted with the current culture's
            ' currency pattern, so a missing lookup still renders as a zero currency value.
            If UserGetFormattedValue("ActivityPlanYear_Term1Invoiced", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term1Invoiced)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 1 invoiced amount, using the language key "Term1Invoiced" with the
    ''' English text "Term 1 Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term1Invoiced", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term1Invoiced", "Term 1 Invoiced")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 1 invoiced amount. Overrides win, and with Notspecified a zero
    ''' amount is hidden only in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: nothing invoiced yet (0) in View mode hides the field. An
                        ' invoiced amount of 300 shows it.
                        If Me.ActivityPlanYear_Term1Invoiced = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Invoiced")> Public ReadOnly Property ActivityPlanYear_Term2Invoiced As Decimal
        Get
            ' Term 2 invoiced amount from the plan-year lookup, with the same design-mode and
            ' missing-lookup results as the other term amounts.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term2Invoiced))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 2 invoiced amount, after first offering the key to
    ''' UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term2Invoiced", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term2Invoiced)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 2 invoiced amount, falling back to the language key "Term2Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term2Invoiced", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term2Invoiced", "Term 2 Invoiced")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 2 invoiced amount, using the shared override-then-zero-check rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero Term 2 invoiced amount is hidden only when ViewMode is View.
                        If Me.ActivityPlanYear_Term2Invoiced = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Invoiced")> Public ReadOnly Property ActivityPlanYear_Term3Invoiced As Decimal
        Get
            ' Term 3 invoiced amount from the linked plan year. It is 0 when the lookup is
            ' Nothing.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term3Invoiced))
        End Get
    End Property


    ''' <summary>
    ''' Currency display for the Term 3 invoiced amount, unless the hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term3Invoiced", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term3Invoiced)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 3 invoiced amount, using the language key "Term3Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3Invoiced", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term3Invoiced", "Term 3 Invoiced")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 3 invoiced amount. Hide or Show from the hook overrides the zero
    ''' check entirely, so a forced Show displays even a 0 amount in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With Notspecified in View mode, a Term 3 invoiced amount of 0 returns
                        ' False.
                        If Me.ActivityPlanYear_Term3Invoiced = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Invoiced")> Public ReadOnly Property ActivityPlanYear_Term4Invoiced As Decimal
        Get
            ' Term 4 invoiced amount from the plan-year lookup. It is 1 in design mode and 0
            ' without a lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term4Invoiced))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 4 invoiced amount, using the hook key
    ''' "ActivityPlanYear_Term4Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term4Invoiced", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term4Invoiced)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 4 invoiced amount, falling back to "Term4Invoiced" / "Term 4 Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term4Invoiced", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term4Invoiced", "Term 4 Invoiced")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 4 invoiced amount. Any unrecognised visibility result hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero Term 4 invoiced amount is hidden in View mode and shown in every
                        ' other mode.
                        If Me.ActivityPlanYear_Term4Invoiced = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Invoiced")> Public ReadOnly Property ActivityPlanYear_Term5Invoiced As Decimal
        Get
            ' Term 5 invoiced amount from the linked plan year. A missing lookup gives 0.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term5Invoiced))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 5 invoiced amount, unless UserGetFormattedValue returns True.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term5Invoiced", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term5Invoiced)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 5 invoiced amount, from the hook or the language key "Term5Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term5Invoiced", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term5Invoiced", "Term 5 Invoiced")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 5 invoiced amount, keyed as "ActivityPlanYear_Term5Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: View mode with no plan year linked gives 0 here and hides the
                        ' field.
                        If Me.ActivityPlanYear_Term5Invoiced = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Invoiced")> Public ReadOnly Property ActivityPlanYear_Term6Invoiced As Decimal
        Get
            ' Term 6 invoiced amount from the plan-year lookup, with design mode returning 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.Term6Invoiced))
        End Get
    End Property


    ''' <summary>
    ''' Currency text for the Term 6 invoiced amount. The hook may replace it entirely.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term6Invoiced", strReturned) = False Then strReturned = String.Format("{0:c}", ActivityPlanYear_Term6Invoiced)
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the Term 6 invoiced amount, using the language key "Term6Invoiced".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6Invoiced", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Term6Invoiced", "Term 6 Invoiced")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Term 6 invoiced amount, following the same override-first rule as the
    ''' other term fields.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Term 6 invoiced amount of 0 hides the field only in View mode.
                        If Me.ActivityPlanYear_Term6Invoiced = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "Virtual")> Public ReadOnly Property ActivityPlanYear_Virtual As Boolean
        Get
            ' Boolean flag from the plan-year lookup. Design mode and a missing lookup both give
            ' False, so an unlinked record reads as not virtual.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, False, objLK.Virtual))
        End Get
    End Property


    ''' <summary>
    ''' Label for the Virtual flag, from UserGetLabelDsc or the language key "Virtual".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Virtual_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Virtual", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Virtual flag. It has no Formatted property here, so only the raw Boolean
    ''' and its label are exposed.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Unlike the numeric fields, Notspecified shows the flag in every ViewMode. A
                ' False value is still displayed in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "SchoolYear")> Public ReadOnly Property ActivityPlanYear_SchoolYear As Integer
        Get
            ' School year number from the linked plan year, as an Integer. Design mode returns 1,
            ' and a missing lookup returns 0.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.SchoolYear))
        End Get
    End Property


    ''' <summary>
    ''' Label for the school year, with the hook first and then the language key "SchoolYear" /
    ''' "School Year".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_SchoolYear_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_SchoolYear", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the school year, which has no Formatted property, so the raw Integer is what
    ''' gets bound.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_SchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_SchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a school year of 0, including the 0 returned when no plan
                        ' year is linked, hides the field.
                        If Me.ActivityPlanYear_SchoolYear = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Ativity plan year LK
    ' </summary>
    <VSEditor("tblActivityPlanYear", "NoOfPupils")> Public ReadOnly Property ActivityPlanYear_NoOfPupils As Integer
        Get
            ' Pupil count from the linked plan year. It is 1 in design mode and 0 when the lookup
            ' is Nothing.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKActivityPlanYearViewModel = ActivityPlanYear_ActivityPlanYearLK
            Return (If(objLK Is Nothing, 0, objLK.NoOfPupils))
        End Get
    End Property


    ''' <summary>
    ''' Label for the pupil count, falling back to the language key "NoOfPupils" / "No Of Pupils".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_NoOfPupils_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("ActivityPlanYear_NoOfPupils", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("NoOfPupils", "No Of Pupils")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the pupil count, using the usual Hide/Show/Notspecified precedence.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_NoOfPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_NoOfPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: a plan year with no pupils (0) is hidden in View mode but shown
                        ' when editing.
                        If Me.ActivityPlanYear_NoOfPupils = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Tuition Activity rate
    ' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)> Public ReadOnly Property TuitionActivityRate_ActivityRateDsc As String
        Get
            ' Description text of the linked tuition activity rate. Design mode returns a fixed
            ' sample string. A missing rate lookup returns Nothing rather than an empty string.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' The rate lookup is read once into a local so the Nothing test and member read use
            ' one object.
            Dim objLK As LKActivityRateViewModel = TuitionActivityRate_ActivityRateLK
            Return (If(objLK Is Nothing, Nothing, objLK.ActivityRateDsc))
        End Get
    End Property


    ''' <summary>
    ''' Label for the rate description. Its fallback key is "ActivityRateDsc" with the English text
    ''' "Activity Rate".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateDsc_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("TuitionActivityRate_ActivityRateDsc", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the rate description, with overrides first and then an emptiness check in
    ''' View mode.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = operator on strings treats Nothing as equal to "", so both a
                        ' missing lookup and an empty description hide the field in View mode.
                        If Me.TuitionActivityRate_ActivityRateDsc = "" Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ' <summary>
    ' Tuition Activity rate
    ' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)> Public ReadOnly Property TuitionActivityRate_ActivityRateType As String
        Get
            ' One-character rate type code from the rate lookup. Design mode returns "D", and a
            ' missing lookup returns Nothing.
            If Bootstrapper.IsDesignMode Then Return "D"
            Dim objLK As LKActivityRateViewModel = TuitionActivityRate_ActivityRateLK
            Return (If(objLK Is Nothing, Nothing, objLK.ActivityRateType))
        End Get
    End Property


    ''' <summary>
    ''' Human-readable text for the rate type code, unless UserGetFormattedValue supplies one for
    ''' the key "TuitionActivityRate_ActivityRateType".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_Formatted As String
        Get
            Dim strReturned As String = ""
            If UserGetFormattedValue("TuitionActivityRate_ActivityRateType", strReturned) = False Then
                ' Nothing is handled before the Select Case, so a missing rate shows as an empty
                ' string.
                If TuitionActivityRate_ActivityRateType Is Nothing Then
                    strReturned = ""
                Else
                    ' Maps each known code to its description. For example, "S" becomes "School
                    ' Billed Tuition Charge". The match is on the exact code string as returned by
                    ' the lookup.
                    Select Case TuitionActivityRate_ActivityRateType
                        Case "D"
                            strReturned = "Pupil Billed Tuition Charge"
                        Case "G"
                            strReturned = "Group Membership Charge"
                        Case "H"
                            strReturned = "Hire Charge"
                        Case "S"
                            strReturned = "School Billed Tuition Charge"
                        Case "W"
                            strReturned = "School Billed Workshop Charge"
                        ' Any code outside D, G, H, S and W formats as an empty string instead of
                        ' echoing the raw code.
                        Case Else
                            strReturned = ""
                    End Select
                End If
            End If
            Return strReturned
        End Get
    End Property


    ''' <summary>
    ''' Label for the rate type, with the language key "ActivityRateType" as the fallback.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_Label As String
        Get
            Dim strReturned As String = ""
            If UserGetLabelDsc("TuitionActivityRate_ActivityRateType", strReturned) = False Then strReturned = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            Return strReturned
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the rate type field itself, separate from the per-option flags that follow.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing rate type code hides the field in View mode.
                        If Me.TuitionActivityRate_ActivityRateType = "" Then Return False
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of one rate-type option, keyed as
    ''' "TuitionActivityRate_ActivityRateType_DirectTuitionCharge". It does not depend on ViewMode
    ''' or on the current rate type. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no override, the option is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True


                Case Else
                    Return False

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the group-membership option. The hook decides Hide or Show, and Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateType_GroupMembershipCharge")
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
    ''' Visibility of the hire-charge option. It is hidden only by an explicit Hide or an
    ''' unrecognised hook result.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateType_HireCharge")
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
    ''' Visibility of the option keyed as
    ''' "TuitionActivityRate_ActivityRateType_IndirectTuitionCharge". It is shown unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateType_IndirectTuitionCharge")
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
    ''' Visibility of the workshop option. Like the other four option flags, it ignores ViewMode.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_ActivityRateType_Workshop")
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


    ' <summary>
    ' Tuition Activity rate
    ' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)> Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis As String
        Get
            ' One-character charge basis code from the rate lookup. Design mode returns "H", and a
            ' missing rate returns Nothing.
            If Bootstrapper.IsDesignMode Then Return "H"
            Dim objLK As LKActivityRateViewModel = TuitionActivityRate_ActivityRateLK
            Return (If(objLK Is Nothing, Nothing, objLK.ActivityRateChargeBasis))
        End Get
    End Property


End Class
