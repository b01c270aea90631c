' Exposes a set of booking-line fields from the underlying ItemModel to a data-bound UI, each as a
' value property with companion label, tooltip and visibility properties, and for some fields
' formatted-text and checkbox properties. Value getters read from ItemModel or return placeholders
' in design mode. Setters write through ChangePropertyValue and raise change notifications only on
' a real change. After that they always flag the model, the parent collection and the view model
' as modified, and pass the old value to PropertyModified. Companion properties first ask the
' user-customisation hooks (UserGetLabelDsc, UserDefinedToolTip, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to language strings or built-in rules only when those
' hooks give nothing. In EditUI mode an empty field is hidden unless an override says otherwise,
' so setters also raise the matching _Visible notification where visibility depends on whether a
' value is present.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class BookingLineViewModel

#Region "Properties"

    ''' <summary>
    ''' Visibility is decided in two tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Only Notspecified falls through to the view-mode rule, where EditUI hides the
    ''' field while LedgerCode is Nothing and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("LedgerCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            Dim _hidden As Boolean = (LedgerCode Is Nothing)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified, and in that case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence, and the language lookup runs only when it comes
    ''' back empty. Because VB treats Nothing = "" as True, a Nothing result also triggers the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property LedgerCode_ToolTip() As String
        Get
            Dim idstr As String = "LedgerCode"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 50 in the VSEditor attribute is editor metadata; the setter itself does not
    ''' truncate or check the length.
    ''' </summary>
    <VSEditor("tblBookingLine", "LedgerCodeRef", MaxLength:=50)>
    Public Property LedgerCodeRef As String
        Get
            ' In design mode a fixed placeholder is shown so the designer has text without any
            ' ItemModel. At runtime a missing ItemModel yields Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.LedgerCodeRef
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An assignment of Nothing is ignored, so this property cannot be set to Nothing
            ' through the view model; assign "" to blank it. With no ItemModel the assignment is
            ' also dropped.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' below receives the pre-change value rather than the new one.
                Dim _before As String = ItemModel.LedgerCodeRef
                ' ChangePropertyValue reports whether the value differed, and PropertyChanged is
                ' raised only in that case. Reassigning the same text therefore does not refresh
                ' bindings.
                Dim _changed As Boolean = Me.ChangePropertyValue(Of String)(ItemModel.LedgerCodeRef, value, "LedgerCodeRef")
                If _changed Then
                    Me.RaisePropertyChanged("LedgerCodeRef")
                End If

                ' These steps run whether or not the value changed. Assigning an identical value
                ' still marks the model, the parent collection and the view model as modified, and
                ' still records a PropertyModified entry.
                ItemModel.MarkAsModified()
                ' ParentCollection is reached only when Attached is True; a detached line updates
                ' only its own flags.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("LedgerCodeRef", _before, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills LabelDsc and returns True when a custom label exists. Otherwise the
    ''' label comes from the language table under the bare field name, with the English text as
    ''' default.
    ''' </summary>
    Public ReadOnly Property LedgerCodeRef_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("LedgerCodeRef", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCodeRef_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("LedgerCodeRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' In VB, comparing a String to "" with = is True for both "" and
                            ' Nothing. In EditUI the field therefore hides whether the model holds
                            ' an empty string or no value at all.
                            Dim _hidden As Boolean = (LedgerCodeRef = "")
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCodeRef_ToolTip() As String
        Get
            Dim idstr As String = "LedgerCodeRef"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("LedgerCodeRef_ToolTip", "Enter Ledger Code Ref")
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' A nullable GUID. The getter returns Nothing both when ItemModel is missing and when the
    ''' model's value has no value.
    ''' </summary>
    <VSEditor("tblBookingLine", "LinkedHireRemission")>
    Public Property LinkedHireRemission As Guid?
        Get
            ' Design mode returns a fixed placeholder GUID and never touches ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.LinkedHireRemission.HasValue Then
                        Return ItemModel.LinkedHireRemission
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, this setter accepts Nothing and clears the value.
            If Not ItemModel Is Nothing Then
                Dim _before As Guid? = ItemModel.LinkedHireRemission
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Guid?)(ItemModel.LinkedHireRemission, value, "LinkedHireRemission")
                If _changed Then
                    Me.RaisePropertyChanged("LinkedHireRemission")
                    ' In EditUI, visibility depends on whether a value is present, so a change
                    ' must also refresh LinkedHireRemission_Visible. For example, clearing a set
                    ' GUID flips it from True to False.
                    Me.RaisePropertyChanged("LinkedHireRemission_Visible")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("LinkedHireRemission", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkedHireRemission_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("LinkedHireRemission", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("LinkedHireRemission", "Linked Hire Remission")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of whether a value is present. Unchecking clears the GUID through the
    ''' LinkedHireRemission setter, which does its own modified bookkeeping. Checking assigns
    ''' nothing, so the box reads back False until other code sets a GUID.
    ''' </summary>
    Public Property LinkedHireRemission_IsChecked() As Boolean
        Get
            Return LinkedHireRemission.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The state is captured before any clearing so PropertyModified records the prior
            ' checkbox state.
            Dim _before As Boolean = (LinkedHireRemission.HasValue)
            Select Case value
                Case False
                    LinkedHireRemission = Nothing
            End Select
            ' These notifications fire on every assignment, even when the checkbox already had
            ' that state, because this setter does not compare the old and new values.
            Me.RaisePropertyChanged("LinkedHireRemission_IsChecked")
            Me.RaisePropertyChanged("LinkedHireRemission_Visible")
            Me.PropertyModified(Of Boolean)("LinkedHireRemission_IsChecked", _before, True)
        End Set
    End Property

    ''' <summary>
    ''' Kept current by the LinkedHireRemission and LinkedHireRemission_IsChecked setters, which
    ''' both raise this property's change notification.
    ''' </summary>
    Public ReadOnly Property LinkedHireRemission_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("LinkedHireRemission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            Dim _hidden As Boolean = (LinkedHireRemission Is Nothing)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LinkedHireRemission_ToolTip() As String
        Get
            Dim idstr As String = "LinkedHireRemission"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("LinkedHireRemission_ToolTip", "Enter Linked Hire Remission")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied format wins. Otherwise the amount uses the "c" currency format of the
    ''' current culture; for example, 12.5 shows as $12.50 under an en-US culture.
    ''' </summary>
    Public ReadOnly Property LinkedHireRemissionAmt_Formatted() As String
        Get
            Dim _formattedValue As String = ""
            Dim _knownFormat As Boolean = Me.UserGetFormattedValue("LinkedHireRemissionAmt", _formattedValue)
            If Not _knownFormat Then
                _formattedValue = String.Format("{0:c}", LinkedHireRemissionAmt)
            End If
            Return _formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Decimal is a value type, so this property has no empty state. Zero is what the visibility
    ''' rule treats as absent.
    ''' </summary>
    <VSEditor("tblBookingLine", "LinkedHireRemissionAmt")>
    Public Property LinkedHireRemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.LinkedHireRemissionAmt
                End If
                ' Nothing converted to Decimal is 0. With no ItemModel the getter returns 0, which
                ' in EditUI also hides the field.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim _before As Decimal = ItemModel.LinkedHireRemissionAmt
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Decimal)(ItemModel.LinkedHireRemissionAmt, value, "LinkedHireRemissionAmt")
                If _changed Then
                    Me.RaisePropertyChanged("LinkedHireRemissionAmt")
                    ' The formatted text is derived from this value, so its binding must be told
                    ' to re-read when the amount changes.
                    Me.RaisePropertyChanged("LinkedHireRemissionAmt_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("LinkedHireRemissionAmt", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkedHireRemissionAmt_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("LinkedHireRemissionAmt", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("LinkedHireRemissionAmt", "Linked Hire Remission Amt")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LinkedHireRemissionAmt_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("LinkedHireRemissionAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' In EditUI a zero amount hides the field. A negative amount such as
                            ' -5 is not zero, so it stays visible.
                            Dim _hidden As Boolean = (LinkedHireRemissionAmt = 0)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LinkedHireRemissionAmt_ToolTip() As String
        Get
            Dim idstr As String = "LinkedHireRemissionAmt"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("LinkedHireRemissionAmt_ToolTip", "Enter Linked Hire Remission Amt")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two-step format as the other currency fields: a custom format first, then "c"
    ''' in the current culture. For example, 3 shows as $3.00 under en-US.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted() As String
        Get
            Dim _formattedValue As String = ""
            Dim _knownFormat As Boolean = Me.UserGetFormattedValue("MultiDiscount", _formattedValue)
            If Not _knownFormat Then
                _formattedValue = String.Format("{0:c}", MultiDiscount)
            End If
            Return _formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows 1 as a sample value, so the designer displays formatted currency text
    ''' instead of a blank.
    ''' </summary>
    <VSEditor("tblBookingLine", "MultiDiscount")>
    Public Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.MultiDiscount
                End If
                ' Nothing converted to Decimal is 0, so a missing ItemModel reads as a zero
                ' discount.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim _before As Decimal = ItemModel.MultiDiscount
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Decimal)(ItemModel.MultiDiscount, value, "MultiDiscount")
                If _changed Then
                    Me.RaisePropertyChanged("MultiDiscount")
                    Me.RaisePropertyChanged("MultiDiscount_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("MultiDiscount", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MultiDiscount_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("MultiDiscount", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' A zero discount hides the field in EditUI; any non-zero value,
                            ' including a negative one, shows it.
                            Dim _hidden As Boolean = (MultiDiscount = 0)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_ToolTip() As String
        Get
            Dim idstr As String = "MultiDiscount"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 1 marks this as a single-character code in the editor metadata; the setter
    ''' does not enforce it.
    ''' </summary>
    <VSEditor("tblBookingLine", "MultiDiscountType", MaxLength:=1)>
    Public Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.MultiDiscountType
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other string fields, Nothing is ignored, so clearing the value needs "".
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim _before As String = ItemModel.MultiDiscountType
                Dim _changed As Boolean = Me.ChangePropertyValue(Of String)(ItemModel.MultiDiscountType, value, "MultiDiscountType")
                If _changed Then
                    Me.RaisePropertyChanged("MultiDiscountType")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("MultiDiscountType", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("MultiDiscountType", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscountType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' Both "" and Nothing count as empty here under VB string comparison.
                            Dim _hidden As Boolean = (MultiDiscountType = "")
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property MultiDiscountType_ToolTip() As String
        Get
            Dim idstr As String = "MultiDiscountType"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("MultiDiscountType_ToolTip", "Enter Multi Discount Type")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Unlike the currency fields, the fallback uses plain "{0}" general formatting. A Single such
    ''' as 0.25 shows as 0.25, with the current culture's decimal separator and no currency symbol.
    ''' </summary>
    Public ReadOnly Property MultiDiscountValue_Formatted() As String
        Get
            Dim _formattedValue As String = ""
            Dim _knownFormat As Boolean = Me.UserGetFormattedValue("MultiDiscountValue", _formattedValue)
            If Not _knownFormat Then
                _formattedValue = String.Format("{0}", MultiDiscountValue)
            End If
            Return _formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Stored as Single, so values are binary floating point; a value like 0.1 is held only
    ''' approximately.
    ''' </summary>
    <VSEditor("tblBookingLine", "MultiDiscountValue")>
    Public Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.MultiDiscountValue
                End If
                ' Nothing converted to Single is 0, so a missing ItemModel reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If Not ItemModel Is Nothing Then
                Dim _before As Single = ItemModel.MultiDiscountValue
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Single)(ItemModel.MultiDiscountValue, value, "MultiDiscountValue")
                If _changed Then
                    Me.RaisePropertyChanged("MultiDiscountValue")
                    Me.RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Single)("MultiDiscountValue", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("MultiDiscountValue", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscountValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' This is an exact comparison with 0, so only a true zero hides the
                            ' field; a tiny non-zero Single stays visible.
                            Dim _hidden As Boolean = (MultiDiscountValue = 0)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue_ToolTip() As String
        Get
            Dim idstr As String = "MultiDiscountValue"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("MultiDiscountValue_ToolTip", "Enter Multi Discount Value")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 1000 is editor metadata; the setter passes the text through unchanged.
    ''' </summary>
    <VSEditor("tblBookingLine", "Notes", MaxLength:=1000)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Notes
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so Notes cannot be set to Nothing through the view model; an
            ' empty string blanks it.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim _before As String = ItemModel.Notes
                Dim _changed As Boolean = Me.ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes")
                If _changed Then
                    Me.RaisePropertyChanged("Notes")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("Notes", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("Notes", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' Empty or Nothing notes both hide the field in EditUI, unless an
                            ' override from UserCodeCheckVisibility shows it.
                            Dim _hidden As Boolean = (Notes = "")
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip() As String
        Get
            Dim idstr As String = "Notes"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' When there is no custom format and no date, the result stays an empty string, so the UI
    ''' shows a blank rather than a default date.
    ''' </summary>
    Public ReadOnly Property NotificationSent_Formatted() As String
        Get
            Dim _formattedValue As String = ""
            Dim _knownFormat As Boolean = Me.UserGetFormattedValue("NotificationSent", _formattedValue)
            If Not _knownFormat Then
                If NotificationSent.HasValue Then
                    ' Formats with the current UI culture rather than the current culture. The
                    ' result is a two-digit day, the month's abbreviated name in that culture's
                    ' language, and a two-digit year.
                    _formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationSent)
                End If
            End If
            Return _formattedValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable date; having no value means no notification time is recorded.
    ''' </summary>
    <VSEditor("tblBookingLine", "NotificationSent")>
    Public Property NotificationSent As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed sample date. CDate parses the text using the current
                ' culture.
                Return CDate("01-Jan-2000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.NotificationSent.HasValue Then
                        Return ItemModel.NotificationSent
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Not ItemModel Is Nothing Then
                Dim _before As Date? = ItemModel.NotificationSent
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Date?)(ItemModel.NotificationSent, value, "NotificationSent")
                If _changed Then
                    Me.RaisePropertyChanged("NotificationSent")
                    Me.RaisePropertyChanged("NotificationSent_Formatted")
                    ' Three notifications are raised because both the formatted text and the
                    ' EditUI visibility are derived from this date.
                    Me.RaisePropertyChanged("NotificationSent_Visible")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)("NotificationSent", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NotificationSent_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("NotificationSent", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checking stamps today's date (Date.Now.Date, local time with the time part dropped) and
    ''' unchecking clears it. Both go through the NotificationSent setter, so its modified
    ''' bookkeeping runs. Checking a box that is already checked overwrites the existing date with
    ''' today's.
    ''' </summary>
    Public Property NotificationSent_IsChecked() As Boolean
        Get
            Return NotificationSent.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _before As Boolean = (NotificationSent.HasValue)
            Select Case value
                Case True
                    NotificationSent = Date.Now.Date
                Case False
                    NotificationSent = Nothing
            End Select
            ' NotificationSent_IsChecked and NotificationSent_Visible are raised here on every
            ' assignment. The inner setter has already raised NotificationSent_Visible if the date
            ' changed, so that notification can arrive twice.
            Me.RaisePropertyChanged("NotificationSent_IsChecked")
            Me.RaisePropertyChanged("NotificationSent_Visible")
            Me.PropertyModified(Of Boolean)("NotificationSent_IsChecked", _before, True)
        End Set
    End Property

    ''' <summary>
    ''' Kept current by the NotificationSent and NotificationSent_IsChecked setters, which both
    ''' raise this property's change notification.
    ''' </summary>
    Public ReadOnly Property NotificationSent_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("NotificationSent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' Is Nothing on a nullable Date is True when it holds no value, so an
                            ' unset date hides the field in EditUI.
                            Dim _hidden As Boolean = (NotificationSent Is Nothing)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NotificationSent_ToolTip() As String
        Get
            Dim idstr As String = "NotificationSent"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("NotificationSent_ToolTip", "Enter Notification Sent")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Byte limits the value to 0 through 255; the setter applies no other validation.
    ''' </summary>
    <VSEditor("tblBookingLine", "OverCapacityOption")>
    Public Property OverCapacityOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.OverCapacityOption
                End If
                ' Nothing converted to Byte is 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Not ItemModel Is Nothing Then
                Dim _before As Byte = ItemModel.OverCapacityOption
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Byte)(ItemModel.OverCapacityOption, value, "OverCapacityOption")
                If _changed Then
                    Me.RaisePropertyChanged("OverCapacityOption")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Byte)("OverCapacityOption", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OverCapacityOption_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("OverCapacityOption", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, there is no value-based hiding here. When no override is given, the
    ''' field shows in every view mode, and a value of 0 is still displayed.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("OverCapacityOption")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property OverCapacityOption_ToolTip() As String
        Get
            Dim idstr As String = "OverCapacityOption"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("OverCapacityOption_ToolTip", "Enter Over Capacity Option")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' A nullable GUID. The getter returns Nothing when ItemModel is missing or when the model
    ''' holds no value.
    ''' </summary>
    <VSEditor("tblBookingLine", "ParentBookingLineID")>
    Public Property ParentBookingLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.ParentBookingLineID.HasValue Then
                        Return ItemModel.ParentBookingLineID
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim _before As Guid? = ItemModel.ParentBookingLineID
                Dim _changed As Boolean = Me.ChangePropertyValue(Of Guid?)(ItemModel.ParentBookingLineID, value, "ParentBookingLineID")
                If _changed Then
                    Me.RaisePropertyChanged("ParentBookingLineID")
                    Me.RaisePropertyChanged("ParentBookingLineID_Visible")
                    ' Also notifies ParentBookingLineID_ParentBookingLineIDLK, so bindings on that
                    ' property re-read after the ID changes.
                    Me.RaisePropertyChanged("ParentBookingLineID_ParentBookingLineIDLK")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("ParentBookingLineID", _before, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ParentBookingLineID_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim ret As Boolean = Me.UserGetLabelDsc("ParentBookingLineID", LabelDsc)
            If Not ret Then LabelDsc = XperiosLanguage.GetLanguageString("ParentBookingLineID", "Parent Booking Line ID")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears the ID through the ParentBookingLineID setter. The True case is empty, so
    ''' checking leaves the ID as it is, and the box reads False until an ID is assigned elsewhere.
    ''' </summary>
    Public Property ParentBookingLineID_IsChecked() As Boolean
        Get
            Return ParentBookingLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The prior checkbox state is captured before the ID can be cleared, so
            ' PropertyModified receives the old state.
            Dim _before As Boolean = (ParentBookingLineID.HasValue)
            Select Case value
                Case True
                Case False
                    ParentBookingLineID = Nothing
            End Select
            Me.RaisePropertyChanged("ParentBookingLineID_IsChecked")
            Me.RaisePropertyChanged("ParentBookingLineID_Visible")
            Me.PropertyModified(Of Boolean)("ParentBookingLineID_IsChecked", _before, True)
        End Set
    End Property

    Public ReadOnly Property ParentBookingLineID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ParentBookingLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case FieldVisibilityModeEnum.EditUI
                            ' An unset ID hides the field in EditUI, but an explicit Show from
                            ' UserCodeCheckVisibility still displays it.
                            Dim _hidden As Boolean = (ParentBookingLineID Is Nothing)
                            If _hidden Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The fallback tooltip comes from the language table under a key with the _ToolTip suffix,
    ''' which is separate from the key the label uses.
    ''' </summary>
    Public ReadOnly Property ParentBookingLineID_ToolTip() As String
        Get
            Dim idstr As String = "ParentBookingLineID"
            Dim toolTip As String = UserDefinedToolTip(idstr)
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("ParentBookingLineID_ToolTip", "Enter Parent Booking Line ID")
            Return toolTip
        End Get
    End Property

#End Region

End Class
