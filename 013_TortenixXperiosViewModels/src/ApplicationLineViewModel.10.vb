' Exposes columns of an application-line item model to bound views. Each value property reads from
' and writes to ItemModel, and companion _Label, _Visible, _ToolTip, _Formatted and _IsChecked
' properties derive display data from it. Reads return fixed values in design mode and defaults
' when ItemModel is Nothing. Writes go through ChangePropertyValue, which decides whether
' notifications for the property and its dependents are raised. After that, every write flags the
' item model, the parent collection when Attached, and this view model as modified, then reports
' the old value to PropertyModified. User-code hooks such as UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue and UserDefinedToolTip are asked first, with
' built-in fallbacks when they supply nothing.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            ' UserDefinedToolTip gives any user-defined tooltip for the "GoodsValue" key.
            Dim result As String = UserDefinedToolTip("GoodsValue")
            ' VB string equality treats Nothing as equal to "", so a Nothing tooltip passes this
            ' test and is returned as an empty string. Callers therefore never receive Nothing.
            ' The other tooltip properties follow the same pattern.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the HireInformationForm column of
    ''' tblApplicationLine. HireInformationForm_IsChecked and HireInformationForm_Visible both
    ''' derive from whether this nullable GUID has a value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "HireInformationForm")>
    Public Property HireInformationForm As Guid?
        Get
            Dim result As Guid?
            ' In design mode a fixed parsed GUID is returned and ItemModel is never read.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.HireInformationForm.HasValue Then
                    result = ItemModel.HireInformationForm
                Else
                    result = Nothing
                End If
            Else
                ' With no ItemModel the form reads as unset, so HireInformationForm_IsChecked
                ' reports False.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is dropped, and no notification or modified flag
            ' is raised. Nothing is accepted and clears the stored GUID, which is how unchecking
            ' HireInformationForm_IsChecked works.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.HireInformationForm
                ' ChangePropertyValue gets the model field and the new value and returns True when
                ' it changed the field. Only then are notifications raised for the value, for
                ' _Visible, which depends on HasValue in View mode, and for the _TortenixFormLK
                ' lookup property.
                If ChangePropertyValue(ItemModel.HireInformationForm, value, "HireInformationForm") Then
                    RaisePropertyChanged("HireInformationForm")
                    RaisePropertyChanged("HireInformationForm_Visible")
                    RaisePropertyChanged("HireInformationForm_TortenixFormLK")
                End If
                ' These flags are set even when ChangePropertyValue returned False. Assigning the
                ' current value again still marks the item model, the parent collection when
                ' Attached, and this view model as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' oldValue was read before ChangePropertyValue ran, so PropertyModified receives
                ' the previous GUID. For an unchanged assignment it equals the current value.
                PropertyModified("HireInformationForm", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result by reference and returns True when user code supplies a
            ' label. Otherwise the language lookup for the "HireInformationForm" key is used, with
            ' "Hire Information Form" as its default text.
            If Not UserGetLabelDsc("HireInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
            End If
            Return result
        End Get
    End Property

    Public Property HireInformationForm_IsChecked As Boolean
        Get
            ' The checkbox holds no state of its own; checked simply means the GUID currently has
            ' a value.
            Return HireInformationForm.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before anything changes, so PropertyModified can
            ' report it below.
            Dim oldValue As Boolean = HireInformationForm.HasValue
            If Not value Then
                ' Unchecking clears the GUID through the HireInformationForm setter, which raises
                ' its own notifications and sets the modified flags.
                HireInformationForm = Nothing
            ElseIf AvailableTortenixFormLK.Count = 0 Then
                ' With no entries in AvailableTortenixFormLK, the user gets a message and the GUID
                ' is left untouched. An attempt to check an unset form therefore still reads back
                ' False.
                DisplayMessage("Select " & HireInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
            Else
                ' Checking selects the first entry of AvailableTortenixFormLK through the lookup
                ' property.
                HireInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                ' Assigning the first entry replaces any form already chosen. The lookup
                ' notification is raised again here, in addition to the one the setter raises on a
                ' real change.
                RaisePropertyChanged("HireInformationForm_TortenixFormLK")
            End If
            ' These notifications fire on every assignment, including the message path. A bound
            ' checkbox re-reads the getter and shows the actual state rather than the value the
            ' user clicked.
            RaisePropertyChanged("HireInformationForm_IsChecked")
            RaisePropertyChanged("HireInformationForm_Visible")
            ' PropertyModified gets the old Boolean even when nothing changed. For example,
            ' unchecking an already unset form reports False.
            PropertyModified("HireInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Visible As Boolean
        Get
            Dim result As Boolean
            ' User code can force Hidden or Visible. Under Default the field is hidden only in
            ' View mode when the form is unset, and any other view mode shows it. An unrecognised
            ' enum value hides it. For example, View mode with HireInformationForm Nothing gives
            ' False, while any other mode with the same value gives True.
            Select Case UserCodeCheckVisibility("HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not HireInformationForm.HasValue Then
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

    Public ReadOnly Property HireInformationForm_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireInformationForm")
            ' As with the other tooltips, a Nothing result from user code comes back as an empty
            ' string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireInformationXML_Formatted As String
        Get
            Dim result As String = ""
            ' User code may supply the display text through UserGetFormattedValue. Otherwise the
            ' raw XML is passed to CoreFunctions.FormatXMLContent.
            If Not UserGetFormattedValue("HireInformationXML", result) Then
                result = CoreFunctions.FormatXMLContent(HireInformationXML)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10000 is attribute metadata for the tblApplicationLine column. The setter itself
    ''' does not check length.
    ''' </summary>
    <VSEditor("tblApplicationLine", "HireInformationXML", MaxLength:=10000)>
    Public Property HireInformationXML As String
        Get
            Dim result As String
            ' In design mode fixed literal text is returned and ItemModel is never read.
            If Bootstrapper.IsDesignMode Then
                result = "(HireInformationXML Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.HireInformationXML
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Unlike the GUID setters, a Nothing string is ignored completely, so this column
            ' cannot be set to Nothing through the view model. An empty string is still stored. A
            ' change notifies _Formatted because that text is derived from this value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.HireInformationXML
                If ChangePropertyValue(ItemModel.HireInformationXML, value, "HireInformationXML") Then
                    RaisePropertyChanged("HireInformationXML")
                    RaisePropertyChanged("HireInformationXML_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the previous XML text, captured before
                ' ChangePropertyValue replaced it.
                PropertyModified("HireInformationXML", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationXML_Label As String
        Get
            Dim result As String = ""
            ' The label comes from user code first, then from the language lookup with "Hire
            ' Information XML" as the default text.
            If Not UserGetLabelDsc("HireInformationXML", result) Then
                result = XperiosLanguage.GetLanguageString("HireInformationXML", "Hire Information XML")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireInformationXML_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("HireInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because Nothing compares equal to "" in VB, both an unset and an empty
                        ' XML value hide the field in View mode.
                        If HireInformationXML = "" Then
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

    Public ReadOnly Property HireInformationXML_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireInformationXML")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblApplicationLine", "HireRequired")>
    Public Property HireRequired As Boolean
        Get
            ' A plain Boolean column: design mode and a missing ItemModel both read False.
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.HireRequired
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.HireRequired
                ' Only HireRequired itself is notified on change. Its _Visible rule does not
                ' depend on the value.
                If ChangePropertyValue(ItemModel.HireRequired, value, "HireRequired") Then
                    RaisePropertyChanged("HireRequired")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' As with every setter here, the modified flags and PropertyModified run even when
                ' the value was unchanged.
                PropertyModified("HireRequired", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireRequired", result) Then
                result = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            Dim result As Boolean
            ' A Boolean has no empty state, so under Default this field is shown in every view
            ' mode. Only an explicit Hidden or an unrecognised enum value hides it.
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireRequired")
            ' A Nothing tooltip from user code is returned as an empty string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as HireInformationForm. A change also notifies _Visible and the
    ''' _DLInvoiceLineLK lookup property.
    ''' </summary>
    <VSEditor("tblApplicationLine", "InvoiceLineTransID")>
    Public Property InvoiceLineTransID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InvoiceLineTransID.HasValue Then
                    result = ItemModel.InvoiceLineTransID
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the GUID. Without an ItemModel the write is dropped
            ' with no notification.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.InvoiceLineTransID
                If ChangePropertyValue(ItemModel.InvoiceLineTransID, value, "InvoiceLineTransID") Then
                    RaisePropertyChanged("InvoiceLineTransID")
                    RaisePropertyChanged("InvoiceLineTransID_Visible")
                    RaisePropertyChanged("InvoiceLineTransID_DLInvoiceLineLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The previous nullable GUID is reported, which is Nothing if none was set before.
                PropertyModified("InvoiceLineTransID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceLineTransID_Label As String
        Get
            Dim result As String = ""
            ' Label from user code, or from the language lookup with "Invoice Line Trans ID" as
            ' the default text.
            If Not UserGetLabelDsc("InvoiceLineTransID", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceLineTransID", "Invoice Line Trans ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checked means InvoiceLineTransID has a value. Unlike HireInformationForm_IsChecked, checking
    ''' assigns nothing, so a value has to come from setting InvoiceLineTransID directly.
    ''' </summary>
    Public Property InvoiceLineTransID_IsChecked As Boolean
        Get
            Return InvoiceLineTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = InvoiceLineTransID.HasValue
            ' Only unchecking changes data: it clears the GUID through the property setter. A
            ' check click on an unset value leaves it unset, and the notifications below make a
            ' bound checkbox re-read False.
            If Not value Then
                InvoiceLineTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceLineTransID_IsChecked")
            RaisePropertyChanged("InvoiceLineTransID_Visible")
            ' PropertyModified gets the checked state from before the call, even when the call
            ' changed nothing.
            PropertyModified("InvoiceLineTransID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceLineTransID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("InvoiceLineTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset GUID hides the field. Under Default, other view
                        ' modes always show it.
                        If Not InvoiceLineTransID.HasValue Then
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

    Public ReadOnly Property InvoiceLineTransID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("InvoiceLineTransID")
            ' A Nothing tooltip is returned as an empty string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean column read from ItemModel. Design mode and a missing ItemModel both read
    ''' False.
    ''' </summary>
    <VSEditor("tblApplicationLine", "IsOverCapacity")>
    Public Property IsOverCapacity As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.IsOverCapacity
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.IsOverCapacity
                If ChangePropertyValue(ItemModel.IsOverCapacity, value, "IsOverCapacity") Then
                    ' Only IsOverCapacity is notified, since its _Visible rule does not depend on
                    ' the value.
                    RaisePropertyChanged("IsOverCapacity")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("IsOverCapacity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IsOverCapacity_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("IsOverCapacity", result) Then
                ' Label from user code, or from the language lookup with "Is Over Capacity" as the
                ' default text.
                result = XperiosLanguage.GetLanguageString("IsOverCapacity", "Is Over Capacity")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property IsOverCapacity_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("IsOverCapacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default a Boolean field is shown in every view mode.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property IsOverCapacity_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("IsOverCapacity")
            ' A Nothing tooltip is returned as an empty string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 is metadata on the attribute. A longer string is passed to ChangePropertyValue
    ''' unchanged by this setter.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Landline", MaxLength:=20)>
    Public Property Landline As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Landline Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Landline
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored, as for the other string columns, while "" is stored and
            ' clears the text.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Landline
                If ChangePropertyValue(ItemModel.Landline, value, "Landline") Then
                    RaisePropertyChanged("Landline")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Landline", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Landline_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Landline", result) Then
                ' The language key and default text are both "Landline" unless user code supplies
                ' a label.
                result = XperiosLanguage.GetLanguageString("Landline", "Landline")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Landline_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Landline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal here, so an unset or empty landline
                        ' hides the field in View mode.
                        If Landline = "" Then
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

    Public ReadOnly Property Landline_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Landline")
            ' A Nothing tooltip is returned as an empty string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is attribute metadata only. The setter neither trims nor truncates.
    ''' </summary>
    <VSEditor("tblApplicationLine", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.LastName
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value leaves LastName unchanged and raises nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LastName", result) Then
                ' Label from user code, or from the language lookup with "Last Name" as the
                ' default text.
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset or empty last name hides the field in View mode. Under Default,
                        ' other view modes show it.
                        If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LastName")
            ' A Nothing tooltip is returned as an empty string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LeadDelegateCost_Formatted As String
        Get
            Dim result As String = ""
            ' Without a user-formatted value, the "c" format uses the current culture's currency
            ' pattern. For example, 1234.5 in an en-US culture gives "$1,234.50". In design mode
            ' the value is 1, which gives "$1.00".
            If Not UserGetFormattedValue("LeadDelegateCost", result) Then
                result = String.Format("{0:c}", LeadDelegateCost)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblApplicationLine", "LeadDelegateCost")>
    Public Property LeadDelegateCost As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                ' Design mode reads 1 rather than 0, so _Visible stays True and _Formatted shows a
                ' non-zero amount. A missing ItemModel reads 0.
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.LeadDelegateCost
            Else
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.LeadDelegateCost
                ' A change notifies LeadDelegateCost_Formatted as well, because its text is
                ' computed from this value on every read.
                If ChangePropertyValue(ItemModel.LeadDelegateCost, value, "LeadDelegateCost") Then
                    RaisePropertyChanged("LeadDelegateCost")
                    RaisePropertyChanged("LeadDelegateCost_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeadDelegateCost", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeadDelegateCost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LeadDelegateCost", result) Then
                ' Label from user code, or from the language lookup with "Lead Delegate Cost" as
                ' the default text.
                result = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LeadDelegateCost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only an exact zero hides the field in View mode. A negative cost such as
                        ' -5 counts as a value and stays visible.
                        If LeadDelegateCost = 0D Then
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

    Public ReadOnly Property LeadDelegateCost_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LeadDelegateCost")
            ' A Nothing tooltip is returned as an empty string.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblApplicationLine", "LeadDelegateQty")>
    Public Property LeadDelegateQty As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode reads 1, and a missing ItemModel reads 0, which hides the field in
                ' View mode.
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.LeadDelegateQty
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.LeadDelegateQty
                ' Any Integer is accepted, including zero and negatives. Only LeadDelegateQty
                ' itself is notified on change.
                If ChangePropertyValue(ItemModel.LeadDelegateQty, value, "LeadDelegateQty") Then
                    RaisePropertyChanged("LeadDelegateQty")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeadDelegateQty", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeadDelegateQty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LeadDelegateQty", result) Then
                ' Label from user code, or from the language lookup with "Lead Delegate Qty" as
                ' the default text.
                result = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LeadDelegateQty_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LeadDelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A quantity of exactly 0 hides the field in View mode, while negative
                        ' quantities stay visible.
                        If LeadDelegateQty = 0 Then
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

    Public ReadOnly Property LeadDelegateQty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LeadDelegateQty")
            If result = "" Then
                ' Unlike the other tooltips, an empty or Nothing user tooltip falls back to the
                ' language lookup under the "LeadDelegateQty_ToolTip" key.
                result = XperiosLanguage.GetLanguageString("LeadDelegateQty_ToolTip", "")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID column with the same read pattern as the other GUID properties. Design mode
    ''' returns a fixed parsed GUID, and a missing ItemModel gives Nothing.
    ''' </summary>
    <VSEditor("tblApplicationLine", "LedgerCode")>
    Public Property LedgerCode As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LedgerCode.HasValue Then
                    result = ItemModel.LedgerCode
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
                Dim oldValue As Guid? = ItemModel.LedgerCode
                ' On a real change LedgerCode_Visible is notified too, because a _Visible rule of
                ' the kind used above depends on HasValue in View mode.
                If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the previous ledger GUID, or Nothing if none was set.
                PropertyModified("LedgerCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim result As String = ""
            ' Label from user code, or from the language lookup with "Ledger Code" as the default
            ' text.
            If Not UserGetLabelDsc("LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property
End Class
