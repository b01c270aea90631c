' Extends the DLAdjustment view model with bindable properties that read and write fields of a
' DLAdjustmentModel held in ItemModelBase, each with companion label, tooltip, visibility,
' checkbox and formatted-text properties. Every value getter checks design mode first, then the
' current model, then LKDLAdjustmentViewModel by column name, and falls back to Nothing. Setters
' write only when a model is present and raise notifications for the field and its dependents when
' ChangePropertyValue reports a change. They then always mark the model, this view model and, when
' attached, the parent collection as modified before calling PropertyModified. Labels and tooltips
' try user overrides before XperiosLanguage, and visibility follows UserCodeCheckVisibility, with
' empty optional fields hidden in View mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>Used by Bind CheckBoxEdit and ComboBoxEdit to obtain the List of Enum values</summary>
    Public ReadOnly Property SourceTypeEnums As IEnumerable(Of KeyValuePair(Of DLAdjustmentModel.SourceTypeEnum, String))
        Get
            ' Pairs each SourceTypeEnum member with its display text and sorts by that text, so
            ' bound editors list options alphabetically rather than in declaration order; the list
            ' is rebuilt on every read.
            Return CoreFunctions.GetEnumList(Of DLAdjustmentModel.SourceTypeEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>Used by Bind CheckBoxEdit SelectedValue</summary>
    Public ReadOnly Property SelectedSourceType As KeyValuePair(Of DLAdjustmentModel.SourceTypeEnum, String)
        Get
            ' Finds the pair whose key, converted to Integer, equals SourceType; when no member
            ' matches, FirstOrDefault yields a default KeyValuePair rather than Nothing, so the
            ' binding receives an empty pair instead of a null reference.
            Return SourceTypeEnums.Where(Function(x) CInt(x.Key) = SourceType).FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base ItemModel to expose the typed model; storage stays in ItemModelBase, so
    ''' both properties always refer to the same object.
    ''' </summary>
    Public Shadows Property ItemModel As DLAdjustmentModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds a model of another type;
            ' Nothing passes through as Nothing.
            Return CType(ItemModelBase, DLAdjustmentModel)
        End Get
        Set(value As DLAdjustmentModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Reads resolve in a fixed order: design mode, then the bound model, then
    ''' LKDLAdjustmentViewModel, else Nothing. Writes are dropped when no model is attached, so a
    ''' view model backed only by the lookup source cannot change this value.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode is tested first so a designer surface gets a fixed value without
            ' touching the model or the lookup source.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid)("AcademicYear")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' Captured before the write so PropertyModified receives the previous value even
                ' after ChangePropertyValue has replaced it.
                Dim oldValue As Guid = ItemModel.AcademicYear
                ' Notifications go out only when ChangePropertyValue reports a change; the paired
                ' lookup property is raised too so a bound lookup editor re-reads its selection.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' Dirty marking from here on runs even when the value was unchanged, so assigning
                ' the same value still flags the model, this view model and, when attached, the
                ' owning collection.
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ' Propagates the dirty state to the owning collection; if Attached is true
                    ' while ParentCollection holds another collection type, this cast throws.
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                ' Called last, after the model and flags are updated, so any handler sees the new
                ' value alongside the old one.
                PropertyModified("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim label As String = ""
            ' A user-defined label wins; only when UserGetLabelDsc reports none is the language
            ' string looked up, with the English text as the fallback.
            If Not UserGetLabelDsc("AcademicYear", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True, and any other enum value
            ' hides the field. Unlike the optional fields below, this one stays visible in View
            ' mode whatever its value.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' An empty user tooltip falls back to the language table; Visual Basic string equality
            ' also treats Nothing as equal to the empty string, so a missing override takes the
            ' same path.
            Dim toolTip As String = UserDefinedToolTip("AcademicYear")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional field: the getter returns a nullable Guid, and an empty model value comes back as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AcademicYearTerm.HasValue Then
                    Return ItemModel.AcademicYearTerm
                Else
                    Return Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("AcademicYearTerm")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AcademicYearTerm
                If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    RaisePropertyChanged("AcademicYearTerm")
                    ' Visibility is re-raised because in View mode it depends on whether a value
                    ' is present.
                    RaisePropertyChanged("AcademicYearTerm_Visible")
                    RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("AcademicYearTerm", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional field: ticked means a value exists, and toggling it sets or
    ''' clears the value.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            ' Old state is read before any change so the modification log records the checkbox's
            ' previous position.
            Dim oldValue As Boolean = AcademicYearTerm.HasValue
            If Not value Then
                ' Unchecking clears the value through the AcademicYearTerm setter, which does its
                ' own notifying and dirty marking.
                AcademicYearTerm = Nothing
            ElseIf AvailableAcademicYearTermLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
            Else
                ' Ticking selects the first available term through the lookup property. For
                ' example, with three terms available, index 0 is chosen, and the user can pick
                ' another afterwards.
                AcademicYearTerm_AcademicYearTermLK = AvailableAcademicYearTermLK(0)
                RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
            End If
            ' Raised in every branch, including the no-data case, so the UI always resyncs with
            ' HasValue.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            ' Logged even when nothing changed, such as when the lookup list was empty.
            PropertyModified("AcademicYearTerm_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            ' Same mapping as AcademicYear, except Notspecified in View mode hides the field when
            ' no term is set. For example, View mode with no term gives False, and any other mode
            ' gives True.
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not AcademicYearTerm.HasValue Then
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

    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AcademicYearTerm")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as AcademicYearTerm, with ActivityRate_ActivityRateLK as the
    ''' paired lookup re-raised on change.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("ActivityRate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate
                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("ActivityRate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property

    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ActivityRate.HasValue
            If Not value Then
                ActivityRate = Nothing
            ElseIf AvailableActivityRateLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ' Ticking picks the first entry of AvailableActivityRateLK; its lookup setter is
                ' expected to write ActivityRate.
                ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate_ActivityRateLK")
            End If
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified("ActivityRate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty rate hides the field; in any other view mode it stays
                    ' visible so it can be filled in.
                    If ViewMode = ViewModeEnum.View Then
                        If Not ActivityRate.HasValue Then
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

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityRate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1000 is declared on the editor attribute; the setter itself does not check the
    ''' length.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AdjReason", MaxLength:=1000)>
    Public Property AdjReason As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdjReason Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AdjReason
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of String)("AdjReason")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, with no write, notification or dirty flag,
            ' unlike the Guid fields where Nothing clears the value. To blank the reason, assign
            ' an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.AdjReason
                If ChangePropertyValue(ItemModel.AdjReason, value, "AdjReason") Then
                    RaisePropertyChanged("AdjReason")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("AdjReason", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdjReason_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AdjReason", label) Then
                label = XperiosLanguage.GetLanguageString("AdjReason", "Adj Reason")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property AdjReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdjReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Visual Basic string equality treats Nothing as equal to the empty
                        ' string, so both an unset and an empty reason hide the field in View
                        ' mode.
                        If AdjReason = "" Then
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

    Public ReadOnly Property AdjReason_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AdjReason")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AdjReason_ToolTip", "Enter Adj Reason")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable user reference; the paired lookup is AuthorisedBy_UserLK, fed from AvailableUserLK.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "AuthorisedBy")>
    Public Property AuthorisedBy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AuthorisedBy.HasValue Then
                    Return ItemModel.AuthorisedBy
                Else
                    Return Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("AuthorisedBy")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AuthorisedBy
                If ChangePropertyValue(ItemModel.AuthorisedBy, value, "AuthorisedBy") Then
                    RaisePropertyChanged("AuthorisedBy")
                    RaisePropertyChanged("AuthorisedBy_Visible")
                    RaisePropertyChanged("AuthorisedBy_UserLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("AuthorisedBy", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuthorisedBy_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AuthorisedBy", label) Then
                label = XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
            End If
            Return label
        End Get
    End Property

    Public Property AuthorisedBy_IsChecked As Boolean
        Get
            Return AuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AuthorisedBy.HasValue
            If Not value Then
                AuthorisedBy = Nothing
            ElseIf AvailableUserLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & AuthorisedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
            Else
                ' Ticking selects the first user in AvailableUserLK.
                AuthorisedBy_UserLK = AvailableUserLK(0)
                RaisePropertyChanged("AuthorisedBy_UserLK")
            End If
            RaisePropertyChanged("AuthorisedBy_IsChecked")
            RaisePropertyChanged("AuthorisedBy_Visible")
            PropertyModified("AuthorisedBy_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not AuthorisedBy.HasValue Then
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

    Public ReadOnly Property AuthorisedBy_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AuthorisedBy")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AuthorisedBy_ToolTip", "Enter Authorised By")
            End If
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property AuthorisedDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user formatter takes precedence; otherwise an empty date yields the empty string.
            If Not UserGetFormattedValue("AuthorisedDate", formatted) Then
                If AuthorisedDate.HasValue Then
                    ' Formats with the current UI culture as a two-digit day, the culture's
                    ' abbreviated month name and a two-digit year, so month names follow the
                    ' user's interface language.
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuthorisedDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "AuthorisedDate")>
    Public Property AuthorisedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AuthorisedDate.HasValue Then
                    Return ItemModel.AuthorisedDate
                Else
                    Return Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Date?)("AuthorisedDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.AuthorisedDate
                If ChangePropertyValue(ItemModel.AuthorisedDate, value, "AuthorisedDate") Then
                    RaisePropertyChanged("AuthorisedDate")
                    ' The formatted text and visibility both derive from this value, so they are
                    ' re-raised with it.
                    RaisePropertyChanged("AuthorisedDate_Formatted")
                    RaisePropertyChanged("AuthorisedDate_Visible")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("AuthorisedDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuthorisedDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AuthorisedDate", label) Then
                label = XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
            End If
            Return label
        End Get
    End Property

    Public Property AuthorisedDate_IsChecked As Boolean
        Get
            Return AuthorisedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AuthorisedDate.HasValue
            ' The explicit Date? construction makes the If expression nullable, so unchecking
            ' stores a null date rather than Date.MinValue. Checking stores today's date with the
            ' time stripped and replaces any earlier date, even one already set.
            AuthorisedDate = If(value, New Date?(Date.Now.Date), Nothing)
            ' There is no lookup list here, so there is no empty-list branch; the notifications
            ' follow the setter's own.
            RaisePropertyChanged("AuthorisedDate_IsChecked")
            RaisePropertyChanged("AuthorisedDate_Visible")
            PropertyModified("AuthorisedDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not AuthorisedDate.HasValue Then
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

    Public ReadOnly Property AuthorisedDate_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AuthorisedDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AuthorisedDate_ToolTip", "Enter Authorised Date")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' First bursary slot: a nullable bursary reference paired with the amount in Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Bursary1")>
    Public Property Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("Bursary1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Bursary1
                If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then
                    RaisePropertyChanged("Bursary1")
                    RaisePropertyChanged("Bursary1_Visible")
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("Bursary1", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Bursary1", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property

    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Bursary1.HasValue
            If Not value Then
                Bursary1 = Nothing
            ElseIf AvailableBursaryLK.Count = 0 Then
                ' With no bursaries defined, the message is shown and Bursary1 is left unchanged.
                BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Else
                ' Ticking picks the first bursary from AvailableBursaryLK.
                Bursary1_BursaryLK = AvailableBursaryLK(0)
                RaisePropertyChanged("Bursary1_BursaryLK")
            End If
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified("Bursary1_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode an unset bursary hides the field; edit modes keep it
                        ' visible.
                        If Not Bursary1.HasValue Then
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

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Bursary1")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Bursary1_ToolTip", "Enter Bursary 1")
            End If
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Bursary1Amt", formatted) Then
                ' Without a user formatter, the amount uses the currency format of the current
                ' thread culture, not the UI culture used for AuthorisedDate. For example, 1234.5
                ' under en-GB becomes £1,234.50.
                formatted = String.Format("{0:c}", Bursary1Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable amount, so it has no IsChecked companion and reads as a number even when no
    ''' bursary is selected.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Nothing converts to 0D for a Decimal, so with neither a model nor a lookup
                ' source the amount reads as zero.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Bursary1Amt
                If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    ' The formatted text depends on the amount, so it is re-raised with it; the
                    ' dirty marking below still runs when the amount is unchanged.
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IContactLedgerViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified("Bursary1Amt", oldValue, True)
            End If
        End Set
    End Property
End Class
