' Exposes the columns of one record to a data-bound UI, one group of properties per column: a
' value property that reads and writes the field of the same name on ItemModel, plus read-only
' _Label, _ToolTip and _Visible companions, and in most cases a _Formatted text. Each value setter
' follows one path: read the old value, pass the write to ChangePropertyValue, raise notifications
' if it reports a change, then flag the model, the attached parent collection and this view model
' as modified, and log the edit through PropertyModified. Each companion getter first asks a user
' hook (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility or UserGetFormattedValue). It
' falls back to the built-in language strings or formatting only when that hook supplies nothing.
' In design mode the value getters return fixed placeholders, so bound controls can render without
' a model.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.XperiosWebDataClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel


    <VSEditor("tblPaymentVehicle", "LinkedGoodsValue")>
    Public Property LinkedGoodsValue() As Decimal
        Get
            ' In the designer no ItemModel exists, so a fixed 1 is returned to give bound controls
            ' something to show.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Without a model the getter falls off its end, and a Decimal property then returns
            ' its default, 0. Callers cannot tell a missing model from a stored zero.
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedGoodsValue
            End If
        End Get
        Set(value As Decimal)
            ' With no model loaded, the assignment is dropped: nothing is stored, raised, flagged
            ' or logged.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, because that call
                ' receives the model property itself and may overwrite it. PropertyModified needs
                ' the value as it was.
                Dim originalPropVal As Decimal = ItemModel.LinkedGoodsValue
                ' Notifications are raised only when ChangePropertyValue reports a change, so
                ' bindings are not refreshed when an identical value is assigned.
                If ChangePropertyValue(ItemModel.LinkedGoodsValue, value, "LinkedGoodsValue") Then
                    RaisePropertyChanged("LinkedGoodsValue")
                    RaisePropertyChanged("LinkedGoodsValue_Formatted")
                End If
                ' The dirty-marking from here on runs whether or not the value changed. Assigning
                ' the current value again still flags the model, the parent collection and this
                ' view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while this item is attached. A detached item
                ' flags only itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Logs the column name with its prior value, so the consumer of PropertyModified
                ' can compare it with the new value now held in the model.
                PropertyModified(Of Decimal)("LinkedGoodsValue", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedGoodsValue_Label() As String
        Get
            Dim labelValue As String = ""
            ' UserGetLabelDsc returns True when a user-defined label exists and writes it into
            ' labelValue. Only otherwise is the language table consulted, keyed by the column
            ' name, with a spaced-out default text.
            If Not UserGetLabelDsc("LinkedGoodsValue", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedGoodsValue", "Linked Goods Value")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedGoodsValue_Visible() As Boolean
        Get
            ' The user hook decides first. An explicit Hide or Show wins outright, and any result
            ' outside the three handled cases hides the field.
            Select Case UserCodeCheckVisibility("LinkedGoodsValue")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' With no user rule, a zero amount is hidden while editing but shown in
                        ' every other view mode. For example, 0 in Editing gives False, 25.00 in
                        ' Editing gives True, and 0 outside Editing gives True.
                        If LinkedGoodsValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedGoodsValue_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedGoodsValue")
            ' UserDefinedToolTip supplies an override. An empty result falls back to the language
            ' entry whose key carries the _ToolTip suffix, and so does a Nothing result, because
            ' Visual Basic compares Nothing as equal to "".
            If labelValue = "" Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedGoodsValue_ToolTip", "Enter Linked Goods Value")
            End If
            Return labelValue
        End Get
    End Property


    ''' <summary>
    ''' This text column declares a MaxLength of 10000 in its editor attribute. The numeric columns
    ''' carry no length argument.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "LinkedHireCalcDesc", MaxLength:=10000)>
    Public Property LinkedHireCalcDesc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder text, returned in place of a model value.
                Return "(LinkedHireCalcDesc Value)"
            End If
            ' With no model, this String getter returns Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedHireCalcDesc
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so this setter cannot clear the
            ' description to Nothing. An empty string is still stored and flags the item as
            ' modified.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim originalPropVal As String = ItemModel.LinkedHireCalcDesc
                    If ChangePropertyValue(ItemModel.LinkedHireCalcDesc, value, "LinkedHireCalcDesc") Then
                        RaisePropertyChanged("LinkedHireCalcDesc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("LinkedHireCalcDesc", originalPropVal, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedHireCalcDesc_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("LinkedHireCalcDesc", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedHireCalcDesc", "Linked Hire Calc Desc")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedHireCalcDesc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedHireCalcDesc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' A description that is Nothing also matches "" here, so a missing or
                        ' empty description is hidden while editing when no user rule applies.
                        If LinkedHireCalcDesc = "" Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedHireCalcDesc_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedHireCalcDesc")
            If labelValue = "" Then
                ' Same fallback as the other tooltips: a blank user tooltip gives way to the
                ' language entry or its default prompt.
                labelValue = XperiosLanguage.GetLanguageString("LinkedHireCalcDesc_ToolTip", "Enter Linked Hire Calc Desc")
            End If
            Return labelValue
        End Get
    End Property


    ''' <summary>
    ''' Read-only text derived from LinkedMultiDiscount. Its setter raises this name so the
    ''' displayed text is refreshed together with the value.
    ''' </summary>
    Public ReadOnly Property LinkedMultiDiscount_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("LinkedMultiDiscount", outStr) Then
                ' {0:c} formats as currency under the thread's current culture. For example,
                ' 1234.5 becomes $1,234.50 under an en-US culture. A user formatter that returns
                ' True overrides this entirely.
                outStr = String.Format("{0:c}", LinkedMultiDiscount)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "LinkedMultiDiscount")>
    Public Property LinkedMultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Reads straight from the model on every call. No value is cached in the view model,
            ' so external changes to ItemModel show on the next read.
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedMultiDiscount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.LinkedMultiDiscount
                If ChangePropertyValue(ItemModel.LinkedMultiDiscount, value, "LinkedMultiDiscount") Then
                    RaisePropertyChanged("LinkedMultiDiscount")
                    ' The formatted text holds no state of its own, so it must be re-raised
                    ' whenever the value it formats changes.
                    RaisePropertyChanged("LinkedMultiDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The logged original is the model value read before the write, not the value
                ' passed in.
                PropertyModified(Of Decimal)("LinkedMultiDiscount", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedMultiDiscount_Label() As String
        Get
            Dim labelValue As String = ""
            ' A label returned by the user hook is used as-is, even if it is empty, provided the
            ' hook returned True.
            If Not UserGetLabelDsc("LinkedMultiDiscount", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedMultiDiscount", "Linked Multi Discount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedMultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedMultiDiscount")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' Only an exact zero hides this discount while editing. A negative or
                        ' positive value, however small, keeps it visible.
                        If LinkedMultiDiscount = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    ' Any visibility result other than Hide, Show or Notspecified hides the field.
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedMultiDiscount_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedMultiDiscount")
            If labelValue = "" Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedMultiDiscount_ToolTip", "Enter Linked Multi Discount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedRemissionAmt_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("LinkedRemissionAmt", outStr) Then
                ' When the user formatter returns False, outStr is overwritten with the currency
                ' text, whatever the hook may have written into it.
                outStr = String.Format("{0:c}", LinkedRemissionAmt)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "LinkedRemissionAmt")>
    Public Property LinkedRemissionAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder. Because it is nonzero, the _Visible check never hides this
                ' field in design mode.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedRemissionAmt
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.LinkedRemissionAmt
                If ChangePropertyValue(ItemModel.LinkedRemissionAmt, value, "LinkedRemissionAmt") Then
                    RaisePropertyChanged("LinkedRemissionAmt")
                    ' Raised only on an actual change. LinkedRemissionAmt_Visible is not raised
                    ' here, so a binding on it re-evaluates only when notified by other means.
                    RaisePropertyChanged("LinkedRemissionAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ' The collection-level flag lets the owning list know that one of its items
                    ' was edited.
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("LinkedRemissionAmt", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedRemissionAmt_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("LinkedRemissionAmt", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedRemissionAmt", "Linked Remission Amt")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedRemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedRemissionAmt")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' A remission amount of zero counts as "nothing to show" while editing,
                        ' under the same rule as the other amounts.
                        If LinkedRemissionAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedRemissionAmt_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedRemissionAmt")
            If labelValue = "" Then
                ' The default English prompt is used only when the language table has no entry for
                ' the _ToolTip key.
                labelValue = XperiosLanguage.GetLanguageString("LinkedRemissionAmt_ToolTip", "Enter Linked Remission Amt")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedSiblingDiscount_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("LinkedSiblingDiscount", outStr) Then
                ' Currency formatting of the sibling discount, e.g. 15 shows as $15.00 under an
                ' en-US culture.
                outStr = String.Format("{0:c}", LinkedSiblingDiscount)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "LinkedSiblingDiscount")>
    Public Property LinkedSiblingDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returns the same placeholder as every other numeric column here, so designers
                ' show 1 or its currency form.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedSiblingDiscount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.LinkedSiblingDiscount
                If ChangePropertyValue(ItemModel.LinkedSiblingDiscount, value, "LinkedSiblingDiscount") Then
                    RaisePropertyChanged("LinkedSiblingDiscount")
                    RaisePropertyChanged("LinkedSiblingDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Each setter passes its own column name, so the change log records which field
                ' was edited.
                PropertyModified(Of Decimal)("LinkedSiblingDiscount", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedSiblingDiscount_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("LinkedSiblingDiscount", labelValue) Then
                ' The language key matches the column name exactly, so renaming a column requires
                ' a matching language entry.
                labelValue = XperiosLanguage.GetLanguageString("LinkedSiblingDiscount", "Linked Sibling Discount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedSiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedSiblingDiscount")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' With no user rule, a zero sibling discount is hidden while editing.
                        If LinkedSiblingDiscount = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedSiblingDiscount_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedSiblingDiscount")
            If labelValue = "" Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedSiblingDiscount_ToolTip", "Enter Linked Sibling Discount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedSubsidyAmt_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("LinkedSubsidyAmt", outStr) Then
                ' Currency output of the subsidy amount, or the user hook's text when that hook
                ' returns True.
                outStr = String.Format("{0:c}", LinkedSubsidyAmt)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "LinkedSubsidyAmt")>
    Public Property LinkedSubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedSubsidyAmt
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.LinkedSubsidyAmt
                ' ChangePropertyValue is given the column name as well as the target and new
                ' value.
                If ChangePropertyValue(ItemModel.LinkedSubsidyAmt, value, "LinkedSubsidyAmt") Then
                    RaisePropertyChanged("LinkedSubsidyAmt")
                    RaisePropertyChanged("LinkedSubsidyAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Logged after the dirty flags are set, so the change record sees an item already
                ' marked as modified.
                PropertyModified(Of Decimal)("LinkedSubsidyAmt", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedSubsidyAmt_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("LinkedSubsidyAmt", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedSubsidyAmt", "Linked Subsidy Amt")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedSubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedSubsidyAmt")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' A zero subsidy hides the field while editing. Outside Editing it stays
                        ' visible.
                        If LinkedSubsidyAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedSubsidyAmt_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedSubsidyAmt")
            If labelValue = "" Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedSubsidyAmt_ToolTip", "Enter Linked Subsidy Amt")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedVATValue_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("LinkedVATValue", outStr) Then
                ' The VAT value is formatted as currency, like the other amounts.
                outStr = String.Format("{0:c}", LinkedVATValue)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "LinkedVATValue")>
    Public Property LinkedVATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.LinkedVATValue
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.LinkedVATValue
                If ChangePropertyValue(ItemModel.LinkedVATValue, value, "LinkedVATValue") Then
                    RaisePropertyChanged("LinkedVATValue")
                    ' The value and its formatted text are raised as a pair, in that order.
                    RaisePropertyChanged("LinkedVATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("LinkedVATValue", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinkedVATValue_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("LinkedVATValue", labelValue) Then
                ' Fallback label text used when neither the user hook nor the language table
                ' supplies one.
                labelValue = XperiosLanguage.GetLanguageString("LinkedVATValue", "Linked VATValue")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property LinkedVATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedVATValue")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' In Editing, a VAT value of exactly 0 hides the field unless a user rule
                        ' says Show.
                        If LinkedVATValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LinkedVATValue_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("LinkedVATValue")
            If labelValue = "" Then
                labelValue = XperiosLanguage.GetLanguageString("LinkedVATValue_ToolTip", "Enter Linked VATValue")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property MultiDiscount_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("MultiDiscount", outStr) Then
                ' Currency text for the discount, e.g. 0 shows as $0.00 under an en-US culture.
                outStr = String.Format("{0:c}", MultiDiscount)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "MultiDiscount")>
    Public Property MultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.MultiDiscount
                ' The write goes through ChangePropertyValue rather than a direct assignment, so
                ' the change notifications depend on its result.
                If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    RaisePropertyChanged("MultiDiscount")
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("MultiDiscount", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property MultiDiscount_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("MultiDiscount", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiDiscount")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' Zero hides the discount only in Editing mode. Other modes always show it
                        ' when no user rule applies.
                        If MultiDiscount = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property MultiDiscount_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("MultiDiscount")
            If labelValue = "" Then
                labelValue = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property NotificationSent_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("NotificationSent", outStr) Then
                ' A missing date leaves the text empty rather than formatting a null value.
                If Me.NotificationSent.HasValue Then
                    ' Unlike the currency fields, which use the current culture, the date is
                    ' formatted with the UI culture in a two-digit day, abbreviated month name and
                    ' two-digit year pattern. The month abbreviation therefore follows the UI
                    ' language.
                    outStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.NotificationSent)
                End If
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "NotificationSent")>
    Public Property NotificationSent() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder date. CDate parses the literal under the current culture.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                ' The model's nullable value is returned when a date is present and Nothing
                ' otherwise. With no model, the getter also returns a Nullable with no value.
                If ItemModel.NotificationSent.HasValue Then
                    Return ItemModel.NotificationSent
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of DateTime))
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Nullable(Of DateTime) = ItemModel.NotificationSent
                If ChangePropertyValue(ItemModel.NotificationSent, value, "NotificationSent") Then
                    RaisePropertyChanged("NotificationSent")
                    RaisePropertyChanged("NotificationSent_Formatted")
                    ' Visibility is raised as well, because NotificationSent_Visible depends on
                    ' whether a date is present.
                    RaisePropertyChanged("NotificationSent_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The change log is typed as a nullable date, so a prior "no date" state is
                ' recorded as Nothing.
                PropertyModified(Of Nullable(Of DateTime))("NotificationSent", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property NotificationSent_Label() As String
        Get
            Dim labelValue As String = ""
            If Not UserGetLabelDsc("NotificationSent", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
            End If
            Return labelValue
        End Get
    End Property


    ''' <summary>
    ''' Checkbox view of the nullable date: checked means that a date is present. The box holds no
    ''' state of its own.
    ''' </summary>
    Public Property NotificationSent_IsChecked() As Boolean
        Get
            Return Me.NotificationSent.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is derived from the date before it is replaced.
            Dim originalPropVal As Boolean = Me.NotificationSent.HasValue
            If value = True Then
                ' Checking stores today's local date with the time removed. Checking an already
                ' checked box replaces any earlier date with today's.
                Me.NotificationSent = Date.Now.Date
            Else
                Me.NotificationSent = Nothing
            End If

            ' The write above goes through NotificationSent, which sets the dirty flags. These
            ' notifications and the change log still run if that setter dropped the write because
            ' no model was loaded.
            RaisePropertyChanged("NotificationSent_IsChecked")
            RaisePropertyChanged("NotificationSent_Visible")
            ' The logged prior value is whether a date existed, not the date itself.
            PropertyModified(Of Boolean)("NotificationSent_IsChecked", originalPropVal, True)
        End Set
    End Property


    Public ReadOnly Property NotificationSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NotificationSent")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' With no user rule, a missing date hides the field while editing, and any
                        ' stored date shows it.
                        If Not NotificationSent.HasValue Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property NotificationSent_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("NotificationSent")
            If labelValue = "" Then
                ' Tooltip fallback keyed by NotificationSent_ToolTip.
                labelValue = XperiosLanguage.GetLanguageString("NotificationSent_ToolTip", "Enter Notification Sent")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property PaidAmount_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("PaidAmount", outStr) Then
                ' Currency text for the paid amount, e.g. 99.9 becomes $99.90 under an en-US
                ' culture.
                outStr = String.Format("{0:c}", PaidAmount)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "PaidAmount")>
    Public Property PaidAmount() As Decimal
        Get
            ' Designer placeholder, so PaidAmount_Formatted shows the currency form of 1 in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaidAmount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.PaidAmount
                ' An unchanged amount raises nothing but still marks the item as modified below.
                If ChangePropertyValue(ItemModel.PaidAmount, value, "PaidAmount") Then
                    RaisePropertyChanged("PaidAmount")
                    RaisePropertyChanged("PaidAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ' Set only when this item belongs to an attached collection.
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)("PaidAmount", originalPropVal, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PaidAmount_Label() As String
        Get
            Dim labelValue As String = ""
            ' A user label takes priority. Otherwise the language entry for PaidAmount, or its
            ' default text, is used.
            If Not UserGetLabelDsc("PaidAmount", labelValue) Then
                labelValue = XperiosLanguage.GetLanguageString("PaidAmount", "Paid Amount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property PaidAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidAmount")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Editing Then
                        ' A zero paid amount is hidden while editing. A partial or full payment is
                        ' shown.
                        If PaidAmount = 0 Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PaidAmount_ToolTip() As String
        Get
            Dim labelValue As String = UserDefinedToolTip("PaidAmount")
            If labelValue = "" Then
                ' Default prompt used when neither the user hook nor the language table gives a
                ' tooltip.
                labelValue = XperiosLanguage.GetLanguageString("PaidAmount_ToolTip", "Enter Paid Amount")
            End If
            Return labelValue
        End Get
    End Property


    Public ReadOnly Property Payment10_Formatted() As String
        Get
            Dim outStr As String = ""
            If Not UserGetFormattedValue("Payment10", outStr) Then
                ' Currency text for Payment10, unless the user formatter supplies its own.
                outStr = String.Format("{0:c}", Payment10)
            End If
            Return outStr
        End Get
    End Property


    <VSEditor("tblPaymentVehicle", "Payment10")>
    Public Property Payment10() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder value.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                ' Returns the model field directly, or 0 by default when no model is set.
                Return ItemModel.Payment10
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalPropVal As Decimal = ItemModel.Payment10
                ' The formatted companion is refreshed only when this call reports an actual
                ' change.
                If ChangePropertyValue(ItemModel.Payment10, value, "Payment10") Then
                    RaisePropertyChanged("Payment10")
                    RaisePropertyChanged("Payment10_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ' Propagates the edit to the owning collection while attached.
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Records the Payment10 edit with the value it held before the write.
                PropertyModified(Of Decimal)("Payment10", originalPropVal, True)
            End If
        End Set
    End Property

End Class
