' Exposes each stored field of a GroupMemberModel to data binding as a small group of members: the
' value itself, plus companion _Label, _Visible, _ToolTip and, for some fields, _Formatted and
' _IsChecked properties that the UI reads beside it. Reads come from ItemModel when one is set,
' otherwise from LKGroupMemberViewModel by property name, otherwise Nothing. Writes only reach the
' ItemModel, and each one passes through ChangePropertyValue, then change notifications for the
' value and its dependants, then the modified flags on the model, this view model and its parent
' collection, and finally PropertyModified with the previous value. Labels, tooltips, formatting
' and visibility each ask a user hook first and fall back to built-in defaults. The _IsChecked
' setters switch an optional field on or off by picking the first available lookup entry, stamping
' today's date, or clearing the value.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class GroupMemberViewModel
#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ CONSTRUCTORS ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ "


#End Region

#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ DEPENDENT VIEWMODELS ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ "


#End Region

#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ PROPERTIES ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ "
    ''' <summary>
    ''' Typed view of ItemModelBase: the getter hands back the base slot as a GroupMemberModel and
    ''' the setter stores into it, so this property and the base class always share one model
    ''' instance. Every value getter and setter below tests this for Nothing to choose between the
    ''' model, the link and no source at all.
    ''' </summary>
    Public Overloads Property ItemModel() As GroupMemberModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As GroupMemberModel)
            Me.ItemModelBase = value
        End Set
    End Property
#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~ LK MIRROR PROPERTIES ~~~~~~~~~~~~~~~~~~~~~~~~~ "


#End Region

