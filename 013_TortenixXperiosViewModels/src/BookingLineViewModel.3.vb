' Exposes the booking-line fields held in ItemModel to a bound view: two bursaries with their
' amounts, Cost, CurrentLevel, Delayed and four delegate quantities. Each field follows one
' pattern. Its value property reads from ItemModel, or returns a fixed value in design mode. On
' set it writes through ChangePropertyValue, raises change notifications, flags ItemModel, the
' parent collection and the line as modified, then reports the old value to PropertyModified.
' Companion _Label, _ToolTip, _Formatted and _Visible properties let user hooks override text,
' formatting and visibility before built-in rules or XperiosLanguage apply, and the bursary
' _IsChecked properties turn a nullable Guid into a checkbox.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

#Region "Properties ------------------------------------------------"

#Region "Bursary1 ------------------------------------------------"

    ''' <summary>
    ''' Mirrors ItemModel.Bursary1 as a nullable Guid; Nothing means no bursary is chosen, which
    ''' Bursary1_IsChecked and Bursary1_Visible both read as the unchecked, empty state.
    ''' </summary>
    <VSEditor("tblBookingLine", "Bursary1")>
    Public Property Bursary1 As Guid?
        Get
            ' In design mode a constant Guid is returned without touching ItemModel; because it
            ' has a value, Bursary1_IsChecked also reads True in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Without a model, and when the model holds no value, the getter yields Nothing, so
            ' callers need not test ItemModel themselves.
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue = True Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped silently: no notification, no modified
            ' flags and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue so PropertyModified at the
                ' end receives what was there, e.g. Nothing when a first bursary is picked.
                Dim CurrValue As Guid? = ItemModel.Bursary1

                ' Notifications go out only when ChangePropertyValue returns True, but the
                ' modified flags and PropertyModified below run either way, so assigning the same
                ' Guid again still marks the line as modified.
                If Me.ChangePropertyValue(ItemModel.Bursary1, value) = True Then
                    RaisePropertyChanged(NameOf(Bursary1))
                    ' Bursary1_Visible depends on HasValue in Maint mode, and Bursary1_BursaryLK
                    ' is raised by its string name so whatever is bound to it rereads after the
                    ' Guid changes.
                    RaisePropertyChanged(NameOf(Bursary1_Visible))
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while the line is Attached, since
                ' ParentCollection is only touched in that state.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' Called last, so any handler already sees ItemModel, the collection and this line
                ' updated, alongside the previous value.
                Me.PropertyModified(NameOf(Bursary1), CurrValue)
            End If

        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc wins; only when it reports False is the text looked up in
    ''' XperiosLanguage under the key "Bursary1", with "Bursary 1" as the English text.
    ''' </summary>
    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(Bursary1), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary1), "Bursary 1")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Presents the optional bursary as a checkbox that is checked exactly when Bursary1 has a
    ''' value.
    ''' </summary>
    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            ' The checkbox state before the change, handed to PropertyModified at the end.
            Dim CurrValue As Boolean = Bursary1.HasValue

            ' Unchecking clears Bursary1 through its own setter, so the model write and the
            ' modified tracking happen there.
            If value = False Then
                Bursary1 = Nothing
            Else
                ' Checking needs at least one bursary to choose from; with an empty
                ' AvailableBursaryLK a message is shown and Bursary1 stays Nothing.
                If Me.AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first available bursary becomes the default choice; with three entries,
                    ' index 0 is taken, and the user can change it afterwards.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged(NameOf(Bursary1_BursaryLK))
                End If
            End If

            ' Raised on every path, including after the empty-list message, so a bound checkbox
            ' rereads HasValue; after a failed check that is still False and the box clears
            ' itself.
            RaisePropertyChanged(NameOf(Bursary1_IsChecked))
            RaisePropertyChanged(NameOf(Bursary1_Visible))
            PropertyModified(NameOf(Bursary1_IsChecked), CurrValue)

        End Set
    End Property

    ''' <summary>
    ''' Visibility rule used by every field here: Hide and Show from UserCodeCheckVisibility are
    ''' final, Notspecified falls to a built-in test, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Maint view an unset bursary is hidden; in every other view mode, or once
                    ' a Guid is set, control falls through to Return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' This parses as (HasValue = False) = True, which is True when no bursary
                        ' is set.
                        If Bursary1.HasValue = False = True Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A non-empty tooltip from UserDefinedToolTip is used as is; VB compares Nothing as equal to
    ''' "", so a Nothing result also falls back to XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Bursary1))
            If s = "" Then
                ' The key is "Bursary1_ToolTip", not the label key "Bursary1", so label and
                ' tooltip text are looked up separately.
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary1_ToolTip), "Enter Bursary 1")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "Bursary1Amt ------------------------------------------------"

    ''' <summary>
    ''' A user formatter through UserGetFormattedValue wins; otherwise the "c" currency format of
    ''' the current culture applies, e.g. 1234.5 gives "$1,234.50" in a dollar culture.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue(NameOf(Bursary1Amt), s) = False Then
                s = String.Format("{0:c}", Bursary1Amt)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblBookingLine", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            ' In design mode the amount reads 1, so Bursary1Amt_Formatted shows one currency unit
            ' in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            Else
                ' Return Nothing on a Decimal yields 0, so a line without ItemModel shows a zero
                ' amount.
                Return Nothing
            End If
        End Get

        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Decimal = ItemModel.Bursary1Amt

                ' Only Bursary1Amt and its formatted text are notified, since no other shown
                ' property derives from the amount apart from Bursary1Amt_Visible, which is reread
                ' by the view on its own terms.
                If Me.ChangePropertyValue(ItemModel.Bursary1Amt, value) = True Then
                    RaisePropertyChanged(NameOf(Bursary1Amt))
                    RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' The previous Decimal is passed on, e.g. 0 when an amount is first entered on a
                ' new line.
                Me.PropertyModified(NameOf(Bursary1Amt), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(Bursary1Amt), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt), "Bursary 1 Amt")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Bursary1_Visible, but the Maint test is on the amount: a Maint line with
    ''' Bursary1Amt 0 hides the field, while 0.01 shows it.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        If Bursary1Amt = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            If s = "" Then
                ' Tooltip key "Bursary1Amt_ToolTip" with "Enter Bursary 1 Amt" as the English
                ' text, used when no user tooltip is set.
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt_ToolTip), "Enter Bursary 1 Amt")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "Bursary2 ------------------------------------------------"

    ''' <summary>
    ''' Works like Bursary1 but against ItemModel.Bursary2; the two bursary slots are stored and
    ''' tracked independently, so each can be set, cleared or left empty on its own.
    ''' </summary>
    <VSEditor("tblBookingLine", "Bursary2")>
    Public Property Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The constant Guid makes Bursary2_IsChecked read True in the designer, as for the
                ' first bursary.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary2.HasValue = True Then
                    Return ItemModel.Bursary2
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Old value kept for PropertyModified before ChangePropertyValue can overwrite the
                ' model field.
                Dim CurrValue As Guid? = ItemModel.Bursary2

                ' Raises Bursary2_Visible and Bursary2_BursaryLK together with the value, since
                ' both follow whether a second bursary is set.
                If Me.ChangePropertyValue(ItemModel.Bursary2, value) = True Then
                    RaisePropertyChanged(NameOf(Bursary2))
                    RaisePropertyChanged(NameOf(Bursary2_Visible))
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                ' ParentCollection.Modified is set only while Attached, as for every field here.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified(NameOf(Bursary2), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(Bursary2), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary2), "Bursary 2")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Bursary2, checked exactly when a Guid is stored.
    ''' </summary>
    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrValue As Boolean = Bursary2.HasValue

            If value = False Then
                Bursary2 = Nothing
            Else
                ' Both checkboxes draw from the same AvailableBursaryLK, so checking both on a
                ' line gives each the same first entry until one is changed.
                If Me.AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Assigning Bursary2_BursaryLK is the step that ends up giving Bursary2 its
                    ' value; this setter never writes the Guid directly.
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged(NameOf(Bursary2_BursaryLK))
                End If
            End If

            ' Raised even when the message was shown, so the box rereads HasValue and unchecks if
            ' no bursary was set.
            RaisePropertyChanged(NameOf(Bursary2_IsChecked))
            RaisePropertyChanged(NameOf(Bursary2_Visible))
            PropertyModified(NameOf(Bursary2_IsChecked), CurrValue)

        End Set
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' True only when Bursary2 is empty, which hides the field in Maint view.
                        If Bursary2.HasValue = False = True Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Bursary2))
            If s = "" Then
                ' Falls back to the language entry keyed "Bursary2_ToolTip" when the user tooltip
                ' is Nothing or empty.
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary2_ToolTip), "Enter Bursary 2")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "Bursary2Amt ------------------------------------------------"

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue(NameOf(Bursary2Amt), s) = False Then
                ' Culture currency format, e.g. 50 shows as "$50.00" in a dollar culture, unless a
                ' user formatter supplied text.
                s = String.Format("{0:c}", Bursary2Amt)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblBookingLine", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            Else
                ' Nothing converts to 0 for Decimal, so a missing model reads as a zero second
                ' amount.
                Return Nothing
            End If
        End Get

        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Decimal = ItemModel.Bursary2Amt

                ' Bursary2Amt_Formatted is refreshed with the value because its text is built from
                ' it.
                If Me.ChangePropertyValue(ItemModel.Bursary2Amt, value) = True Then
                    RaisePropertyChanged(NameOf(Bursary2Amt))
                    RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified(NameOf(Bursary2Amt), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(Bursary2Amt), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt), "Bursary 2 Amt")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' A zero second amount is hidden in Maint view; other view modes show it
                        ' whatever the value.
                        If Bursary2Amt = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Bursary2Amt))
            If s = "" Then
                s = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt_ToolTip), "Enter Bursary 2 Amt")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "Cost ------------------------------------------------"

    ''' <summary>
    ''' Display text for Cost: a user formatter takes precedence, else the current culture's
    ''' currency format, e.g. 99.9 gives "$99.90".
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue(NameOf(Cost), s) = False Then
                s = String.Format("{0:c}", Cost)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblBookingLine", "Cost")>
    Public Property Cost As Decimal
        Get
            ' Design-mode Cost of 1 lets the designer render the formatted text without a model.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                ' Nothing converts to 0 for Decimal, so a line with no ItemModel reports a Cost of
                ' 0.
                Return Nothing
            End If
        End Get

        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Decimal = ItemModel.Cost

                ' Cost and Cost_Formatted are notified together so the raw and formatted views
                ' never disagree.
                If Me.ChangePropertyValue(ItemModel.Cost, value) = True Then
                    RaisePropertyChanged(NameOf(Cost))
                    RaisePropertyChanged(NameOf(Cost_Formatted))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                ' Flags the owning collection so its header can tell a line cost changed.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' The cost before the change goes to PropertyModified, e.g. 0 when the first cost
                ' is entered.
                Me.PropertyModified(NameOf(Cost), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(Cost), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(Cost), "Cost")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' In Maint view a Cost of exactly 0 hides the field; any non-zero Cost,
                        ' positive or negative, leaves it visible.
                        If Cost = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Cost))
            If s = "" Then
                ' Tooltip text keyed "Cost_ToolTip", used only when UserDefinedToolTip gave
                ' nothing.
                s = XperiosLanguage.GetLanguageString(NameOf(Cost_ToolTip), "Enter Cost")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "CurrentLevel ------------------------------------------------"

    ''' <summary>
    ''' The attribute binds the property to the CurrentLevel column of tblBookingLine with a
    ''' MaxLength of 500; the setter itself does not check that length.
    ''' </summary>
    <VSEditor("tblBookingLine", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode shows a literal marker string so the field has visible text in the
                ' designer.
                Return "(CurrentLevel Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CurrentLevel
            Else
                ' Without a model the string is Nothing, which the visibility test below treats as
                ' empty.
                Return Nothing
            End If
        End Get

        Set(value As String)
            ' An assignment of Nothing is ignored entirely: nothing is written and nothing is
            ' flagged, so the text can be emptied with "" but not set to Nothing through this
            ' property.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim CurrValue As String = ItemModel.CurrentLevel

                    ' Only CurrentLevel is notified; there is no formatted companion for this text
                    ' field.
                    If Me.ChangePropertyValue(ItemModel.CurrentLevel, value) = True Then
                        RaisePropertyChanged(NameOf(CurrentLevel))
                    End If

                    'Mark as modified to ensure header knows if anythings changed
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True

                    ' The old text goes to PropertyModified, possibly Nothing if the model never
                    ' held a value.
                    Me.PropertyModified(NameOf(CurrentLevel), CurrValue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentLevel_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(CurrentLevel), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(CurrentLevel), "Current Level")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CurrentLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CurrentLevel))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' VB string equality treats Nothing and "" alike, so a Maint line with
                        ' either hides the field.
                        If CurrentLevel = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property CurrentLevel_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(CurrentLevel))
            If s = "" Then
                ' Tooltip key "CurrentLevel_ToolTip", used when no user tooltip is set.
                s = XperiosLanguage.GetLanguageString(NameOf(CurrentLevel_ToolTip), "Enter Current Level")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "Delayed ------------------------------------------------"

    ''' <summary>
    ''' Nullable flag from ItemModel.Delayed; Nothing, True and False are three distinct states
    ''' here.
    ''' </summary>
    <VSEditor("tblBookingLine", "Delayed")>
    Public Property Delayed As Boolean?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns False, which still has a value, so Delayed_IsChecked reads
                ' True in the designer.
                Return False
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.Delayed.HasValue = True Then
                    ' A stored value is returned as is; an empty one and a missing model both give
                    ' Nothing.
                    Return ItemModel.Delayed
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set(value As Boolean?)
            If ItemModel IsNot Nothing Then
                ' Old nullable value kept for PropertyModified before the model field is changed.
                Dim CurrValue As Boolean? = ItemModel.Delayed

                If Me.ChangePropertyValue(ItemModel.Delayed, value) = True Then
                    RaisePropertyChanged(NameOf(Delayed))
                    RaisePropertyChanged(NameOf(Delayed_Visible))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                ' As elsewhere, the parent collection is flagged only for an attached line.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified(NameOf(Delayed), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property Delayed_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(Delayed), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(Delayed), "Delayed")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checked means a value is stored, not that it is True, so a stored False also reads as
    ''' checked.
    ''' </summary>
    Public Property Delayed_IsChecked As Boolean
        Get
            Return Delayed.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrValue As Boolean = Delayed.HasValue
            RaisePropertyChanged(NameOf(Delayed_IsChecked))
            RaisePropertyChanged(NameOf(Delayed_Visible))
            PropertyModified(NameOf(Delayed_IsChecked), CurrValue)

        End Set
    End Property

    ''' <summary>
    ''' Hide and Show from the user hook still apply, but Notspecified reaches Return True in every
    ''' view mode, because the Maint branch makes no test.
    ''' </summary>
    Public ReadOnly Property Delayed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Delayed))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Delayed_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Delayed))
            If s = "" Then
                ' Tooltip key "Delayed_ToolTip", used when the user tooltip is Nothing or empty.
                s = XperiosLanguage.GetLanguageString(NameOf(Delayed_ToolTip), "Enter Delayed")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "DelegateQty ------------------------------------------------"

    ''' <summary>
    ''' Whole-number count from ItemModel.DelegateQty, bound to the DelegateQty column of
    ''' tblBookingLine.
    ''' </summary>
    <VSEditor("tblBookingLine", "DelegateQty")>
    Public Property DelegateQty As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode reports a quantity of 1 without touching ItemModel.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateQty
            Else
                ' Nothing converts to 0 for Integer, so a missing model reads as a quantity of 0.
                Return Nothing
            End If
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Integer = ItemModel.DelegateQty

                ' Only DelegateQty is notified; nothing else shown derives from it.
                If Me.ChangePropertyValue(ItemModel.DelegateQty, value) = True Then
                    RaisePropertyChanged(NameOf(DelegateQty))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                ' The line is flagged modified even when ChangePropertyValue reports no change,
                ' e.g. setting 3 over 3.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified(NameOf(DelegateQty), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property DelegateQty_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(DelegateQty), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateQty), "Delegate Qty")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DelegateQty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DelegateQty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' In Maint view a quantity of 0 hides the field, while 1 or more, or a
                        ' negative value, shows it.
                        If DelegateQty = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property DelegateQty_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(DelegateQty))
            If s = "" Then
                ' Tooltip key "DelegateQty_ToolTip", used when no user tooltip exists.
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateQty_ToolTip), "Enter Delegate Qty")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "DelegateType1Qty ------------------------------------------------"

    ''' <summary>
    ''' Count for delegate type 1, with the same read, write and tracking path as DelegateQty; the
    ''' setter does not relate it to the other quantities.
    ''' </summary>
    <VSEditor("tblBookingLine", "DelegateType1Qty")>
    Public Property DelegateType1Qty As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType1Qty
            Else
                ' Nothing here yields 0, the Integer default.
                Return Nothing
            End If
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Integer = ItemModel.DelegateType1Qty

                ' Notifies only DelegateType1Qty; DelegateType1Qty_Visible is not raised, so a
                ' view must reread it on its own after the count changes.
                If Me.ChangePropertyValue(ItemModel.DelegateType1Qty, value) = True Then
                    RaisePropertyChanged(NameOf(DelegateType1Qty))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' Reports the previous count, e.g. 0 when the first type-1 delegate is added.
                Me.PropertyModified(NameOf(DelegateType1Qty), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property DelegateType1Qty_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(DelegateType1Qty), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateType1Qty), "Delegate Type 1 Qty")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DelegateType1Qty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DelegateType1Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' A Maint line with no type-1 delegates hides this field.
                        If DelegateType1Qty = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property DelegateType1Qty_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(DelegateType1Qty))
            If s = "" Then
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateType1Qty_ToolTip), "Enter Delegate Type 1 Qty")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "DelegateType2Qty ------------------------------------------------"

    ''' <summary>
    ''' Count for delegate type 2, stored independently of DelegateQty and the other type counts.
    ''' </summary>
    <VSEditor("tblBookingLine", "DelegateType2Qty")>
    Public Property DelegateType2Qty As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType2Qty
            Else
                Return Nothing
            End If
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Integer = ItemModel.DelegateType2Qty

                ' The flags and PropertyModified below run whether or not this returns True.
                If Me.ChangePropertyValue(ItemModel.DelegateType2Qty, value) = True Then
                    RaisePropertyChanged(NameOf(DelegateType2Qty))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' The count before the change goes to PropertyModified after all flags are set.
                Me.PropertyModified(NameOf(DelegateType2Qty), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property DelegateType2Qty_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(DelegateType2Qty), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateType2Qty), "Delegate Type 2 Qty")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DelegateType2Qty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DelegateType2Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' In Maint view a zero type-2 count hides the field; other modes show it.
                        If DelegateType2Qty = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property DelegateType2Qty_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(DelegateType2Qty))
            If s = "" Then
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateType2Qty_ToolTip), "Enter Delegate Type 2 Qty")
            End If
            Return s
        End Get
    End Property

#End Region
#Region "DelegateType3Qty ------------------------------------------------"

    ''' <summary>
    ''' Count for delegate type 3, following the same pattern as the other quantity fields.
    ''' </summary>
    <VSEditor("tblBookingLine", "DelegateType3Qty")>
    Public Property DelegateType3Qty As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType3Qty
            Else
                Return Nothing
            End If
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrValue As Integer = ItemModel.DelegateType3Qty

                ' Only DelegateType3Qty is notified here.
                If Me.ChangePropertyValue(ItemModel.DelegateType3Qty, value) = True Then
                    RaisePropertyChanged(NameOf(DelegateType3Qty))
                End If

                'Mark as modified to ensure header knows if anythings changed
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' Last step, so PropertyModified sees the line already marked modified.
                Me.PropertyModified(NameOf(DelegateType3Qty), CurrValue)
            End If

        End Set
    End Property

    Public ReadOnly Property DelegateType3Qty_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(DelegateType3Qty), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateType3Qty), "Delegate Type 3 Qty")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DelegateType3Qty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DelegateType3Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
                        ' A zero type-3 count hides the field in Maint view; with 2 delegates it
                        ' stays visible.
                        If DelegateType3Qty = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(DelegateType3Qty))
            If s = "" Then
                ' Tooltip key "DelegateType3Qty_ToolTip", used when the user tooltip is Nothing or
                ' empty.
                s = XperiosLanguage.GetLanguageString(NameOf(DelegateType3Qty_ToolTip), "Enter Delegate Type 3 Qty")
            End If
            Return s
        End Get
    End Property

#End Region

#End Region

End Class
