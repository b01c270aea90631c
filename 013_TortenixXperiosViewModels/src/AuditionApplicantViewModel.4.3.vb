' Extends the partial AuditionApplicantViewModel with bindable wrappers around fields of the
' applicant model, plus companion label, visibility, tooltip, checkbox and formatted-text
' properties for each field. Getters read from ItemModel when it is loaded, otherwise from
' LKAuditionApplicantViewModel by property name, and return a fixed placeholder in the designer.
' Setters write into ItemModel through ChangePropertyValue, raise change notifications for the
' field and the companions that depend on it, then flag the model, the parent collection and this
' view model as modified before reporting the old value to PropertyModified. Companion properties
' first ask user hooks (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and use built-in defaults only when a hook supplies nothing.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Threading

Partial Public Class AuditionApplicantViewModel

    '***************************** -PROPERTIES- *******************************************

    'PROPERTIES FOR 'AuditionApplicantModel'
    'GoodsValue, InterestSource, InvoiceTransID, LeaveReason, LeaveReasonInfo, LeaveRequestDate, LeaveRequestInfo, MultiDiscount

#Region "Properties"

#Region "GoodsValue"

    ''' <summary>
    ''' Value is resolved in priority order: designer placeholder, then the loaded model, then the
    ''' lookup view model by the name "GoodsValue"; with neither source present, Nothing converts to
    ''' 0D for a Decimal.
    ''' </summary>
    Public Overrides Property GoodsValue As Decimal
        Get
            ' Checked first so the designer always shows a non-zero sample value without touching
            ' model data.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' The lookup source is addressed by a string key, so renaming the property without
                ' updating this literal silently breaks the fallback.
                Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' Writes are dropped when no ItemModel is loaded; the lookup view model is only ever
            ' read, never written.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so PropertyModified receives the value
                ' as it was before this assignment.
                Dim oldValue As Decimal = ItemModel.GoodsValue
                ' Notifications are raised only when ChangePropertyValue returns True;
                ' GoodsValue_Formatted is included because its displayed text derives from this
                ' value.
                If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
                    RaisePropertyChanged("GoodsValue")
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
                ' The model, the parent collection (when attached) and this view model are flagged
                ' modified on every assignment, whether or not ChangePropertyValue reported a
                ' change.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached, so a detached item never
                ' dereferences a collection it does not belong to.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The True argument is passed identically by every setter in this class when
                ' reporting a change to PropertyModified.
                PropertyModified(Of Decimal)("GoodsValue", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can fill labelText and return True to override the caption; otherwise the
    ''' localized string keyed "GoodsValue" is used, with "Goods Value" as its default text.
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("GoodsValue", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Visibility comes from the user hook; only the Automatic result applies built-in rules, and
    ''' any unrecognized enum value hides the field.
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' In Automatic mode, a zero value is hidden only while viewing; for example
                ' ViewMode View with GoodsValue 0 returns False, while any other mode returns True
                ' so the field stays editable.
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        If GoodsValue = 0D Then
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
    ''' Returns the user-defined tooltip as is; when it is empty the result stays empty.
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("GoodsValue")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

#End Region

#Region "InterestSource"

    ''' <summary>
    ''' Same resolution order as GoodsValue, but a missing model or lookup yields a Guid? without a
    ''' value rather than a default number.
    ''' </summary>
    Public Overrides Property InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A model value without HasValue is returned as Nothing, so callers always see an
                ' empty nullable rather than a default Guid.
                If ItemModel.InterestSource.HasValue Then
                    Return ItemModel.InterestSource
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.InterestSource
                ' InterestSource_Visible and InterestSource_InterestSourceLK are notified as well,
                ' because visibility in view mode and the selected lookup entry both depend on
                ' this value.
                If ChangePropertyValue(Of Guid?)(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_Visible")
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("InterestSource", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("InterestSource", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived entirely from InterestSource.HasValue; the setter acts on the
    ''' value and the getter re-reads it.
    ''' </summary>
    Public Overrides Property InterestSource_IsChecked As Boolean
        Get
            Return InterestSource.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = InterestSource.HasValue
            ' Unchecking clears the reference through the InterestSource setter, so all of its
            ' notifications and modified flags apply.
            If Not value Then
                InterestSource = Nothing
            ElseIf AvailableInterestSourceLK.Count = 0 Then
                DisplayMessage("Select " & InterestSource_Label, "No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
            Else
                ' Checking picks the first available lookup entry as the default selection.
                InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
                RaisePropertyChanged("InterestSource_InterestSourceLK")
            End If
            ' Raised in every branch so the bound checkbox re-reads HasValue even when the
            ' requested state could not be applied.
            RaisePropertyChanged("InterestSource_IsChecked")
            RaisePropertyChanged("InterestSource_Visible")
            ' oldValue is the HasValue state read before any branch ran.
            PropertyModified(Of Boolean)("InterestSource_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        If Not InterestSource.HasValue Then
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

    Public Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("InterestSource")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

#End Region

#Region "InvoiceTransID"

    ''' <summary>
    ''' Same read and write pattern as InterestSource; the setter also notifies
    ''' InvoiceTransID_DLInvoiceLK as the dependent lookup selection.
    ''' </summary>
    Public Overrides Property InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InvoiceTransID.HasValue Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.InvoiceTransID
                If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    RaisePropertyChanged("InvoiceTransID")
                    RaisePropertyChanged("InvoiceTransID_Visible")
                    RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("InvoiceTransID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other checkboxes, the setter only clears the value: checking it assigns nothing,
    ''' so the getter keeps returning False until InvoiceTransID is set elsewhere.
    ''' </summary>
    Public Overrides Property InvoiceTransID_IsChecked As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = InvoiceTransID.HasValue
            ' Only the unchecked state changes data, by clearing InvoiceTransID through its
            ' setter.
            If Not value Then
                InvoiceTransID = Nothing
            End If
            ' Notifications are raised for both states so a binding that checked the box re-reads
            ' HasValue.
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        If Not InvoiceTransID.HasValue Then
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
    ''' Unlike the other tooltips here, an empty user tooltip falls back to the localized string
    ''' keyed "InvoiceTransID_ToolTip", whose default text is empty.
    ''' </summary>
    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("InvoiceTransID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return tip
        End Get
    End Property

#End Region

#Region "LeaveReason"

    ''' <summary>
    ''' Same read and write pattern as InterestSource; the setter also notifies
    ''' LeaveReason_LeaveReasonLK.
    ''' </summary>
    Public Overrides Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LeaveReason.HasValue Then
                    Return ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.LeaveReason
                If ChangePropertyValue(Of Guid?)(ItemModel.LeaveReason, value, "LeaveReason") Then
                    RaisePropertyChanged("LeaveReason")
                    RaisePropertyChanged("LeaveReason_Visible")
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("LeaveReason", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("LeaveReason", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Mirrors InterestSource_IsChecked: unchecking clears, checking selects the first entry of
    ''' AvailableLeaveReasonLK or shows a message when that list is empty.
    ''' </summary>
    Public Overrides Property LeaveReason_IsChecked As Boolean
        Get
            Return LeaveReason.HasValue
        End Get
        Set(value As Boolean)
            ' Read through the LeaveReason getter, so without a model this reflects the lookup
            ' view model's value.
            Dim oldValue As Boolean = LeaveReason.HasValue
            If Not value Then
                LeaveReason = Nothing
            ElseIf AvailableLeaveReasonLK.Count = 0 Then
                DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
            Else
                LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
                RaisePropertyChanged("LeaveReason_LeaveReasonLK")
            End If
            RaisePropertyChanged("LeaveReason_IsChecked")
            RaisePropertyChanged("LeaveReason_Visible")
            PropertyModified(Of Boolean)("LeaveReason_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        If Not LeaveReason.HasValue Then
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

    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("LeaveReason")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

#End Region

#Region "LeaveReasonInfo"



    ''' <summary>
    ''' In Automatic mode while viewing, the field is hidden when LeaveReasonInfo is empty.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so both a missing
                        ' and an empty value hide the field.
                        If LeaveReasonInfo = "" Then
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


#End Region

#Region "LeaveRequestDate"

    ''' <summary>
    ''' Not an override; provides display text for LeaveRequestDate, empty when no date is set.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user hook may supply the text; its result is used as is, even when the date is
            ' empty.
            If Not UserGetFormattedValue("LeaveRequestDate", formatted) Then
                If LeaveRequestDate.HasValue Then
                    ' Uses the current UI culture, so the abbreviated month name follows the
                    ' interface language; the pattern gives two-digit day, month abbreviation and
                    ' two-digit year joined by hyphens.
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
            Return formatted
        End Get
    End Property



    ''' <summary>
    ''' Checking the box stamps today's date; checking it again while already checked replaces an
    ''' existing date with today's.
    ''' </summary>
    Public Overrides Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return LeaveRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = LeaveRequestDate.HasValue
            ' The CType gives both branches the type DateTime?, so unchecking stores no value; a
            ' bare Nothing here would be typed as DateTime and become its minimum value.
            LeaveRequestDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
            ' Notified for both states so the checkbox and the visibility rule re-read the new
            ' value.
            RaisePropertyChanged("LeaveRequestDate_IsChecked")
            RaisePropertyChanged("LeaveRequestDate_Visible")
            PropertyModified(Of Boolean)("LeaveRequestDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In Automatic mode while viewing, the field is hidden when no date is set; other view modes
    ''' always show it.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        If Not LeaveRequestDate.HasValue Then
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


#End Region

#Region "LeaveRequestInfo"



    ''' <summary>
    ''' Same rule as LeaveReasonInfo_Visible: Nothing and "" both hide the field in view mode when
    ''' visibility is Automatic.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        If LeaveRequestInfo = "" Then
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


#End Region

#Region "MultiDiscount"

    ''' <summary>
    ''' Not an override; gives currency text for MultiDiscount unless the user hook supplies its
    ''' own.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("MultiDiscount", formatted) Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for the date above, so the currency symbol and separators follow the
                ' regional settings.
                formatted = String.Format("{0:c}", MultiDiscount)
            End If
            Return formatted
        End Get
    End Property

#End Region

#End Region

End Class
