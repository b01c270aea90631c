' Exposes the fields of a consultation event record to a bound view. Each field has a value
' property plus label, visibility and tooltip companions, and nullable fields also get checkbox
' and formatted-text companions. Every value getter reads from ItemModel when one is loaded,
' otherwise from LKConsultationEventViewModel by column name, and returns fixed values in design
' mode. Setters write only into ItemModel through ChangePropertyValue, raise change notifications
' for the value and for the companions computed from it, and then call PropertyModified with the
' prior value. Labels, tooltips, visibility and date text each ask a user-level override first,
' then fall back to language strings or view-mode rules.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventViewModel
    Inherits RecordCardBaseViewModel(Of ConsultationEventModel)

#Region "Models"

#Region "Model Variables"


#End Region


#Region "Model Properties"




#End Region

#End Region


#Region "View Model LK Tables"

#End Region


#Region "Custom Properties and Functions"
    ''' <summary>
    ''' Per-instance state kept beside the record fields; none of the properties in this listing
    ''' reads these fields directly.
    ''' </summary>
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private SummaryLoaded As Boolean
    Private m_ConsultationEvent_SelectSummaryViewModelCollection As ConsultationEvent_SelectSummaryViewModelCollection
    Private m_SelectedLKServiceTypeViewModel As LKServiceTypeViewModel
#End Region

#Region "Properties"

    ''' <summary>
    ''' Builds the filter choices from the enum through CoreFunctions.GetEnumList and sorts them by
    ''' display text, so a list bound to it shows entries alphabetically rather than in enum order.
    ''' The LINQ query is rebuilt and re-sorted on every read.
    ''' </summary>
    Public ReadOnly Property FilterTypeEnums As IEnumerable(Of KeyValuePair(Of ConsultationEventModel.FilterTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of ConsultationEventModel.FilterTypeEnum).OrderBy(Function(x) x.Value)

        End Get
    End Property
    ''' <summary>
    ''' Finds the entry whose key, cast to Integer, equals FilterType. If nothing matches,
    ''' FirstOrDefault yields a default KeyValuePair whose Value is Nothing, so a binding must
    ''' tolerate an empty caption. Each read enumerates and sorts FilterTypeEnums again.
    ''' </summary>
    Public ReadOnly Property SelectedFilterType As KeyValuePair(Of ConsultationEventModel.FilterTypeEnum, String)
        Get
            Return FilterTypeEnums.Where(Function(x) CType(x.Key, Integer) = FilterType).FirstOrDefault
        End Get
    End Property

