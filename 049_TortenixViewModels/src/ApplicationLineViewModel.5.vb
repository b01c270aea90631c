' Exposes the application line's bursary, payment and option fields as bindable properties over
' ItemModel, with a caption, a tooltip, a visibility flag and, for some fields, a formatted text
' or a checkbox beside each one. Each value setter writes through ChangePropertyValue, then flags
' ItemModel, the parent collection when attached, and the view model itself as modified before
' handing the old value to PropertyModified. The _IsChecked properties sit on top of nullable
' values: they report HasValue and, when set, clear or seed the value and then re-raise their own
' and the _Visible notifications. Captions and tooltips prefer user-defined text and fall back to
' built-in defaults, and visibility comes from UserCodeCheckVisibility combined with the current
' ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region " Public Properties "

    ''' <summary>
    ''' Checkbox view of whether Bursary2 holds a value. The getter is HasValue alone, so after any
    ''' set the bound checkbox shows the state the data actually reached rather than what the user
    ''' clicked.
    ''' </summary>
    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Me.Bursary2.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the state the checkbox had
            ' when the user clicked.
            Dim oldValue = Me.Bursary2.HasValue
            If value = False Then
                Me.Bursary2 = Nothing
            Else
                ' With an empty lookup list the user gets a message and nothing is assigned, so
                ' Bursary2 keeps no value and the getter goes on returning False.
                If Me.AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Me.Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Checking the box selects the first available lookup entry as the default.
                    ' For example, with three entries, index 0 is chosen and the user can change
                    ' it afterwards through Bursary2_BursaryLK.
                    Me.Bursary2_BursaryLK = Me.AvailableBursaryLK(0)
                    Me.RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            ' These notifications are raised on every path, including the empty-lookup path, so
            ' the UI rereads the checkbox and the visibility of the field after each click.
            Me.RaisePropertyChanged("Bursary2_IsChecked")
            Me.RaisePropertyChanged("Bursary2_Visible")
            Me.PropertyModified(Of Boolean)("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when it reports True through its ByRef argument.
    ''' Otherwise GetTextString is asked for the "Bursary2" key with "Bursary 2" as the fallback
    ''' text.
    ''' </summary>
    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("Bursary2", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Maps the visibility rule from UserCodeCheckVisibility to a Boolean. Hidden and Visible are
    ''' absolute. ViewMode hides the field only in read-only View mode when it holds nothing, so an
    ''' empty Bursary2 is hidden when viewing but still shown when editing.
    ''' </summary>
    Public ReadOnly Property Bursary2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not listed above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip uses user-defined text when there is any. In Visual Basic, comparing a string
    ''' with "" is also True for Nothing, so a Nothing result falls back to the default as well.
    ''' </summary>
    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("Bursary2")
            If sValue = "" Then
                sValue = "Enter Bursary2"
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Uses the custom formatted text when UserGetFormattedValue supplies it. Otherwise the amount
    ''' is formatted as currency in the current culture, so 1234.5 under en-US becomes "$1,234.50".
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim sValue As String = ""
            If Me.UserGetFormattedValue("Bursary1Amt", sValue) = False Then
                sValue = String.Format("{0:c}", Me.Bursary1Amt)
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the Bursary1Amt column of tblApplicationLine.
    ''' In design mode the getter returns 1 so designers show a sample amount without a model.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then Return 1
            ' An unbound view model reads as 0, which View-mode visibility then treats as empty.
            If Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Bursary1Amt
            End If
        End Get
        Set(value As Decimal)
            ' The setter reads ItemModel directly, so a model must be attached before any
            ' assignment.
            Dim oldValue = Me.ItemModel.Bursary1Amt
            ' ChangePropertyValue updates ItemModel.Bursary1Amt and returns True when it applied a
            ' change. Only then are the value and its formatted text re-announced, so the
            ' displayed currency string stays in step.
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                Me.RaisePropertyChanged("Bursary1Amt")
                Me.RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ' These steps run even when ChangePropertyValue returned False, so assigning the
            ' current value again still marks the model, the parent collection and this item as
            ' modified.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to it, so a
            ' detached line does not touch ParentCollection.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Decimal)("Bursary1Amt", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption for Bursary1Amt is "Bursary 1Amt" unless GetTextString holds text under
    ''' the key.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("Bursary1Amt", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' The same rule as the other _Visible properties, with zero counting as empty for this amount.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an amount of exactly 0 hides the field. Any non-zero value,
                        ' negative ones included, keeps it shown, so 0.01 is visible.
                        If Me.Bursary1Amt = 0 Then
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
    ''' The default tooltip is "Enter Bursary1Amt" when no user-defined tooltip is set.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("Bursary1Amt")
            If sValue = "" Then
                sValue = "Enter Bursary1Amt"
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' The same currency fallback as Bursary1Amt_Formatted, driven by Bursary2Amt. In design mode
    ''' the getter's value of 1 renders as one currency unit.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim sValue As String = ""
            If Me.UserGetFormattedValue("Bursary2Amt", sValue) = False Then
                sValue = String.Format("{0:c}", Me.Bursary2Amt)
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Bursary1Amt, backed by ItemModel.Bursary2Amt: 1 in design mode and 0 when no model
    ''' is bound.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Bursary2Amt
            End If
        End Get
        Set(value As Decimal)
            ' ItemModel must be non-null here, as in the other setters.
            Dim oldValue = Me.ItemModel.Bursary2Amt
            ' A successful change also re-announces Bursary2Amt_Formatted, because that text is
            ' computed from this value on each read.
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                Me.RaisePropertyChanged("Bursary2Amt")
                Me.RaisePropertyChanged("Bursary2Amt_Formatted")
            End If
            ' The modified flags and PropertyModified follow whether or not the stored value
            ' changed.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Decimal)("Bursary2Amt", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Bursary 2Amt" under the "Bursary2Amt" key.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("Bursary2Amt", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' A zero amount is hidden only when ViewMode is View and the visibility rule is ViewMode.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The test is exact equality with zero, so any non-zero decimal counts as
                        ' a value.
                        If Me.Bursary2Amt = 0 Then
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
    ''' The fallback tooltip is used whenever UserDefinedToolTip returns empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("Bursary2Amt")
            If sValue = "" Then
                sValue = "Enter Bursary2Amt"
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' The custom formatted text wins. Otherwise a date is rendered in the "dd-MMM-yy" pattern, and
    ''' an unset date gives an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Dim sValue As String = ""
            If Me.UserGetFormattedValue("PaymentDueBy", sValue) = False Then
                ' With no date, sValue stays "", so the bound text is blank rather than a default
                ' date.
                If Me.PaymentDueBy.HasValue Then
                    ' The UI culture supplies the month abbreviation, so the fifth of March
                    ' renders as "05-Mar-" followed by the two-digit year under an English UI
                    ' culture and with a localized month name elsewhere.
                    sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDueBy)
                End If
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable date backed by ItemModel.PaymentDueBy. Design mode returns a fixed sample date,
    ''' and both a missing model and a missing date return Nothing.
    ''' </summary>
    <VSEditor("tblApplicationLine", "PaymentDueBy")>
    Public Property PaymentDueBy() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            ' The HasValue check returns an empty Nullable explicitly instead of passing the
            ' stored value through.
            If Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.PaymentDueBy.HasValue = True Then
                    Return Me.ItemModel.PaymentDueBy
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            ' Create Old value
            Dim oldValue = Me.ItemModel.PaymentDueBy
            ' On a real change, PaymentDueBy_Formatted is re-announced along with the value
            ' because its text derives from the date.
            If Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                Me.RaisePropertyChanged("PaymentDueBy")
                Me.RaisePropertyChanged("PaymentDueBy_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while attached, and the view model is always
            ' flagged.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' The old value goes to PropertyModified as a nullable date, so clearing a set date
            ' reports the earlier date as the old value.
            Me.PropertyModified(Of DateTime?)("PaymentDueBy", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Payment Due By".
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("PaymentDueBy", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("PaymentDueBy", "Payment Due By")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over the nullable PaymentDueBy: it reports True whenever a date is stored.
    ''' </summary>
    Public Property PaymentDueBy_IsChecked As Boolean
        Get
            Return Me.PaymentDueBy.HasValue
        End Get
        Set(value As Boolean)
            ' Recorded before the assignment below, which goes through the PaymentDueBy setter and
            ' changes HasValue.
            Dim oldValue = Me.PaymentDueBy.HasValue
            If value = False Then
                Me.PaymentDueBy = Nothing
            Else
                ' Checking stores today's date with its time at midnight, using Now.Date. Because
                ' this goes through the PaymentDueBy setter, that setter's own notifications and
                ' modified flags apply too.
                Me.PaymentDueBy = Now.Date
            End If
            ' The checkbox and visibility notifications follow the date change, so a bound
            ' visibility rereads the new HasValue.
            Me.RaisePropertyChanged("PaymentDueBy_IsChecked")
            Me.RaisePropertyChanged("PaymentDueBy_Visible")
            Me.PropertyModified(Of Boolean)("PaymentDueBy_IsChecked", oldValue, True)
        End Set
    End Property



    ''' <summary>
    ''' Under the ViewMode rule, an unset due date is hidden only in View mode. In edit modes the
    ''' field always shows so a date can be entered.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Is Nothing on a Nullable tests for no value, the same as Not HasValue.
                        If Me.PaymentDueBy Is Nothing Then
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
    ''' The fallback tooltip is "Enter PaymentDueBy".
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("PaymentDueBy")
            If sValue = "" Then
                sValue = "Enter PaymentDueBy"
            End If
            Return sValue
        End Get
    End Property


    ''' <summary>
    ''' A nullable Boolean backed by ItemModel.RequestReason: False in design mode, and Nothing when
    ''' there is no model or no stored value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "RequestReason")>
    Public Property RequestReason() As System.Nullable(Of Boolean)
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.RequestReason.HasValue = True Then
                    Return Me.ItemModel.RequestReason
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            ' Create Old value
            Dim oldValue = Me.ItemModel.RequestReason
            ' Only RequestReason itself is re-announced on change, because this field has no
            ' formatted companion.
            If Me.ChangePropertyValue(Of System.Nullable(Of Boolean))(Me.ItemModel.RequestReason, value, "RequestReason") Then
                Me.RaisePropertyChanged("RequestReason")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified(Of Boolean?)("RequestReason", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Request Reason".
    ''' </summary>
    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("RequestReason", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("RequestReason", "Request Reason")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Reports whether RequestReason holds True or False at all, regardless of which.
    ''' </summary>
    Public Property RequestReason_IsChecked As Boolean
        Get
            Return Me.RequestReason.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.RequestReason.HasValue


            ' Only unchecking changes data here: it clears RequestReason through its setter, which
            ' raises the value notification and sets the modified flags.
            If value = False Then
                Me.RequestReason = Nothing
            Else

            End If


            Me.RaisePropertyChanged("RequestReason_IsChecked")
            Me.RaisePropertyChanged("RequestReason_Visible")
            Me.PropertyModified(Of Boolean)("RequestReason_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under the ViewMode rule this field is shown in every view mode, whatever its value. Only
    ''' Hidden or an unlisted result from UserCodeCheckVisibility hides it.
    ''' </summary>
    Public ReadOnly Property RequestReason_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter RequestReason".
    ''' </summary>
    Public ReadOnly Property RequestReason_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("RequestReason")
            If sValue = "" Then
                sValue = "Enter RequestReason"
            End If
            Return sValue
        End Get
    End Property


    ''' <summary>
    ''' A plain Boolean backed by ItemModel.RequestExperience, returning False in design mode.
    ''' </summary>
    <VSEditor("tblApplicationLine", "RequestExperience")>
    Public Property RequestExperience() As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If Me.ItemModel Is Nothing Then
                ' Returning Nothing from a Boolean property yields False in Visual Basic, so an
                ' unbound view model reads as False.
                Return Nothing
            Else
                Return Me.ItemModel.RequestExperience
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The old value is read from ItemModel before ChangePropertyValue runs, so the setter
            ' needs a bound model.
            Dim oldValue = Me.ItemModel.RequestExperience
            If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.RequestExperience, value, "RequestExperience") Then
                Me.RaisePropertyChanged("RequestExperience")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Boolean)("RequestExperience", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Request Experience".
    ''' </summary>
    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("RequestExperience", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("RequestExperience", "Request Experience")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' ViewMode results show the field in both view and edit modes, so only Hidden or an unlisted
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property RequestExperience_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter RequestExperience".
    ''' </summary>
    Public ReadOnly Property RequestExperience_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("RequestExperience")
            If sValue = "" Then
                sValue = "Enter RequestExperience"
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' A Byte backed by ItemModel.OverCapacityOption. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblApplicationLine", "OverCapacityOption")>
    Public Property OverCapacityOption() As Byte
        Get
            If Bootstrapper.isDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing Then
                ' Nothing converts to 0 for a Byte, so an unbound view model reports option 0.
                Return Nothing
            Else
                Return Me.ItemModel.OverCapacityOption
            End If
        End Get
        Set(ByVal value As Byte)
            ' The old value is captured as a Byte for PropertyModified before the model changes.
            Dim oldValue = Me.ItemModel.OverCapacityOption
            ' The value and its notification change only when ChangePropertyValue applies it. The
            ' modified flags below are set on every assignment.
            If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.OverCapacityOption, value, "OverCapacityOption") Then
                Me.RaisePropertyChanged("OverCapacityOption")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Byte)("OverCapacityOption", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Over Capacity Option".
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("OverCapacityOption", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("OverCapacityOption", "Over Capacity Option")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' ViewMode does not hide this field even when viewing, so option 0 is still shown.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter OverCapacityOption".
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("OverCapacityOption")
            If sValue = "" Then
                sValue = "Enter OverCapacityOption"
            End If
            Return sValue
        End Get
    End Property


    ''' <summary>
    ''' A Boolean backed by ItemModel.IsOverCapacity: False in design mode, and False when there is
    ''' no model because Nothing converts to False.
    ''' </summary>
    <VSEditor("tblApplicationLine", "IsOverCapacity")>
    Public Property IsOverCapacity() As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.IsOverCapacity
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The setter follows the shared pattern and needs ItemModel to be set.
            Dim oldValue = Me.ItemModel.IsOverCapacity
            If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.IsOverCapacity, value, "IsOverCapacity") Then
                Me.RaisePropertyChanged("IsOverCapacity")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Boolean)("IsOverCapacity", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Is Over Capacity".
    ''' </summary>
    Public ReadOnly Property IsOverCapacity_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("IsOverCapacity", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("IsOverCapacity", "Is Over Capacity")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in both view and edit modes under the ViewMode rule. Only Hidden or an unlisted result
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property IsOverCapacity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsOverCapacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter IsOverCapacity".
    ''' </summary>
    Public ReadOnly Property IsOverCapacity_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("IsOverCapacity")
            If sValue = "" Then
                sValue = "Enter IsOverCapacity"
            End If
            Return sValue
        End Get
    End Property


    ''' <summary>
    ''' A Boolean backed by ItemModel.EvidenceRequired, which reads False when there is no model or
    ''' in design mode.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EvidenceRequired")>
    Public Property EvidenceRequired() As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.EvidenceRequired
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The change is applied only through ChangePropertyValue, while the modified flags and
            ' PropertyModified follow unconditionally.
            Dim oldValue = Me.ItemModel.EvidenceRequired
            If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.EvidenceRequired, value, "EvidenceRequired") Then
                Me.RaisePropertyChanged("EvidenceRequired")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Boolean)("EvidenceRequired", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Evidence Required".
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("EvidenceRequired", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("EvidenceRequired", "Evidence Required")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, a False value is never treated as empty here, so the field stays
    ''' visible while viewing.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter EvidenceRequired".
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("EvidenceRequired")
            If sValue = "" Then
                sValue = "Enter EvidenceRequired"
            End If
            Return sValue
        End Get
    End Property


    ''' <summary>
    ''' A Boolean backed by ItemModel.OfferInstallments, which reads False in design mode and when
    ''' there is no model.
    ''' </summary>
    <VSEditor("tblApplicationLine", "OfferInstallments")>
    Public Property OfferInstallments() As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.OfferInstallments
            End If
        End Get
        Set(ByVal value As Boolean)
            ' A bound ItemModel is required. Assigning the same value still marks the line and its
            ' attached parent collection as modified.
            Dim oldValue = Me.ItemModel.OfferInstallments
            If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.OfferInstallments, value, "OfferInstallments") Then
                Me.RaisePropertyChanged("OfferInstallments")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Boolean)("OfferInstallments", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Offer Installments".
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("OfferInstallments", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("OfferInstallments", "Offer Installments")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless the user code returns Hidden or a value not listed.
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter OfferInstallments".
    ''' </summary>
    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("OfferInstallments")
            If sValue = "" Then
                sValue = "Enter OfferInstallments"
            End If
            Return sValue
        End Get
    End Property


    ''' <summary>
    ''' A nullable Boolean backed by ItemModel.AskAuditionQuestions, where Nothing means no answer
    ''' is stored. Design mode returns False.
    ''' </summary>
    <VSEditor("tblApplicationLine", "AskAuditionQuestions")>
    Public Property AskAuditionQuestions() As System.Nullable(Of Boolean)
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.AskAuditionQuestions.HasValue = True Then
                    Return Me.ItemModel.AskAuditionQuestions
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            ' Create Old value
            Dim oldValue = Me.ItemModel.AskAuditionQuestions
            ' On a real change, only the value notification is raised, since no formatted text
            ' depends on it.
            If Me.ChangePropertyValue(Of System.Nullable(Of Boolean))(Me.ItemModel.AskAuditionQuestions, value, "AskAuditionQuestions") Then
                Me.RaisePropertyChanged("AskAuditionQuestions")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified(Of Boolean?)("AskAuditionQuestions", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is "Ask Audition Questions".
    ''' </summary>
    Public ReadOnly Property AskAuditionQuestions_Label As String
        Get
            Dim sValue As String = ""
            If Me.UserGetLabelDsc("AskAuditionQuestions", sValue) = False Then
                sValue = EnsembleViewModel.GetTextString("AskAuditionQuestions", "Ask Audition Questions")
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' True whenever AskAuditionQuestions holds either True or False.
    ''' </summary>
    Public Property AskAuditionQuestions_IsChecked As Boolean
        Get
            Return Me.AskAuditionQuestions.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.AskAuditionQuestions.HasValue


            ' Unchecking clears the value through the AskAuditionQuestions setter. The checked
            ' branch assigns nothing, so the getter keeps reporting the stored state.
            If value = False Then
                Me.AskAuditionQuestions = Nothing
            Else

            End If


            ' Raised after the change so the checkbox and visibility rebind to the current
            ' HasValue.
            Me.RaisePropertyChanged("AskAuditionQuestions_IsChecked")
            Me.RaisePropertyChanged("AskAuditionQuestions_Visible")
            Me.PropertyModified(Of Boolean)("AskAuditionQuestions_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A cleared value does not hide this field even in View mode, so only Hidden or an unlisted
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property AskAuditionQuestions_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AskAuditionQuestions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewMode
                    If Me.ViewMode = ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback tooltip is "Enter AskAuditionQuestions".
    ''' </summary>
    Public ReadOnly Property AskAuditionQuestions_ToolTip As String
        Get
            Dim sValue = Me.UserDefinedToolTip("AskAuditionQuestions")
            If sValue = "" Then
                sValue = "Enter AskAuditionQuestions"
            End If
            Return sValue
        End Get
    End Property
#End Region

End Class
