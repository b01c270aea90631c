' Exposes the fields of a booking line record to a bound view, with each field read from and
' written to ItemModel. Each field also has companion _Label, _Visible and _ToolTip properties,
' and some have _Formatted or _IsChecked ones. Every getter first checks Bootstrapper.IsDesignMode
' and returns a placeholder, then reads ItemModel, and falls back to Nothing or zero when no model
' is present. Setters write through ChangePropertyValue and raise change notifications only when
' it returns True. They then flag the model, this line and, while Attached, the ParentCollection
' as modified, and pass the pre-write value to PropertyModified. Label, tooltip, formatting and
' visibility all ask user-defined hooks first and fall back to XperiosLanguage strings or built-in
' formats.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

#Region " Custom fields (from table, lookups and user-defined) "

    ''' <summary>
    ''' Visibility rule repeated by the _Visible properties below. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins. With no user setting, View mode hides a field that has no
    ''' value, and any other view mode shows it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Dim result As Boolean
            ' The field name is the key, so the user hook can decide visibility field by field.
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, in View mode a ResourceGroup of Nothing gives False. In any
                    ' non-View mode the result is True whether or not a value is set.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ResourceGroup.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than the three handled above makes the field hidden.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence. Only when there is none is the language string
    ''' keyed "&lt;Field&gt;_ToolTip" used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ResourceGroup")
            ' In VB a Nothing string compares equal to "", so a missing user tooltip and an empty
            ' one both lead to the language fallback.
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the ServiceType column of tblBookingLine.
    ''' </summary>
    <VSEditor("tblBookingLine", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            Dim result As Guid
            ' Design-time placeholder lets a designer render bound controls without a loaded
            ' model.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ServiceType
            Else
                ' Guid is a value type, so assigning Nothing stores the type's default instead of
                ' a null; this property can never return a missing value.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            ' Without a backing model the assignment is dropped: nothing is written, nothing is
            ' raised and no modified flag changes.
            If ItemModel IsNot Nothing Then
                ' Captured before the write so PropertyModified below receives the value the field
                ' held before this assignment.
                Dim oldValue As Guid = ItemModel.ServiceType
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' ServiceType_ServiceTypeLK is raised as well so a lookup bound to this key shows
                ' the new selection.
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ' This step and the flags after it run on every assignment while a model exists,
                ' even when ChangePropertyValue returned False.
                CType(ItemModel, BaseModel).MarkAsModified()
                ' The parent collection is flagged only while this line is Attached to it; a
                ' detached line marks just itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified gets the field name and the pre-write value, so a handler can
                ' compare it with the property's current value.
                Me.PropertyModified("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills result when it returns True. Otherwise the language string keyed by
    ''' the bare field name is used, with the English caption as default.
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike most fields, both View-mode branches here return True. With no user setting
    ''' ServiceType is therefore shown in every view mode, even when it holds the default Guid.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ServiceType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Byte column: design mode shows 1, and a missing model gives 0.
    ''' </summary>
    <VSEditor("tblBookingLine", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' Any non-zero placeholder would do here; it only needs to give the designer
                ' something to render.
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ServiceTypeCategory
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.ServiceTypeCategory
                ' No companion property is raised for this field, because none of its derived
                ' properties read the value.
                If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ServiceTypeCategory", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with ServiceType, an unspecified user setting shows this field in every view mode,
    ''' including when its value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ServiceTypeCategory")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User-supplied formatted text takes precedence. Otherwise the amount is shown with the
    ''' current culture's currency format.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("SiblingDiscount", result) Then
                ' For example, 12.5D under an en-US culture formats as "$12.50". With no model the
                ' getter returns 0D, so this shows the culture's zero amount.
                result = String.Format("{0:c}", SiblingDiscount)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblBookingLine", "SiblingDiscount")>
    Public Property SiblingDiscount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.SiblingDiscount
            Else
                ' Assigning Nothing to a Decimal gives 0D, which SiblingDiscount_Visible then
                ' treats as having no value.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.SiblingDiscount
                If ChangePropertyValue(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
                    RaisePropertyChanged("SiblingDiscount")
                    ' SiblingDiscount_Formatted is derived from this value, so it is refreshed
                    ' together with it.
                    RaisePropertyChanged("SiblingDiscount_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("SiblingDiscount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SiblingDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero discount counts as no value, so View mode hides it. For example,
                        ' 0D hides the field and 0.01D shows it.
                        If SiblingDiscount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SiblingDiscount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries MaxLength:=1 for this column. Unlike the value-type fields,
    ''' the getter can return a null string when no model is present.
    ''' </summary>
    <VSEditor("tblBookingLine", "SiblingDiscountType", MaxLength:=1)>
    Public Property SiblingDiscountType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a readable placeholder text instead of a real stored code.
                result = "(SiblingDiscountType Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.SiblingDiscountType
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter cannot clear the field to null.
            ' An empty string still goes through and is stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SiblingDiscountType
                ' Because of the guard above, ChangePropertyValue only ever receives a non-null
                ' string here.
                If ChangePropertyValue(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                    RaisePropertyChanged("SiblingDiscountType")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("SiblingDiscountType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SiblingDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The = comparison treats Nothing and "" alike, so both a null and an
                        ' empty type hide the field in View mode.
                        If SiblingDiscountType = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SiblingDiscountType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With no user format, "{0}" renders the Single with its default formatting in the current
    ''' culture. For example, 2.5F shows as "2.5" under en-US.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("SiblingDiscountValue", result) Then
                result = String.Format("{0}", SiblingDiscountValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Stored as Single, so fractional values carry single-precision rounding before they reach the
    ''' model.
    ''' </summary>
    <VSEditor("tblBookingLine", "SiblingDiscountValue")>
    Public Property SiblingDiscountValue As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.SiblingDiscountValue
            Else
                ' The no-model fallback is 0.0F, which SiblingDiscountValue_Visible treats as
                ' empty.
                result = 0.0F
            End If
            Return result
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.SiblingDiscountValue
                If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
                    RaisePropertyChanged("SiblingDiscountValue")
                    ' The formatted text depends on this value, so it is refreshed only when the
                    ' value actually changed.
                    RaisePropertyChanged("SiblingDiscountValue_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("SiblingDiscountValue", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SiblingDiscountValue", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Compared with 0.0F exactly, so any non-zero value, however small, keeps
                        ' the field visible in View mode.
                        If SiblingDiscountValue = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SiblingDiscountValue")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer column whose zero value also stands for "not set" in SourceType_Visible.
    ''' </summary>
    <VSEditor("tblBookingLine", "SourceType")>
    Public Property SourceType As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.SourceType
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.SourceType
                If ChangePropertyValue(ItemModel.SourceType, value, "SourceType") Then
                    RaisePropertyChanged("SourceType")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("SourceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SourceType", result) Then
                result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a SourceType of 0 hides the field in View mode, and 1 or
                        ' any other non-zero value shows it.
                        If SourceType = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SourceType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when the user hook supplies nothing and StartDate is Nothing, so an unset date
    ''' shows as blank text rather than a formatted default date.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("StartDate", result) Then
                If StartDate.HasValue Then
                    ' Formats with the current UI culture, so the abbreviated month name follows
                    ' the user's language. The layout is two-digit day, month abbreviation and
                    ' two-digit year, joined by hyphens.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. The getter returns the model's value when it HasValue and Nothing otherwise,
    ''' and Nothing also when no model is present.
    ''' </summary>
    <VSEditor("tblBookingLine", "StartDate")>
    Public Property StartDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this placeholder text using the current culture's date rules.
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    result = ItemModel.StartDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.StartDate
                ' StartDate_Visible is raised too, because in View mode visibility depends on
                ' whether a date is set.
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("StartDate", result) Then
                result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of StartDate: checked means a date is present, and unchecked means Nothing.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = StartDate.HasValue
            ' Checking sets today's local date with the time removed, and checking again replaces
            ' an existing date with today's. The CType keeps the If expression typed as DateTime?,
            ' because otherwise Nothing would convert to DateTime.MinValue rather than a null.
            StartDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
            ' Assigning StartDate already ran its setter and that setter's notifications. These
            ' extra events refresh the checkbox binding, which reads StartDate.HasValue.
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            ' The old value reported is the previous HasValue state, under the checkbox property's
            ' own name rather than StartDate.
            Me.PropertyModified("StartDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In design mode StartDate returns its placeholder date, so the View-mode empty check always
    ''' sees a value there.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not StartDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("StartDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same nullable pattern as StartDate, holding a key instead of a date.
    ''' </summary>
    <VSEditor("tblBookingLine", "Subject")>
    Public Property Subject As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Subject.HasValue Then
                    result = ItemModel.Subject
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Subject
                ' Besides the value and its visibility, Subject_SubjectLK is raised so a lookup
                ' bound to this key follows the change.
                If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                    RaisePropertyChanged("Subject")
                    RaisePropertyChanged("Subject_Visible")
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Subject", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Subject", result) Then
                result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Subject: checked means a subject key is set.
    ''' </summary>
    Public Property Subject_IsChecked As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Subject.HasValue
            ' Unchecking clears Subject through its own setter, which raises the Subject
            ' notifications and marks the line modified.
            If Not value Then
                Subject = Nothing
            ElseIf AvailableSubjectLK.Count = 0 Then
                ' The caption is built from Subject_Label, so a user-defined label also appears in
                ' this message.
                BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
            Else
                ' Checking selects the first entry of AvailableSubjectLK through Subject_SubjectLK
                ' instead of writing Subject directly.
                Subject_SubjectLK = AvailableSubjectLK(0)
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")
            Me.PropertyModified("Subject_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The empty check goes through the Subject getter, so with no model the field is hidden in
    ''' View mode.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Subject.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Subject")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rules as StartDate_Formatted: user text first, otherwise blank when Submitted is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Submitted_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Submitted", result) Then
                If Submitted.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Submitted)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblBookingLine", "Submitted")>
    Public Property Submitted As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Submitted.HasValue Then
                    result = ItemModel.Submitted
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.Submitted
                ' StartDate and Submitted raise the same set of companions: value, formatted text
                ' and visibility.
                If ChangePropertyValue(ItemModel.Submitted, value, "Submitted") Then
                    RaisePropertyChanged("Submitted")
                    RaisePropertyChanged("Submitted_Formatted")
                    RaisePropertyChanged("Submitted_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Submitted", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Submitted_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Submitted", result) Then
                result = XperiosLanguage.GetLanguageString("Submitted", "Submitted")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Submitted. As with StartDate_IsChecked, checking stamps today's date and
    ''' checking again overwrites an existing date.
    ''' </summary>
    Public Property Submitted_IsChecked As Boolean
        Get
            Return Submitted.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Submitted.HasValue
            ' The cast to DateTime? is needed here for the same reason as for StartDate, so
            ' unchecking stores a null instead of a minimum date.
            Submitted = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
            RaisePropertyChanged("Submitted_IsChecked")
            RaisePropertyChanged("Submitted_Visible")
            Me.PropertyModified("Submitted_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Submitted_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Submitted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Submitted.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Submitted_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Submitted")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Submitted_ToolTip", "Enter Submitted")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable key field. Its setter raises Subsidy_Visible, because View-mode visibility depends
    ''' on HasValue.
    ''' </summary>
    <VSEditor("tblBookingLine", "Subsidy")>
    Public Property Subsidy As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Subsidy.HasValue Then
                    result = ItemModel.Subsidy
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Subsidy
                ' Only the value and its visibility are refreshed; this field has no lookup or
                ' formatted companion.
                If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
                    RaisePropertyChanged("Subsidy")
                    RaisePropertyChanged("Subsidy_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Subsidy", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy", result) Then
                result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Subsidy, where only unchecking changes data. Checking leaves Subsidy as it
    ''' is, so the getter reports True only once a key has been assigned through the Subsidy
    ''' property.
    ''' </summary>
    Public Property Subsidy_IsChecked As Boolean
        Get
            Return Subsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Subsidy.HasValue
            ' Clearing goes through the Subsidy setter, which handles the model write, the
            ' notifications and the modified flags.
            If Not value Then
                Subsidy = Nothing
            End If
            ' These events and the PropertyModified call run on every assignment, including a
            ' check that changed nothing.
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            Me.PropertyModified("Subsidy_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Subsidy.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the other tooltips: user text first, then the language string with its
    ''' English default.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Subsidy")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as SiblingDiscount_Formatted: user-formatted text first, otherwise the value
    ''' in the current culture's currency format.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("SubsidyAmt", result) Then
                ' For example, 40D under an en-US culture formats as "$40.00".
                result = String.Format("{0:c}", SubsidyAmt)
            End If
            Return result
        End Get
    End Property

#End Region

End Class
