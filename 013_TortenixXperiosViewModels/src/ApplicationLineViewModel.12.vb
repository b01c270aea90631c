' Exposes a group of application-line fields held on ItemModel to a bound view, giving each field
' a value property plus label, visibility and tooltip properties, and a formatted text for some.
' Every setter follows the same path: it hands the new value to ChangePropertyValue, raises change
' notifications only when that call returns True, then marks ItemModel modified, flags
' ParentCollection when Attached, sets Me.Modified and reports the original value to
' PropertyModified. Visibility getters ask UserCodeCheckVisibility first and fall back to
' ViewMode, where the Default mode hides fields that hold an empty or zero value. Labels ask
' UserGetLabelDsc first and fall back to XperiosLanguage with an English default text. In design
' mode the value getters return fixed literals and never read ItemModel, so they work without a
' model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class ApplicationLineViewModel

#Region "Constants"
#End Region
#Region "Member Variables"
#End Region
#Region "Enums"
#End Region
#Region "Constructor"
#End Region
#Region "Finalizer"
#End Region
#Region "Events"
#End Region
#Region "Delegates"
#End Region
#Region "Public Properties"

    ''' <summary>
    ''' Decides visibility in two stages: an explicit Yes or No from UserCodeCheckVisibility wins
    ''' outright, and only its Default answer passes the choice on to ViewMode. For example, with
    ''' Default and ViewMode Default, a MultiDiscount of 0 hides the field and 3 shows it, while any
    ''' other ViewMode shows it whatever the value.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Hides an unused discount only in the Default view mode, so that
                            ' other modes still show the field for entry even when it is zero.
                            If MultiDiscount = 0 Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                ' Any CheckVisibilityEnum value other than No, Yes or Default hides the field
                ' instead of showing it.
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Returns whatever UserDefinedToolTip gives for the key, and an empty result stays empty, so
    ''' the view shows no tooltip text unless user code supplies one.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("MultiDiscount")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Text field whose VSEditor attribute ties it to column MultiDiscountType of
    ''' tblApplicationLine with a MaxLength of 1. The getter returns Nothing when no ItemModel is
    ''' attached.
    ''' </summary>
    <VSEditor("tblApplicationLine", "MultiDiscountType", MaxLength:=1)>
    Public Property MultiDiscountType As String
        Get
            ' The design-mode check comes before the ItemModel check, so a designer always sees
            ' this literal even though no model exists.
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.MultiDiscountType
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped without notifications or modified flags, so clearing
            ' this field from code takes an empty string.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            ' The previous model value is captured before ChangePropertyValue runs so that
            ' PropertyModified can be given the value as it was before the change.
            Dim origValue = ItemModel.MultiDiscountType
            ' Only the notifications depend on ChangePropertyValue returning True. The modified
            ' flags below and PropertyModified run on every accepted assignment, including one
            ' that repeats the current value.
            If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                RaisePropertyChanged("MultiDiscountType")
            End If
            ' Marks the model first and then, only while this line is Attached, raises the
            ' Modified flag on ParentCollection, so a detached line changes its own state and
            ' leaves the collection alone.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' PropertyModified is called last, after all modified flags are set, with the field
            ' name and the value held before the assignment.
            PropertyModified("MultiDiscountType", origValue)
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to fill t; when it returns False the label comes from
    ''' XperiosLanguage using the field name as key and the English text as default.
    ''' </summary>
    Public ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("MultiDiscountType", t) = False Then
                t = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' VB treats Nothing as equal to an empty string, so a missing model
                            ' and an empty code both hide the field in the Default view mode.
                            If MultiDiscountType = "" Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("MultiDiscountType")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Single-precision number mapped to column MultiDiscountValue. The getter returns 1 in design
    ''' mode and 0 when no ItemModel is attached, and a detached line therefore looks like an unset
    ''' value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "MultiDiscountValue")>
    Public Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return 0

            Return ItemModel.MultiDiscountValue
        End Get
        Set(value As Single)
            ' Single is a value type, so unlike the text setters there is no Nothing guard; only a
            ' missing ItemModel blocks the assignment.
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.MultiDiscountValue
            If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                RaisePropertyChanged("MultiDiscountValue")
                ' MultiDiscountValue_Formatted is computed from this value, so it is notified
                ' together with the value to keep the bound text current.
                RaisePropertyChanged("MultiDiscountValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("MultiDiscountValue", origValue)
        End Set
    End Property
    ''' <summary>
    ''' User code can supply the display text through UserGetFormattedValue; when it returns False
    ''' the plain number is formatted instead.
    ''' </summary>
    Public ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            Dim t As String = ""
            If UserGetFormattedValue("MultiDiscountValue", t) = False Then
                ' The composite format has no culture argument, so the current culture decides the
                ' decimal separator: 2.5 is shown as 2.5 under an English culture and as 2,5 under
                ' a culture that uses a comma.
                t = String.Format("{0}", MultiDiscountValue)
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("MultiDiscountValue", t) = False Then
                t = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' In the Default view mode a value of exactly 0 hides the field; 0.5
                            ' or a negative value such as -1 shows it.
                            If MultiDiscountValue = 0 Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("MultiDiscountValue")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Three-character text code mapped to column NationalityCode, with a MaxLength of 3 on the
    ''' VSEditor attribute.
    ''' </summary>
    <VSEditor("tblApplicationLine", "NationalityCode", MaxLength:=3)>
    Public Property NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NationalityCode Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.NationalityCode
        End Get
        Set(value As String)
            ' As with the other text setters, Nothing is ignored, and the stored code stays as it
            ' was.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.NationalityCode
            If ChangePropertyValue(ItemModel.NationalityCode, value, "NationalityCode") Then
                RaisePropertyChanged("NationalityCode")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("NationalityCode", origValue)
        End Set
    End Property
    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("NationalityCode", t) = False Then
                t = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' An empty or missing code hides the field only in the Default view
                            ' mode; all other modes show it for entry.
                            If NationalityCode = "" Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property NationalityCode_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("NationalityCode")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Free text of up to 1000 characters per the VSEditor attribute, read from and written to
    ''' ItemModel.Notes along the same path as the other text fields.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Notes", MaxLength:=1000)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Notes
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                RaisePropertyChanged("Notes")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Notes", origValue)
        End Set
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("Notes", t) = False Then
                t = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' Empty notes are hidden in the Default view mode, so a line without
                            ' notes takes no space there.
                            If Notes = "" Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("Notes")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column OfferAccompanist; design mode shows False.
    ''' </summary>
    <VSEditor("tblApplicationLine", "OfferAccompanist")>
    Public Property OfferAccompanist As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Returning Nothing from a Boolean getter yields False in VB, so a detached line reads
            ' as not offered.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.OfferAccompanist
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.OfferAccompanist
            If ChangePropertyValue(ItemModel.OfferAccompanist, value, "OfferAccompanist") Then
                RaisePropertyChanged("OfferAccompanist")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("OfferAccompanist", origValue)
        End Set
    End Property
    Public ReadOnly Property OfferAccompanist_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("OfferAccompanist", t) = False Then
                t = XperiosLanguage.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            End If
            Return t
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text and number fields, the Default answer never hides this flag: the inner
    ''' Select has only Case Else, so every ViewMode shows it, whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property OfferAccompanist_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("OfferAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property OfferAccompanist_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("OfferAccompanist")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column OfferInstallments, built the same way as OfferAccompanist.
    ''' </summary>
    <VSEditor("tblApplicationLine", "OfferInstallments")>
    Public Property OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' With no ItemModel the Nothing result becomes False for this Boolean property.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.OfferInstallments
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.OfferInstallments
            If ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then
                RaisePropertyChanged("OfferInstallments")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("OfferInstallments", origValue)
        End Set
    End Property
    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("OfferInstallments", t) = False Then
                t = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return t
        End Get
    End Property
    ''' <summary>
    ''' A False flag is a meaningful answer, so visibility here depends only on
    ''' UserCodeCheckVisibility; its Default answer shows the field in every ViewMode.
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("OfferInstallments")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Byte option mapped to column OverCapacityOption, so stored values range from 0 to 255.
    ''' Design mode shows 1.
    ''' </summary>
    <VSEditor("tblApplicationLine", "OverCapacityOption")>
    Public Property OverCapacityOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A detached line reads as 0, the same as a stored 0.
            If ItemModel Is Nothing Then Return 0

            Return ItemModel.OverCapacityOption
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.OverCapacityOption
            If ChangePropertyValue(ItemModel.OverCapacityOption, value, "OverCapacityOption") Then
                RaisePropertyChanged("OverCapacityOption")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("OverCapacityOption", origValue)
        End Set
    End Property
    Public ReadOnly Property OverCapacityOption_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("OverCapacityOption", t) = False Then
                t = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return t
        End Get
    End Property
    ''' <summary>
    ''' No view mode hides this option by value: a Default answer from UserCodeCheckVisibility
    ''' always shows it, even when the option is 0.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property OverCapacityOption_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("OverCapacityOption")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Text of up to 50 characters mapped to column PartLevel, handled like the other text fields.
    ''' </summary>
    <VSEditor("tblApplicationLine", "PartLevel", MaxLength:=50)>
    Public Property PartLevel As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PartLevel Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PartLevel
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.PartLevel
            If ChangePropertyValue(ItemModel.PartLevel, value, "PartLevel") Then
                RaisePropertyChanged("PartLevel")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PartLevel", origValue)
        End Set
    End Property
    Public ReadOnly Property PartLevel_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("PartLevel", t) = False Then
                t = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property PartLevel_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("PartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' An empty part level hides the field in the Default view mode; any
                            ' non-empty text shows it.
                            If PartLevel = "" Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property PartLevel_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("PartLevel")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' The display text is empty when there is no due date, unless user code supplies one through
    ''' UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Dim t As String = ""
            If UserGetFormattedValue("PaymentDueBy", t) = False Then
                ' Formats with the UI culture and the pattern dd-MMM-yy: two-digit day, the
                ' culture's abbreviated month name and a two-digit year, joined by hyphens.
                If PaymentDueBy.HasValue Then t = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            End If
            Return t
        End Get
    End Property
    ''' <summary>
    ''' Nullable date mapped to column PaymentDueBy; Nothing means no due date is set, and
    ''' PaymentDueBy_IsChecked turns on that distinction.
    ''' </summary>
    <VSEditor("tblApplicationLine", "PaymentDueBy")>
    Public Property PaymentDueBy As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed date parsed by CDate, so the designer shows a
                ' formatted value rather than an empty one.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel Is Nothing Then Return Nothing

            ' When the model holds a date, CDate unwraps it; otherwise the getter returns an empty
            ' nullable.
            If ItemModel.PaymentDueBy.HasValue Then Return CDate(ItemModel.PaymentDueBy) Else Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.PaymentDueBy
            ' Besides the value, the formatted text and the visibility are notified, because both
            ' are computed from whether and which date is set.
            If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                RaisePropertyChanged("PaymentDueBy")
                RaisePropertyChanged("PaymentDueBy_Formatted")
                RaisePropertyChanged("PaymentDueBy_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentDueBy", origValue)
        End Set
    End Property
    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("PaymentDueBy", t) = False Then
                t = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return t
        End Get
    End Property
    ''' <summary>
    ''' A checkbox view of the due date: checked exactly when PaymentDueBy has a value.
    ''' </summary>
    Public Property PaymentDueBy_IsChecked As Boolean
        Get
            Return PaymentDueBy.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is kept so that PropertyModified receives the
            ' old state and not the new one.
            Dim origled = PaymentDueBy.HasValue
            ' Checking sets the due date to today with the time part removed, and unchecking
            ' clears it. Both go through the PaymentDueBy setter, so its notifications and
            ' modified flags apply as well. Checking a box that is already checked replaces any
            ' existing date with today.
            PaymentDueBy = If(value, DateTime.Now.Date, New Date?)
            RaisePropertyChanged("PaymentDueBy_IsChecked")
            RaisePropertyChanged("PaymentDueBy_Visible")
            ' Runs after the PaymentDueBy setter has already reported its own change, so one
            ' toggle reports two modifications, one for the date and one for the checkbox.
            PropertyModified("PaymentDueBy_IsChecked", origled)
        End Set
    End Property
    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' In the Default view mode the field is hidden when no date is set and
                            ' shown as soon as any date is set, for example after the checkbox is
                            ' ticked.
                            If PaymentDueBy.HasValue = False Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("PaymentDueBy")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Stored as text of at most 4 characters (MaxLength on the VSEditor attribute) rather than as
    ''' a date, so its content is not checked as a date here.
    ''' </summary>
    <VSEditor("tblApplicationLine", "PrerequisiteDate", MaxLength:=4)>
    Public Property PrerequisiteDate As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PrerequisiteDate Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PrerequisiteDate
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim origValue = ItemModel.PrerequisiteDate
            If ChangePropertyValue(ItemModel.PrerequisiteDate, value, "PrerequisiteDate") Then
                RaisePropertyChanged("PrerequisiteDate")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PrerequisiteDate", origValue)
        End Set
    End Property
    Public ReadOnly Property PrerequisiteDate_Label As String
        Get
            Dim t As String = ""
            If UserGetLabelDsc("PrerequisiteDate", t) = False Then
                t = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
            End If
            Return t
        End Get
    End Property
    Public ReadOnly Property PrerequisiteDate_Visible As Boolean
        Get
            Dim res As Boolean
            Select Case UserCodeCheckVisibility("PrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    res = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    res = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Default
                            ' An empty or missing value hides the field in the Default view mode.
                            If PrerequisiteDate = "" Then
                                res = False
                            Else
                                res = True
                            End If
                        Case Else
                            res = True
                    End Select
                Case Else
                    res = False
            End Select
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Like the other tooltips, this passes through whatever UserDefinedToolTip returns for the
    ''' field name.
    ''' </summary>
    Public ReadOnly Property PrerequisiteDate_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("PrerequisiteDate")
            If t = "" Then
                t = ""
            End If
            Return t
        End Get
    End Property

#End Region
#Region "Public Methods"
#End Region
#Region "Private Methods"
#End Region
End Class