#Region "Academic Year Properties"
    ''' <summary>
    ''' Nullable academic year reference. The getter prefers ItemModel: once a model is loaded, a
    ''' missing year returns Nothing without consulting the lookup. Only when there is no ItemModel
    ''' is the AcademicYear column read from LKConsultationEventViewModel.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            ' Design mode returns a fixed value before any model or lookup access, so the getter
            ' works with neither source present.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not ItemModel Is Nothing Then
                If ItemModel.AcademicYear IsNot Nothing Then
                    Return ItemModel.AcademicYear
                Else
                    Return Nothing
                End If
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of Guid?)("AcademicYear")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)

            ' With no ItemModel the assignment is silently dropped, so a view backed only by the
            ' lookup cannot be edited through this property.
            If Not ItemModel Is Nothing Then
                Dim oldValue As Guid? = ItemModel.AcademicYear
                ' ChangePropertyValue writes into the model field. The notifications run only when
                ' it reports a change, and they also refresh the visibility flag and the lookup
                ' selection, because both are computed from this value.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_Visible")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' PropertyModified runs on every assignment to a loaded model, even when the value
                ' did not change, and receives the value held before the write. The other setters
                ' below follow the same order.
                PropertyModified("AcademicYear", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim strLabel As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True and fills strLabel.
            ' Otherwise XperiosLanguage.GetLanguageString is asked with the field key and an
            ' English literal.
            If UserGetLabelDsc("AcademicYear", strLabel) Then
                Return strLabel
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion: it reads as checked exactly when AcademicYear has a value.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            Dim bolOldValue As Boolean = AcademicYear.HasValue
            ' Unchecking clears the year through the AcademicYear setter, so that setter's
            ' notifications and PropertyModified call happen as well.
            If value = False Then
                AcademicYear = Nothing
            Else
                ' Checking cannot supply a year by itself, so it selects the first entry of
                ' AvailableAcademicYearLK. With an empty list it only shows a message and
                ' AcademicYear keeps its previous value, while the notifications below still fire.
                If AvailableAcademicYearLK.Count = 0 Then
                    DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If

            End If
            ' These notifications and the PropertyModified call for the checkbox itself run on
            ' every path, whether or not the year actually changed.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            PropertyModified("AcademicYear_IsChecked", bolOldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility gives a user override. Hide and Show are final, Notspecified
            ' falls through to the view-mode rule, and any other value returns False.
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, Detail mode hides the field when AcademicYear is Nothing;
                    ' every other view mode shows it.
                    Select Case ViewMode
                        Case eViewMode.Detail

                            If AcademicYear Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' A user-defined tooltip is used unless UserDefinedToolTip returns an empty string. In
            ' VB the comparison with "" is also True for Nothing, so a null result falls back to
            ' the language table as well.
            Dim ToolTip As String = UserDefinedToolTip("AcademicYear")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return ToolTip
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Non-nullable flag read from ItemModel, otherwise from the lookup column. The final Return
    ''' Nothing yields False for a Boolean.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "AutomaticTermination")>
    Public Property AutomaticTermination As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If

            If Not ItemModel Is Nothing Then
                Return ItemModel.AutomaticTermination
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of Boolean)("AutomaticTermination")
            End If

            Return Nothing
        End Get
        Set(value As Boolean)

            ' Same write pattern as AcademicYear, but only the value itself is re-announced
            ' because no companion property is computed from it.
            If Not ItemModel Is Nothing Then
                Dim oldValue As Boolean = ItemModel.AutomaticTermination
                If ChangePropertyValue(ItemModel.AutomaticTermination, value, "AutomaticTermination") Then
                    RaisePropertyChanged("AutomaticTermination")
                End If
                PropertyModified("AutomaticTermination", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property AutomaticTermination_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("AutomaticTermination", strLabel) Then
                Return strLabel
            Else
                Return XperiosLanguage.GetLanguageString("AutomaticTermination", "Automatic Termination")
            End If
        End Get
    End Property


    ''' <summary>
    ''' With no override, the inner Select has only Case Else, so the field is visible in every view
    ''' mode; Detail mode does not hide it as it does for the nullable fields.
    ''' </summary>
    Public ReadOnly Property AutomaticTermination_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AutomaticTermination")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property AutomaticTermination_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AutomaticTermination")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("AutomaticTermination_ToolTip", "Enter Automatic Termination")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Record key. Unlike the other fields, the lookup fallback reads the column named ID rather
    ''' than ConsultationEvent. When neither source is available, Return Nothing gives the default
    ''' Guid value.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationEvent")>
    Public Property ConsultationEvent As Guid
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not ItemModel Is Nothing Then
                Return ItemModel.ConsultationEvent
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As Guid)

            ' The key is written through the same ChangePropertyValue and PropertyModified path as
            ' ordinary fields.
            If Not ItemModel Is Nothing Then
                Dim oldValue As Guid = ItemModel.ConsultationEvent
                If ChangePropertyValue(ItemModel.ConsultationEvent, value, "ConsultationEvent") Then
                    RaisePropertyChanged("ConsultationEvent")
                End If
                PropertyModified("ConsultationEvent", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ConsultationEvent_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ConsultationEvent", strLabel) Then
                Return strLabel
            Else
                Return XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
        End Get
    End Property


    ''' <summary>
    ''' Visible in every view mode unless the user override returns Hide or a value outside the
    ''' three listed.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ConsultationEvent_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEvent")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ConsultationEvent_ToolTip", "Enter Consultation Event")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Description text; the editor attribute declares a MaxLength of 100 for this column.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
    Public Property ConsultationEventDsc As String
        Get
            If IsDesignMode Then
                Return "(ConsultationEventDsc Value)"
            End If

            If Not ItemModel Is Nothing Then
                Return ItemModel.ConsultationEventDsc
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of String)("ConsultationEventDsc")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing returns before any model write, so PropertyModified is not called.
            ' The description can be blanked only by assigning an empty string.
            If value Is Nothing Then Exit Property

            If Not ItemModel Is Nothing Then
                Dim oldValue As String = ItemModel.ConsultationEventDsc
                If ChangePropertyValue(ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then
                    RaisePropertyChanged("ConsultationEventDsc")
                End If
                PropertyModified("ConsultationEventDsc", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ConsultationEventDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ConsultationEventDsc", strLabel) Then
                Return strLabel
            Else
                ' The fallback literal matches the ConsultationEvent label, so both fields show
                ' the same caption unless a user label or the language table tells them apart.
                Return XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
            End If
        End Get
    End Property


    Public ReadOnly Property ConsultationEventDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationEventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case eViewMode.Detail

                            ' VB string comparison treats Nothing as equal to "", so in Detail
                            ' mode both a missing and an empty description hide the field.
                            If ConsultationEventDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEventDsc")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ConsultationEventDsc_ToolTip", "Enter Consultation Event")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Flag with the same pattern as AutomaticTermination: model first, lookup second, then False.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ConsultationOpen")>
    Public Property ConsultationOpen As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If

            If Not ItemModel Is Nothing Then
                Return ItemModel.ConsultationOpen
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of Boolean)("ConsultationOpen")
            End If

            Return Nothing
        End Get
        Set(value As Boolean)

            ' Dropped when no ItemModel is loaded; otherwise the usual change check, notification
            ' and PropertyModified call.
            If Not ItemModel Is Nothing Then
                Dim oldValue As Boolean = ItemModel.ConsultationOpen
                If ChangePropertyValue(ItemModel.ConsultationOpen, value, "ConsultationOpen") Then
                    RaisePropertyChanged("ConsultationOpen")
                End If
                PropertyModified("ConsultationOpen", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ConsultationOpen_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ConsultationOpen", strLabel) Then
                Return strLabel
            Else
                Return XperiosLanguage.GetLanguageString("ConsultationOpen", "Consultation Open")
            End If
        End Get
    End Property


    ''' <summary>
    ''' No Detail-mode rule applies here, so without an override the flag is shown in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ConsultationOpen_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ConsultationOpen_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationOpen")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ConsultationOpen_ToolTip", "Enter Consultation Open")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Display text for ContactFrom. A user formatter wins when UserGetFormattedValue returns True.
    ''' Otherwise a present date is formatted with the custom pattern dd-MMM-yy in the current UI
    ''' culture: a two-digit day, the culture's abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property ContactFrom_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("ContactFrom", FormattedValue) Then
                Return FormattedValue
            Else
                ' With no date and no override, the method returns whatever is in FormattedValue,
                ' which starts as an empty string.
                If Not ContactFrom Is Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactFrom)
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable contact start. While an ItemModel is loaded it is the only source, even when its
    ''' value is Nothing; the lookup column is read only when there is no model.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ContactFrom")>
    Public Property ContactFrom As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If Not ItemModel Is Nothing Then
                If ItemModel.ContactFrom IsNot Nothing Then
                    Return ItemModel.ContactFrom
                Else
                    Return Nothing
                End If
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of Date?)("ContactFrom")
            End If

            Return Nothing
        End Get
        Set(value As Date?)

            If Not ItemModel Is Nothing Then
                Dim oldValue As Date? = ItemModel.ContactFrom
                ' On a change, the formatted text and the Detail-mode visibility are refreshed
                ' along with the value, since both are computed from it.
                If ChangePropertyValue(ItemModel.ContactFrom, value, "ContactFrom") Then
                    RaisePropertyChanged("ContactFrom")
                    RaisePropertyChanged("ContactFrom_Formatted")
                    RaisePropertyChanged("ContactFrom_Visible")
                End If
                PropertyModified("ContactFrom", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ContactFrom_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ContactFrom", strLabel) Then
                Return strLabel
            Else
                Return XperiosLanguage.GetLanguageString("ContactFrom", "Contact From")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion: it reads as checked exactly when ContactFrom has a value.
    ''' </summary>
    Public Property ContactFrom_IsChecked As Boolean
        Get
            Return ContactFrom.HasValue
        End Get
        Set(value As Boolean)
            Dim bolOldValue As Boolean = ContactFrom.HasValue
            ' Checking sets today's date with the time part removed, replacing any date already
            ' there; unchecking clears it. Both go through the ContactFrom setter, so with no
            ' ItemModel the assignment does nothing while the notifications below still fire.
            If value Then
                ContactFrom = Date.Now.Date
            Else
                ContactFrom = Nothing
            End If
            RaisePropertyChanged("ContactFrom_IsChecked")
            RaisePropertyChanged("ContactFrom_Visible")
            PropertyModified("ContactFrom_IsChecked", bolOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as AcademicYear_Visible: with no override, Detail mode hides the field when
    ''' ContactFrom is Nothing.
    ''' </summary>
    Public ReadOnly Property ContactFrom_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case eViewMode.Detail

                            If ContactFrom Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ContactFrom_ToolTip() As String
        Get
            ' The tooltip falls back to the language table whenever the user tooltip is Nothing or
            ' empty.
            Dim ToolTip As String = UserDefinedToolTip("ContactFrom")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ContactFrom_ToolTip", "Enter Contact From")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Follows ContactFrom_Formatted exactly, with ContactTo as the user-formatter key and the same
    ''' dd-MMM-yy pattern in the current UI culture.
    ''' </summary>
    Public ReadOnly Property ContactTo_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("ContactTo", FormattedValue) Then
                Return FormattedValue
            Else
                If Not ContactTo Is Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactTo)
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable contact end, with the same source order as ContactFrom. This property does not
    ''' compare the value with ContactFrom.
    ''' </summary>
    <VSEditor("tblConsultationEvent", "ContactTo")>
    Public Property ContactTo As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If Not ItemModel Is Nothing Then
                If ItemModel.ContactTo IsNot Nothing Then
                    Return ItemModel.ContactTo
                Else
                    Return Nothing
                End If
            End If

            If Not LKConsultationEventViewModel Is Nothing Then
                Return LKConsultationEventViewModel.GetValue(Of Date?)("ContactTo")
            End If

            Return Nothing
        End Get
        Set(value As Date?)

            If Not ItemModel Is Nothing Then
                Dim oldValue As Date? = ItemModel.ContactTo
                ' A change also refreshes ContactTo_Formatted and ContactTo_Visible, which are
                ' computed from this value.
                If ChangePropertyValue(ItemModel.ContactTo, value, "ContactTo") Then
                    RaisePropertyChanged("ContactTo")
                    RaisePropertyChanged("ContactTo_Formatted")
                    RaisePropertyChanged("ContactTo_Visible")
                End If
                PropertyModified("ContactTo", oldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ContactTo_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ContactTo", strLabel) Then
                Return strLabel
            Else
                Return XperiosLanguage.GetLanguageString("ContactTo", "Contact To")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion: it reads as checked exactly when ContactTo has a value.
    ''' </summary>
    Public Property ContactTo_IsChecked As Boolean
        Get
            Return ContactTo.HasValue
        End Get
        Set(value As Boolean)
            Dim bolOldValue As Boolean = ContactTo.HasValue
            ' Checking stamps today's date, as ContactFrom_IsChecked does, so ticking both boxes
            ' on the same day gives equal start and end dates. Unchecking clears the value through
            ' the setter.
            If value Then
                ContactTo = Date.Now.Date
            Else
                ContactTo = Nothing
            End If
            RaisePropertyChanged("ContactTo_IsChecked")
            RaisePropertyChanged("ContactTo_Visible")
            PropertyModified("ContactTo_IsChecked", bolOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ContactFrom_Visible: with no override, Detail mode hides an empty ContactTo and
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property ContactTo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case eViewMode.Detail

                            If ContactTo Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ContactTo_ToolTip() As String
        Get
            ' A user tooltip is used when present; a Nothing or empty result falls back to the
            ' language entry ContactTo_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("ContactTo")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ContactTo_ToolTip", "Enter Contact To")
            End If
            Return ToolTip
        End Get
    End Property

#Region "Model Properties"

#End Region

#End Region


End Class