#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~ GETTERS/SETTERS WITH LINKED VIEWMODELS ~~~~~~~~~~~~~~~~~~~~~~~~~ "

    ''' <summary>
    ''' Nullable id read in three tiers. In design mode a fixed design-time id is returned so
    ''' designers can render without data. With a model the model value wins. If only a link view
    ''' model exists, the value is fetched by the string key "AcademicYear", which must stay equal
    ''' to the property name. With neither, Nothing is returned and the check box reads unchecked.
    ''' </summary>
    Public Overrides Property AcademicYear() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                If Me.ItemModel.AcademicYear Is Nothing Then
                    Return Nothing
                End If
                Return Me.ItemModel.AcademicYear

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("AcademicYear")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Writes are dropped when no ItemModel is set, so a view model backed only by the link
            ' ignores assignments without raising an error or any notification.
            If Me.ItemModel IsNot Nothing Then
                'From UI Or Internal
                Dim OldValue As System.Nullable(Of System.Guid) = Me.ItemModel.AcademicYear
                ' The old value is captured first, because ChangePropertyValue receives the model
                ' field as its target and nothing else in this setter writes it.
                ' ChangePropertyValue reports True only when the value actually changed, so the
                ' notifications inside the If fire only then.
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.AcademicYear, value, NameOf(AcademicYear)) Then
                    Me.RaisePropertyChanged(NameOf(AcademicYear))

                    ' Visibility and the lookup selection both depend on the id, so bound controls
                    ' for them are told to re-read as well. In Browse mode under
                    ' MasterDetailSecurity the field hides once the id becomes Nothing.
                    Me.RaisePropertyChanged("AcademicYear_Visible")
                    Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These bookkeeping steps sit outside the If. Even assigning the value the field
                ' already holds marks the model, this view model and, when attached, the parent
                ' collection as modified, and still reports to PropertyModified.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified receives the key, the value from before ChangePropertyValue,
                ' and True. For an unchanged assignment the old and new values are equal.
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("AcademicYear", OldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills DefinedLabel and returns True when a user-defined label exists.
    ''' Otherwise the language table is asked for the "AcademicYear" key, with the English text as
    ''' fallback.
    ''' </summary>
    Public Overrides ReadOnly Property AcademicYear_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides Property AcademicYear_IsChecked() As Boolean
        Get
            ' Checked means the id has a value, so the state follows the model or the link and no
            ' flag of its own is stored.
            Return Me.AcademicYear.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As System.Boolean = Me.AcademicYear_IsChecked
            ' Checking selects the first entry of AvailableAcademicYearLK and assigns it to
            ' AcademicYear_AcademicYearLK. Unchecking clears the id through the full AcademicYear
            ' setter, which only acts when an ItemModel is present.
            If value Then
                If Me.AvailableAcademicYearLK.Count = 0 Then
                    ' With no lookup entries, only a message is shown and nothing is assigned.
                    ' Re-raising AcademicYear_IsChecked below then makes a bound check box read
                    ' the unchanged value again.
                    BaseViewModel.DisplayMessage($"Select {Me.AcademicYear_Label}", $"No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    ' Checking an already-checked box also replaces the current id with entry 0.
                    ' For example, with three years listed and the third one chosen, ticking again
                    ' switches to the first.
                    Me.AcademicYear_AcademicYearLK = Me.AvailableAcademicYearLK(0)
                    Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            Else
                Me.AcademicYear = Nothing
            End If


            ' These notifications and the PropertyModified call run on every assignment, including
            ' the empty-list path where nothing changed.
            Me.RaisePropertyChanged(NameOf(AcademicYear_IsChecked))

            Me.RaisePropertyChanged(NameOf(AcademicYear_Visible))
            ' The recorded old value is the checked state read before any change, e.g. False when
            ' the box is ticked while the id is empty.
            Me.PropertyModified(Of System.Boolean)(NameOf(AcademicYear_IsChecked), OldValue, True)

        End Set
    End Property
    ''' <summary>
    ''' Maps the result of UserCodeCheckVisibility to a Boolean. ReadOnly and any unlisted result
    ''' hide the field, and FullAccess shows it. MasterDetailSecurity shows it except in Browse mode
    ''' while the id is Nothing. For example, under MasterDetailSecurity an empty id gives False in
    ''' Browse mode, while the same empty id gives True in any other view mode.
    ''' </summary>
    Public Overrides ReadOnly Property AcademicYear_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.AcademicYear Is Nothing Then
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
    ''' The tooltip is whatever UserDefinedToolTip returns for the field key. An empty result comes
    ''' back empty.
    ''' </summary>
    Public Overrides ReadOnly Property AcademicYear_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("AcademicYear")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue is asked first, and when it returns True its text is used as is.
    ''' Otherwise a set date is written as a two-digit day, abbreviated month name and two-digit
    ''' year in the current UI culture. An empty date gives an empty string rather than formatted
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AcceptedDate_Formatted() As String
        Get
            'Asks User Defined Formatters if defined first 
            Dim ReturnValue As String = ""
            If Not Me.UserGetFormattedValue("AcceptedDate", ReturnValue) Then
                'If no formatting is needed then resort to defualts
                If Me.AcceptedDate.HasValue Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcceptedDate)
            End If
            'Return that value
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier read as AcademicYear. Design mode returns a fixed date converted from text
    ''' with CType, which parses it by the current culture.
    ''' </summary>
    Public Overrides Property AcceptedDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                If Not Me.ItemModel.AcceptedDate.HasValue Then
                    Return Nothing
                End If
                Return Me.ItemModel.AcceptedDate

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.DateTime))("AcceptedDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Me.ItemModel IsNot Nothing Then
                'From UI Or Internal
                Dim OldValue As System.Nullable(Of System.DateTime) = Me.ItemModel.AcceptedDate
                ' When a change is reported, the _Formatted text and visibility are refreshed too,
                ' since both are computed from this date.
                If Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.AcceptedDate, value, NameOf(AcceptedDate)) Then
                    Me.RaisePropertyChanged(NameOf(AcceptedDate))
                    Me.RaisePropertyChanged("AcceptedDate_Formatted")

                    Me.RaisePropertyChanged("AcceptedDate_Visible")
                End If
                ' As with AcademicYear, the modified flags and PropertyModified are set even when
                ' the date is unchanged.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.DateTime))("AcceptedDate", OldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcceptedDate_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            ' Label lookup works like AcademicYear_Label, with "AcceptedDate" as both the user key
            ' and the language key.
            If Not Me.UserGetLabelDsc("AcceptedDate", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides Property AcceptedDate_IsChecked() As Boolean
        Get
            ' Checked means a date is present. There is no lookup list for this field.
            Return Me.AcceptedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As System.Boolean = Me.AcceptedDate_IsChecked
            ' Checking stamps today's date with the time part removed by Date.Now.Date, and
            ' unchecking clears it. Checking again while already checked overwrites an existing
            ' date with today's, so an earlier accepted date is lost.
            Me.AcceptedDate = If(value, New System.Nullable(Of System.DateTime)(Date.Now.Date), Nothing)


            ' These notifications follow the date assignment, so the bound check box reads the new
            ' HasValue.
            Me.RaisePropertyChanged(NameOf(AcceptedDate_IsChecked))

            Me.RaisePropertyChanged(NameOf(AcceptedDate_Visible))
            Me.PropertyModified(Of System.Boolean)(NameOf(AcceptedDate_IsChecked), OldValue, True)

        End Set
    End Property
    ''' <summary>
    ''' Same rules as AcademicYear_Visible. In Browse mode under MasterDetailSecurity, a missing
    ''' date hides the field.
    ''' </summary>
    Public Overrides ReadOnly Property AcceptedDate_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(AcceptedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.AcceptedDate Is Nothing Then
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

    Public Overrides ReadOnly Property AcceptedDate_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("AcceptedDate")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read path as AcademicYear, here keyed as "ActivityRate" on the link view model.
    ''' </summary>
    Public Overrides Property ActivityRate() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                If Me.ItemModel.ActivityRate Is Nothing Then
                    Return Nothing
                End If
                Return Me.ItemModel.ActivityRate

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("ActivityRate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                'From UI Or Internal
                Dim OldValue As System.Nullable(Of System.Guid) = Me.ItemModel.ActivityRate
                ' On a real change, the visibility and the ActivityRate_ActivityRateLK selection
                ' are refreshed, since both are derived from this id.
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.ActivityRate, value, NameOf(ActivityRate)) Then
                    Me.RaisePropertyChanged(NameOf(ActivityRate))

                    Me.RaisePropertyChanged("ActivityRate_Visible")
                    Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("ActivityRate", OldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityRate_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            ' Falls back to the "ActivityRate" language key with English text when no user label
            ' is defined.
            If Not Me.UserGetLabelDsc("ActivityRate", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides Property ActivityRate_IsChecked() As Boolean
        Get
            Return Me.ActivityRate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Works like AcademicYear_IsChecked against AvailableActivityRateLK. The first entry
            ' is chosen on check, a message is shown when the list is empty, and unchecking clears
            ' ActivityRate.
            Dim OldValue As System.Boolean = Me.ActivityRate_IsChecked
            If value Then
                If Me.AvailableActivityRateLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {Me.ActivityRate_Label}", $"No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    Me.ActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
                    Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            Else
                Me.ActivityRate = Nothing
            End If


            Me.RaisePropertyChanged(NameOf(ActivityRate_IsChecked))

            Me.RaisePropertyChanged(NameOf(ActivityRate_Visible))
            Me.PropertyModified(Of System.Boolean)(NameOf(ActivityRate_IsChecked), OldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property ActivityRate_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.ActivityRate Is Nothing Then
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

    Public Overrides ReadOnly Property ActivityRate_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("ActivityRate")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier read, keyed "AdditionalInformationForm" on the link. In design mode it
    ''' returns the fixed design-time id.
    ''' </summary>
    Public Overrides Property AdditionalInformationForm() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                If Me.ItemModel.AdditionalInformationForm Is Nothing Then
                    Return Nothing
                End If
                Return Me.ItemModel.AdditionalInformationForm

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                'From UI Or Internal
                Dim OldValue As System.Nullable(Of System.Guid) = Me.ItemModel.AdditionalInformationForm
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.AdditionalInformationForm, value, NameOf(AdditionalInformationForm)) Then
                    Me.RaisePropertyChanged(NameOf(AdditionalInformationForm))

                    Me.RaisePropertyChanged("AdditionalInformationForm_Visible")
                    ' The lookup selection for this field is named
                    ' AdditionalInformationForm_TortenixFormLK rather than repeating the field
                    ' name. This string is not checked by NameOf, so renaming that property means
                    ' changing the text here.
                    Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("AdditionalInformationForm", OldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            If Not Me.UserGetLabelDsc("AdditionalInformationForm", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides Property AdditionalInformationForm_IsChecked() As Boolean
        Get
            ' Reads the id through the property getter, so in a link-only view model the check
            ' state comes from the link value.
            Return Me.AdditionalInformationForm.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As System.Boolean = Me.AdditionalInformationForm_IsChecked
            If value Then
                ' The choices come from AvailableTortenixFormLK, and the selection is written
                ' to AdditionalInformationForm_TortenixFormLK. With an empty list no value is
                ' set and the checkbox is pushed back to unchecked.
                If Me.AvailableTortenixFormLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {Me.AdditionalInformationForm_Label}", $"No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' As with the other lookups, the first form in the list becomes the selection
                    ' and replaces any id already set.
                    Me.AdditionalInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
                    Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            Else
                ' Unchecking goes through the full AdditionalInformationForm setter, which clears
                ' the id only when an ItemModel is present.
                Me.AdditionalInformationForm = Nothing
            End If


            Me.RaisePropertyChanged(NameOf(AdditionalInformationForm_IsChecked))

            Me.RaisePropertyChanged(NameOf(AdditionalInformationForm_Visible))
            Me.PropertyModified(Of System.Boolean)(NameOf(AdditionalInformationForm_IsChecked), OldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property AdditionalInformationForm_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.AdditionalInformationForm Is Nothing Then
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

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("AdditionalInformationForm")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter takes precedence. Otherwise CoreFunctions.FormatXMLContent produces the
    ''' text from AdditionalInformationXML, and it is called even when the XML is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Formatted() As String
        Get
            'Asks User Defined Formatters if defined first 
            Dim ReturnValue As String = ""
            If Not Me.UserGetFormattedValue("AdditionalInformationXML", ReturnValue) Then
                'If no formatting is needed then resort to defualts
                ReturnValue = CoreFunctions.FormatXMLContent(Me.AdditionalInformationXML)
            End If
            'Return that value
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Plain string read: design mode returns fixed text, then the model, then the link by key,
    ''' then Nothing.
    ''' </summary>
    Public Overrides Property AdditionalInformationXML() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                Return Me.ItemModel.AdditionalInformationXML

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.String)("AdditionalInformationXML")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' Nothing is ignored rather than stored, so the XML can only be blanked by assigning
            ' an empty string. For Nothing, no flags are touched and PropertyModified is not
            ' called.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    'From UI Or Internal
                    Dim OldValue As System.String = Me.ItemModel.AdditionalInformationXML
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.AdditionalInformationXML, value, NameOf(AdditionalInformationXML)) Then
                        Me.RaisePropertyChanged(NameOf(AdditionalInformationXML))
                        ' The formatted text is derived from this value, so it is refreshed
                        ' together with it. This field has no _IsChecked or lookup.
                        Me.RaisePropertyChanged("AdditionalInformationXML_Formatted")

                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of System.String)("AdditionalInformationXML", OldValue, True)

                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            If Not Me.UserGetLabelDsc("AdditionalInformationXML", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(AdditionalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' VB string equality treats Nothing as equal to "", so both a missing XML
                        ' and an empty one hide the field in Browse mode under
                        ' MasterDetailSecurity.
                        If Me.AdditionalInformationXML = "" Then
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

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("AdditionalInformationXML")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

    ''' <summary>
    ''' Unlike AcceptedDate_Formatted, there is no HasValue test. The date is non-nullable and
    ''' always formatted, so a never-set value formats as the earliest DateTime unless a user
    ''' formatter answers first.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted() As String
        Get
            'Asks User Defined Formatters if defined first 
            Dim ReturnValue As String = ""
            If Not Me.UserGetFormattedValue("ApplicationDateTime", ReturnValue) Then
                'If no formatting is needed then resort to defualts
                ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ApplicationDateTime)
            End If
            'Return that value
            Return ReturnValue
        End Get
    End Property

    Public Overrides Property ApplicationDateTime() As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                Return Me.ItemModel.ApplicationDateTime

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.DateTime)("ApplicationDateTime")
            Else
                ' With neither a model nor a link, Nothing converts to the DateTime default,
                ' Date.MinValue, which ApplicationDateTime_Visible treats as empty.
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Me.ItemModel IsNot Nothing Then
                'From UI Or Internal
                Dim OldValue As System.DateTime = Me.ItemModel.ApplicationDateTime
                ' Non-nullable date, so ChangePropertyValue compares plain DateTime values. Only a
                ' change refreshes the formatted text, and no visibility notification is raised
                ' here.
                If Me.ChangePropertyValue(Of System.DateTime)(Me.ItemModel.ApplicationDateTime, value, NameOf(ApplicationDateTime)) Then
                    Me.RaisePropertyChanged(NameOf(ApplicationDateTime))
                    Me.RaisePropertyChanged("ApplicationDateTime_Formatted")

                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.DateTime)("ApplicationDateTime", OldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            If Not Me.UserGetLabelDsc("ApplicationDateTime", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Date.MinValue is treated as unset, since the non-nullable type cannot
                        ' hold Nothing. For example, a model loaded without this date hides the
                        ' field in Browse mode under MasterDetailSecurity.
                        If Me.ApplicationDateTime = Date.MinValue Then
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

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("ApplicationDateTime")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

    ''' <summary>
    ''' Read path is the same as AdditionalInformationXML, keyed "ApplicationRef" on the link.
    ''' </summary>
    Public Overrides Property ApplicationRef() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"

            If Me.ItemModel IsNot Nothing Then   'Itemmodel is available, one is refering get/set on the current object
                Return Me.ItemModel.ApplicationRef

            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then 'This object is loaded on a link, retreive the id from the LK Object
                Return Me.LKGroupMemberViewModel.GetValue(Of System.String)("ApplicationRef")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' As with AdditionalInformationXML, assigning Nothing is ignored entirely. On a change
            ' only ApplicationRef itself is re-announced, since no other member here is computed
            ' from it.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    'From UI Or Internal
                    Dim OldValue As System.String = Me.ItemModel.ApplicationRef
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ApplicationRef, value, NameOf(ApplicationRef)) Then
                        Me.RaisePropertyChanged(NameOf(ApplicationRef))

                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of System.String)("ApplicationRef", OldValue, True)

                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Label() As System.String
        Get
            Dim DefinedLabel As String = ""
            If Not Me.UserGetLabelDsc("ApplicationRef", DefinedLabel) Then
                'Return Value
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Else
                Return DefinedLabel
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Visible() As System.Boolean
        Get
            'Defaults Visibility
            Select Case Me.UserCodeCheckVisibility(NameOf(ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.MasterDetailSecurity
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" compare equal in VB, so either one hides the reference in
                        ' Browse mode under MasterDetailSecurity.
                        If Me.ApplicationRef = "" Then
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

    Public Overrides ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            'Return Value
            Dim ControlToolTip As String = Me.UserDefinedToolTip("ApplicationRef")
            If ControlToolTip = "" Then
                ControlToolTip = ""
            End If

            Return ControlToolTip
        End Get
    End Property

#End Region

#End Region

#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ FUNCTIONS ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ "


#End Region

#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ SUBROUTINES ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ "


#End Region

#Region " ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ DEBUGGING ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~ "




#End Region

End Class
