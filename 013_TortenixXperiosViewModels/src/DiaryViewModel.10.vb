' Exposes the read-only columns of the activity plan year record behind this diary as bindable
' properties, each read from the object returned by ActivityPlanYear_ActivityPlanYearLK. Each
' column comes as a small group: a raw value getter, a label getter, a visibility getter for most
' columns, and a currency string for the money columns. The label, formatted and visibility
' getters first ask a user hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility),
' keyed by the same "ActivityPlanYear_<Column>" string. They use built-in behaviour only when the
' hook declines or reports Notspecified. Visibility getters call the value getters, so in View
' mode a zero value or a missing lookup hides the field, and in design mode the value getters
' return fixed placeholders without touching the lookup.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

#Region "Activity Plan Year Fields"

    ''' <summary>
    ''' Nothing is cached: every get re-reads the lookup, so the value follows whatever object
    ''' ActivityPlanYear_ActivityPlanYearLK returns at that moment, and a change of lookup shows up
    ''' on the next read.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Sessions")> Public ReadOnly Property ActivityPlanYear_Term4Sessions As Integer
        Get
            ' The design-mode branch returns before the lookup is touched, so a designer surface
            ' gets the non-zero placeholder 1, which the View-mode check in the Visible getter
            ' treats as a present value.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The lookup is read once into a local, so the null check and the column read use the
            ' same object instead of evaluating the lookup property twice.
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            ' Return Nothing in an Integer property yields 0. A missing lookup therefore reads
            ' exactly like a stored zero, and the Visible getter hides both in View mode.
            If lk Is Nothing Then Return Nothing
            Return lk.Term4Sessions
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, result is returned unchanged from that call, even if it
    ''' is empty. Only a False answer falls through to the language lookup keyed by the bare column
    ''' name, with the spaced English text as the default argument.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Sessions_Label As String
        Get
            ' result starts as an empty string so it has a defined value when it is handed to the
            ' hook.
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term4Sessions", result) Then result = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Decision order: the user hook's answer wins outright, then the current ViewMode decides, and
    ''' any hook answer outside the three handled values hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term4Sessions_Visible As Boolean
        Get
            ' Hide and Show are final. For example, Hide returns False even in Create mode, and
            ' Show returns True in View mode even when Term4Sessions is 0.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only Notspecified reaches the mode-based rule, which is the only path that reads
                ' the column value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' This calls the value getter, so it reads the lookup. Term4Sessions =
                            ' 3 gives True, while 0, or no lookup at all (which also reads as 0),
                            ' gives False. Negative values compare unequal to Nothing and stay
                            ' visible.
                            Return If(ActivityPlanYear_Term4Sessions = Nothing, False, True)
                        Case Else 'Update, Create
                            ' Outside View mode the value is never read, so a zero session count
                            ' stays visible and the lookup is not consulted for visibility.
                            Return True
                    End Select
                ' Reached only for a CheckVisibilityEnum value other than Hide, Show or
                ' Notspecified, which hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same value pattern as Term4Sessions, reading Term5Sessions from the lookup. The Integer type
    ''' means a missing lookup and an explicit zero both surface as 0.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Sessions")> Public ReadOnly Property ActivityPlanYear_Term5Sessions As Integer
        Get
            ' The placeholder 1 is returned only in design mode, so at run time the lookup is
            ' always consulted.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            ' Nothing converts to 0 for this Integer return, so callers cannot tell "no plan year"
            ' apart from "zero sessions".
            If lk Is Nothing Then Return Nothing
            Return lk.Term5Sessions
        End Get
    End Property

    ''' <summary>
    ''' The hook key carries the ActivityPlanYear_ prefix while the language key is the bare column
    ''' name Term5Sessions. Overrides and translations are therefore registered under different
    ''' strings.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term5Sessions_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term5Sessions", result) Then result = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term5Sessions_Visible As Boolean
        Get
            ' The hook is consulted on every get, so its answer can change between reads, for
            ' example after a mode switch, without any caching here.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Example: Term5Sessions = 0 in View mode returns False and the field
                            ' is hidden; Term5Sessions = 2 returns True.
                            Return If(ActivityPlanYear_Term5Sessions = Nothing, False, True)
                        Case Else 'Update, Create
                            ' Editing modes show the field regardless of value, which lets a zero
                            ' count be displayed rather than hidden.
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term6Sessions with the same design-mode placeholder and null-lookup handling as the
    ''' other session counts.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Sessions")> Public ReadOnly Property ActivityPlanYear_Term6Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            ' No lookup yields 0 here, not an exception, so bindings to this property never see a
            ' null.
            If lk Is Nothing Then Return Nothing
            Return lk.Term6Sessions
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Sessions_Label As String
        Get
            Dim result As String = ""
            ' The fallback text "Term 6 Sessions" is passed as the default argument of
            ' GetLanguageString, alongside the key Term6Sessions.
            If Not UserGetLabelDsc("ActivityPlanYear_Term6Sessions", result) Then result = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term6Sessions_Visible As Boolean
        Get
            ' Keyed as "ActivityPlanYear_Term6Sessions", the same string used by the label hook,
            ' so one key controls both the caption and the visibility override.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' In View mode only a non-zero value shows the field: 6 gives True,
                            ' and 0 or a missing lookup gives False.
                            Return If(ActivityPlanYear_Term6Sessions = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Decimal column: the design-mode Return 1 widens to 1D. The VSEditor attribute names table
    ''' tblActivityPlanYear and column Term1Cost.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Cost")> Public ReadOnly Property ActivityPlanYear_Term1Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            ' For a Decimal return, Nothing becomes 0D, so an absent lookup reads as a cost of
            ' zero.
            If lk Is Nothing Then Return Nothing
            Return lk.Term1Cost
        End Get
    End Property

    ''' <summary>
    ''' The currency string is built from the value getter, so it shares the value getter's
    ''' design-mode placeholder and zero-on-missing behaviour.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Formatted As String
        Get
            Dim result As String = ""
            ' The hook gets the first chance. Otherwise "{0:c}" formats with the current culture's
            ' currency pattern, for example 1234.5 gives "$1,234.50" under en-US. A missing lookup
            ' still produces the currency form of zero, not an empty string.
            If Not UserGetFormattedValue("ActivityPlanYear_Term1Cost", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term1Cost)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term1Cost_Label As String
        Get
            Dim result As String = ""
            ' The label is independent of the value: it is resolved even when the lookup is
            ' Nothing.
            If Not UserGetLabelDsc("ActivityPlanYear_Term1Cost", result) Then result = XperiosLanguage.GetLanguageString("Term1Cost", "Term 1 Cost")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term1Cost_Visible As Boolean
        Get
            ' Hook answers are keyed by "ActivityPlanYear_Term1Cost", matching the formatted and
            ' label hooks for this column.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Decimal comparison with Nothing tests against 0D. A cost of 0.00
                            ' hides the field in View mode, while 0.01 shows it.
                            Return If(ActivityPlanYear_Term1Cost = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term2Cost from the lookup using the same Decimal pattern as Term1Cost.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Cost")> Public ReadOnly Property ActivityPlanYear_Term2Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            ' The column value is returned as stored, with no rounding. Only the Formatted getter
            ' applies currency formatting.
            Return lk.Term2Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Cost_Formatted As String
        Get
            Dim result As String = ""
            ' Currency formatting rounds to the culture's currency decimals for display only.
            ' Under en-US, 12.349 shows as "$12.35" while this property keeps 12.349.
            If Not UserGetFormattedValue("ActivityPlanYear_Term2Cost", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term2Cost)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Cost_Label As String
        Get
            Dim result As String = ""
            ' If the hook declines, the caption comes from the language key Term2Cost with "Term 2
            ' Cost" as the fallback text.
            If Not UserGetLabelDsc("ActivityPlanYear_Term2Cost", result) Then result = XperiosLanguage.GetLanguageString("Term2Cost", "Term 2 Cost")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term2Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' The zero test sees the unrounded Decimal, so 0.001 counts as present
                            ' even though its currency text may display as zero.
                            Return If(ActivityPlanYear_Term2Cost = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term3Cost follows the same Decimal value pattern, including the placeholder 1 in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Cost")> Public ReadOnly Property ActivityPlanYear_Term3Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            ' A non-null lookup is the only path that returns the stored Term3Cost.
            Return lk.Term3Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Cost_Formatted As String
        Get
            Dim result As String = ""
            ' The design-mode value 1 formats as one currency unit, for example "$1.00" under
            ' en-US.
            If Not UserGetFormattedValue("ActivityPlanYear_Term3Cost", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term3Cost)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term3Cost", result) Then result = XperiosLanguage.GetLanguageString("Term3Cost", "Term 3 Cost")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term3Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' View mode hides a zero Term3Cost. Create and Update show it even
                            ' when it is 0.
                            Return If(ActivityPlanYear_Term3Cost = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term4Cost uses the same Decimal pattern as the other cost columns.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Cost")> Public ReadOnly Property ActivityPlanYear_Term4Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            ' The lookup's Term4Cost is returned directly, with no conversion beyond the Decimal
            ' property type.
            Return lk.Term4Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Cost_Formatted As String
        Get
            Dim result As String = ""
            ' A hook answer of True bypasses the currency format entirely, so overrides control
            ' the full display text.
            If Not UserGetFormattedValue("ActivityPlanYear_Term4Cost", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term4Cost)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term4Cost", result) Then result = XperiosLanguage.GetLanguageString("Term4Cost", "Term 4 Cost")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term4Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Example: Term4Cost = 250 in View mode gives True, and Term4Cost = 0
                            ' gives False.
                            Return If(ActivityPlanYear_Term4Cost = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term5Cost uses the same Decimal pattern as the other cost columns.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Cost")> Public ReadOnly Property ActivityPlanYear_Term5Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term5Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Cost_Formatted As String
        Get
            Dim result As String = ""
            ' Formatting calls the value getter, which re-reads the lookup on each access.
            If Not UserGetFormattedValue("ActivityPlanYear_Term5Cost", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term5Cost)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term5Cost", result) Then result = XperiosLanguage.GetLanguageString("Term5Cost", "Term 5 Cost")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term5Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' A cost recorded as zero in View mode is hidden exactly like a
                            ' missing plan year.
                            Return If(ActivityPlanYear_Term5Cost = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term6Cost uses the same Decimal pattern as the other cost columns.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Cost")> Public ReadOnly Property ActivityPlanYear_Term6Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term6Cost
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Cost_Formatted As String
        Get
            Dim result As String = ""
            ' A negative cost is formatted with the culture's negative currency pattern rather
            ' than being treated as missing.
            If Not UserGetFormattedValue("ActivityPlanYear_Term6Cost", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term6Cost)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term6Cost", result) Then result = XperiosLanguage.GetLanguageString("Term6Cost", "Term 6 Cost")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term6Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Negative costs are non-zero, so they remain visible in View mode.
                            Return If(ActivityPlanYear_Term6Cost = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The Invoiced columns share the cost columns' Decimal pattern, reading Term1Invoiced from the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Invoiced")> Public ReadOnly Property ActivityPlanYear_Term1Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            ' No lookup means 0D, so the invoiced amount and its formatted text read as zero.
            If lk Is Nothing Then Return Nothing
            Return lk.Term1Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' Same currency fallback as the cost columns. Example: 980 gives "$980.00" under
            ' en-US, unless the hook supplies its own text.
            If Not UserGetFormattedValue("ActivityPlanYear_Term1Invoiced", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term1Invoiced)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term1Invoiced", result) Then result = XperiosLanguage.GetLanguageString("Term1Invoiced", "Term 1 Invoiced")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term1Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' View mode hides a zero invoiced amount. Any non-zero amount,
                            ' positive or negative, shows the field.
                            Return If(ActivityPlanYear_Term1Invoiced = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term2Invoiced from the lookup using the Decimal pattern.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Invoiced")> Public ReadOnly Property ActivityPlanYear_Term2Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term2Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' Each formatted read triggers one value read, which is one lookup access.
            If Not UserGetFormattedValue("ActivityPlanYear_Term2Invoiced", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term2Invoiced)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term2Invoiced", result) Then result = XperiosLanguage.GetLanguageString("Term2Invoiced", "Term 2 Invoiced")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term2Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Because the value getter returns 0 without a lookup, the field is
                            ' hidden in View mode until a plan year is linked.
                            Return If(ActivityPlanYear_Term2Invoiced = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term3Invoiced from the lookup using the Decimal pattern.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Invoiced")> Public ReadOnly Property ActivityPlanYear_Term3Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term3Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' The hook is keyed by "ActivityPlanYear_Term3Invoiced", the same key the visibility
            ' and label getters use.
            If Not UserGetFormattedValue("ActivityPlanYear_Term3Invoiced", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term3Invoiced)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term3Invoiced", result) Then result = XperiosLanguage.GetLanguageString("Term3Invoiced", "Term 3 Invoiced")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term3Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            Return If(ActivityPlanYear_Term3Invoiced = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term4Invoiced from the lookup using the Decimal pattern.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Invoiced")> Public ReadOnly Property ActivityPlanYear_Term4Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term4Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' Under design mode this yields the currency form of 1, for example "$1.00" under
            ' en-US.
            If Not UserGetFormattedValue("ActivityPlanYear_Term4Invoiced", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term4Invoiced)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term4Invoiced", result) Then result = XperiosLanguage.GetLanguageString("Term4Invoiced", "Term 4 Invoiced")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term4Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            Return If(ActivityPlanYear_Term4Invoiced = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term5Invoiced from the lookup using the Decimal pattern.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5Invoiced")> Public ReadOnly Property ActivityPlanYear_Term5Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term5Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term5Invoiced", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term5Invoiced)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term5Invoiced", result) Then result = XperiosLanguage.GetLanguageString("Term5Invoiced", "Term 5 Invoiced")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term5Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Example: 0 gives hidden, 45.5 gives shown, and this rule applies
                            ' only when the hook reports Notspecified.
                            Return If(ActivityPlanYear_Term5Invoiced = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads Term6Invoiced from the lookup using the Decimal pattern.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6Invoiced")> Public ReadOnly Property ActivityPlanYear_Term6Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.Term6Invoiced
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Formatted As String
        Get
            Dim result As String = ""
            ' The fallback format always produces text, so the formatted property is never empty
            ' unless the hook returns True with an empty result.
            If Not UserGetFormattedValue("ActivityPlanYear_Term6Invoiced", result) Then result = String.Format("{0:c}", ActivityPlanYear_Term6Invoiced)
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term6Invoiced", result) Then result = XperiosLanguage.GetLanguageString("Term6Invoiced", "Term 6 Invoiced")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_Term6Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            Return If(ActivityPlanYear_Term6Invoiced = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Boolean column: the design-mode placeholder is False, unlike the numeric columns' 1.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Virtual")> Public ReadOnly Property ActivityPlanYear_Virtual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            ' Nothing converts to False for a Boolean return, so a missing lookup reads as not
            ' virtual, the same as the design-mode value.
            If lk Is Nothing Then Return Nothing
            Return lk.Virtual
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Virtual_Label As String
        Get
            Dim result As String = ""
            ' Language key Virtual with fallback text "Virtual". The hook key is
            ' "ActivityPlanYear_Virtual".
            If Not UserGetLabelDsc("ActivityPlanYear_Virtual", result) Then result = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric columns, this getter has no View-mode branch, so a False value never
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only a Case Else, so Notspecified returns True in every
                    ' ViewMode and the value getter is never called here.
                    Select Case ViewMode
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' An Integer column read like the session counts, with the placeholder 1 in design mode and 0
    ''' when there is no lookup.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "SchoolYear")> Public ReadOnly Property ActivityPlanYear_SchoolYear As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            ' The stored SchoolYear is returned unchanged. No range check is applied here.
            Return lk.SchoolYear
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_SchoolYear_Label As String
        Get
            Dim result As String = ""
            ' Language key SchoolYear with fallback text "School Year".
            If Not UserGetLabelDsc("ActivityPlanYear_SchoolYear", result) Then result = XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            Return result
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_SchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_SchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' In View mode SchoolYear = 0, or no lookup, hides the field, and any
                            ' non-zero year shows it.
                            Return If(ActivityPlanYear_SchoolYear = Nothing, False, True)
                        Case Else 'Update, Create
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' An Integer column read like SchoolYear. A missing lookup yields 0 pupils.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "NoOfPupils")> Public ReadOnly Property ActivityPlanYear_NoOfPupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = ActivityPlanYear_ActivityPlanYearLK
            If lk Is Nothing Then Return Nothing
            ' The count comes straight from the lookup's NoOfPupils.
            Return lk.NoOfPupils
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_NoOfPupils_Label As String
        Get
            Dim result As String = ""
            ' The hook answer wins. Otherwise the language key NoOfPupils is used with "No Of
            ' Pupils" as the fallback text.
            If Not UserGetLabelDsc("ActivityPlanYear_NoOfPupils", result) Then result = XperiosLanguage.GetLanguageString("NoOfPupils", "No Of Pupils")
            Return result
        End Get
    End Property

#End Region


End Class
