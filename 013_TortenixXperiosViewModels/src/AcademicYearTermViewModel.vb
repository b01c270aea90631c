' Binds one academic-year term row to a view: each field property reads the loaded
' AcademicYearTermModel, else the lookup view model, and each setter writes the model, marks the
' item and, when attached, its collection as modified, then calls PropertyModified. Every field
' has label, tooltip and visibility companions. Dates add display text, and optional dates also
' add a checkbox; all of these ask user hooks before built-in defaults. PropertyModified fills in
' a missing end of the BreakFromDate/BreakToDate pair and flags term-date changes on the
' collection. GetItemAsync loads through AcademicYearTermProxy; OKToSaveAsync checks invoicing
' dates, and SaveDataAsync updates the row and then pushes a copy for sync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Xperios Generated ViewModel class
''' </summary>
Public Class AcademicYearTermViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Casts the base ParentListCollection to the typed collection. It is Nothing when the item was
    ''' built without one, and CType throws InvalidCastException if a collection of another type was
    ''' stored. Setters use it to flag the collection as modified, so an attached item needs a
    ''' non-null collection.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As AcademicYearTermViewModelCollection
        Get
            Return CType(ParentListCollection, AcademicYearTermViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, the single store behind every field property. When it is
    ''' Nothing, getters fall back to the lookup view model and field setters change nothing.
    ''' Assigning it does not clear Modified; GetItemAsync does that after a load.
    ''' </summary>
    Public Overloads Property ItemModel As AcademicYearTermModel
        Get
            Return CType(ItemModelBase, AcademicYearTermModel)
        End Get
        Set(value As AcademicYearTermModel)
            ItemModelBase = value
        End Set

    End Property

    ''' <summary>
    ''' Tagged through VSEditor with the table and column it edits. The read and write paths of this
    ''' property are repeated by every other field property, with only the field name changing, so
    ''' the notes here apply to them as well.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode returns a fixed value before any model is consulted, so a designer
            ' surface can render the field with no data loaded.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A loaded ItemModel always wins over the lookup row, even when the two hold different
            ' values.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            End If
            ' With no ItemModel, the value comes from the lookup view model by column name. If
            ' that view model is Nothing too, the ?. call yields Nothing and If() turns it into
            ' Guid's default value.
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Guid)("AcademicYear"), Nothing)
        End Get
        Set(value As Guid)
            ' Writes are dropped when no ItemModel is loaded, so a view showing only lookup data
            ' cannot be edited through this property and no modified flags are raised.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the write so PropertyModified can report what
                ' it was.
                Dim oldvalue = ItemModel.AcademicYear
                ' Change notifications fire only when ChangePropertyValue returns True. Besides
                ' AcademicYear itself, the name AcademicYear_AcademicYearLK is raised so anything
                ' bound to it refreshes.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' The marking steps below run whether or not ChangePropertyValue reported a
                ' change. Assigning the same value therefore still marks the model, the item and,
                ' when attached, the collection as modified.
                ItemModel.MarkAsModified()
                ' Only attached items pass the flag on to ParentCollection. A detached item, which
                ' may have no collection at all, skips this line, so the Nothing collection is
                ' never dereferenced.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Called last, after the model already holds the new value, so the
                ' PropertyModified override at the end of the class sees current values when it
                ' derives break dates.
                PropertyModified("AcademicYear", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The UserGetLabelDsc hook may supply the caption through labeldsc. Only when that hook
    ''' returns False is the language string for the field name used, with the English caption
    ''' passed alongside. Every _Label property for a field follows this pattern.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("AcademicYear", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in three steps. A Hide or Show answer from the UserCodeCheckVisibility
    ''' hook decides directly; Notspecified falls to the field's default rule; any other enum value
    ''' hides the field. For AcademicYear the default shows the field whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYear")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes from UserDefinedToolTip first. In Visual Basic string comparison, Nothing
    ''' equals "", so both an empty and a missing hook result fall back to the
    ''' "AcademicYear_ToolTip" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("AcademicYear")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Identifier of this row. GetItemAsync() fetches by it, and UpdateLKDataAsync sends it when a
    ''' deleted row is synced.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearTerm
            End If
            ' Unlike the other fields, the lookup fallback reads the "ID" entry rather than a
            ' column of the same name. With no ItemModel loaded this returns the lookup row's ID,
            ' which EnsureItemLoadedAsync passes through GetItemAsync as the row to fetch.
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Guid)("ID"), Nothing)
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.AcademicYearTerm
                ' No dependent names are raised here, because this field's label, tooltip and
                ' visibility do not read its value.
                If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    RaisePropertyChanged("AcademicYearTerm")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("AcademicYearTerm", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same hook-then-language-string lookup as AcademicYear_Label, keyed by "AcademicYearTerm".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Shown by default in every view mode; only the hook can hide it, or an enum value outside the
    ''' three handled ones.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYearTerm")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "AcademicYearTerm_ToolTip" key when the hook gives nothing.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("AcademicYearTerm")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Free-text description. The VSEditor tag carries MaxLength 50, but this setter does not check
    ''' it, so longer text reaches ItemModel unchanged.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public Property AcademicYearTermDsc As String
        Get
            ' Design mode shows a literal naming the field instead of data.
            If IsDesignMode Then
                Return "(AcademicYearTermDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearTermDsc
            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of String)("AcademicYearTermDsc"), Nothing)
        End Get
        Set(value As String)
            ' A Nothing value is ignored together with the whole write. The description can be set
            ' to an empty string but not to Nothing through this property, and no modified flags
            ' are raised for such an assignment.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.AcademicYearTermDsc
                If ChangePropertyValue(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
                    RaisePropertyChanged("AcademicYearTermDsc")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("AcademicYearTermDsc", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same English caption as AcademicYearTerm_Label but its own language key, so the two
    ''' can be translated separately.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("AcademicYearTermDsc", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Default rule for the description: in Form view the field hides while the description is
    ''' empty; every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYearTermDsc")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        ' Comparing with "" in Visual Basic is True for Nothing as well as an
                        ' empty string, so either one hides the field in Form view.
                        If AcademicYearTermDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearTermDsc_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("AcademicYearTermDsc")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("AcademicYearTermDsc_ToolTip", "Enter Academic Year Term")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for BreakFromDate. A UserGetFormattedValue hook returning True supplies the
    ''' text. Otherwise a set date is rendered as two-digit day, abbreviated month name and
    ''' two-digit year joined by hyphens, and an unset date leaves the empty string Value started
    ''' with.
    ''' </summary>
    Public ReadOnly Property BreakFromDate_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("BreakFromDate", Value) = False Then
                ' Formatting uses the current thread's CurrentUICulture rather than
                ' CurrentCulture, so month abbreviations follow the user-interface language.
                If Me.BreakFromDate.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date; Nothing means it is unset. The getter follows the same source order as
    ''' AcademicYear. In design mode CDate parses the fixed text under the current culture.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public Property BreakFromDate As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                ' Returning Nothing for a model value with no date gives the same result as
                ' returning the model value, so callers see an empty Date? either way.
                If ItemModel.BreakFromDate.HasValue Then
                    Return ItemModel.BreakFromDate
                Else
                    Return Nothing
                End If

            End If
            ' The lookup row's BreakFromDate entry is read as Date?, and a missing lookup view
            ' model yields Nothing.
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("BreakFromDate"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.BreakFromDate
                ' Formatted and Visible are raised as well because both are computed from this
                ' date.
                If ChangePropertyValue(ItemModel.BreakFromDate, value, "BreakFromDate") Then
                    RaisePropertyChanged("BreakFromDate")
                    RaisePropertyChanged("BreakFromDate_Formatted")
                    RaisePropertyChanged("BreakFromDate_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The PropertyModified call here triggers the BreakToDate defaulting in the
                ' override near the end of the class.
                PropertyModified("BreakFromDate", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "BreakFromDate" language key.
    ''' </summary>
    Public ReadOnly Property BreakFromDate_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("BreakFromDate", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checkbox over the optional date: it reads True exactly when a date is set. Setting True
    ''' writes today's date with the time cut off, replacing any date already stored; setting False
    ''' clears it. The write goes through BreakFromDate's setter, so it changes nothing when no
    ''' ItemModel is loaded, though the notifications below still fire.
    ''' </summary>
    Public Property BreakFromDate_IsChecked As Boolean
        Get
            Return BreakFromDate.HasValue
        End Get
        Set(value As Boolean)
            ' Captured as a Boolean before the write, so PropertyModified for the checkbox reports
            ' the earlier checked state.
            Dim oldvalue As Boolean = Me.BreakFromDate.HasValue
            If value = True Then
                ' Assigning BreakFromDate runs its PropertyModified first, which may set an unset
                ' BreakToDate to today plus six days.
                BreakFromDate = Date.Now.Date
            Else
                BreakFromDate = Nothing
            End If
            RaisePropertyChanged("BreakFromDate_IsChecked")
            RaisePropertyChanged("BreakFromDate_Visible")
            ' PropertyModified thus runs twice per toggle: once inside the date setter under the
            ' date's name, and once here under the checkbox name, which the override's Select Case
            ' does not match.
            PropertyModified("BreakFromDate_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Default rule for optional dates: in Form view an unset date hides the field; any other view
    ''' mode shows it. The date setter raises this name, so the view can refresh visibility when a
    ''' date is set or cleared.
    ''' </summary>
    Public ReadOnly Property BreakFromDate_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BreakFromDate")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not BreakFromDate.HasValue Then Return False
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
    ''' Falls back to the "BreakFromDate_ToolTip" key when the hook gives nothing.
    ''' </summary>
    Public ReadOnly Property BreakFromDate_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("BreakFromDate")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("BreakFromDate_ToolTip", "Enter Break From Date")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Same formatting as BreakFromDate_Formatted; the hook is asked under the name
    ''' "BreakFromDate1".
    ''' </summary>
    Public ReadOnly Property BreakFromDate1_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("BreakFromDate1", Value) = False Then
                If Me.BreakFromDate1.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate1)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date stored beside BreakFromDate. Unlike BreakFromDate, setting it fills in no
    ''' partner date; PropertyModified only sets the collection's TermDatesChanged.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public Property BreakFromDate1 As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.BreakFromDate1.HasValue Then
                    Return ItemModel.BreakFromDate1
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("BreakFromDate1"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.BreakFromDate1
                ' Formatted and Visible are raised because both read this date.
                If ChangePropertyValue(ItemModel.BreakFromDate1, value, "BreakFromDate1") Then
                    RaisePropertyChanged("BreakFromDate1")
                    RaisePropertyChanged("BreakFromDate1_Formatted")
                    RaisePropertyChanged("BreakFromDate1_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("BreakFromDate1", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "BreakFromDate1" language key.
    ''' </summary>
    Public ReadOnly Property BreakFromDate1_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("BreakFromDate1", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date; BreakToDate1 stays as it was because no defaulting exists for
    ''' this pair.
    ''' </summary>
    Public Property BreakFromDate1_IsChecked As Boolean
        Get
            Return BreakFromDate1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.BreakFromDate1.HasValue
            If value = True Then
                BreakFromDate1 = Date.Now.Date
            Else
                BreakFromDate1 = Nothing
            End If
            RaisePropertyChanged("BreakFromDate1_IsChecked")
            RaisePropertyChanged("BreakFromDate1_Visible")
            PropertyModified("BreakFromDate1_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset, shown in other view modes unless the hook says otherwise.
    ''' </summary>
    Public ReadOnly Property BreakFromDate1_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BreakFromDate1")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not BreakFromDate1.HasValue Then Return False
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
    ''' Falls back to the "BreakFromDate1_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property BreakFromDate1_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("BreakFromDate1")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("BreakFromDate1_ToolTip", "Enter Break From Date 1")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for BreakFromDate2, formatted the same way as the other optional dates.
    ''' </summary>
    Public ReadOnly Property BreakFromDate2_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("BreakFromDate2", Value) = False Then
                If Me.BreakFromDate2.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate2)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date that, like BreakFromDate1, only sets TermDatesChanged when changed and derives
    ''' no partner date.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public Property BreakFromDate2 As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.BreakFromDate2.HasValue Then
                    Return ItemModel.BreakFromDate2
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("BreakFromDate2"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.BreakFromDate2
                ' Notifications for the value, its display text and its visibility fire only on a
                ' reported change.
                If ChangePropertyValue(ItemModel.BreakFromDate2, value, "BreakFromDate2") Then
                    RaisePropertyChanged("BreakFromDate2")
                    RaisePropertyChanged("BreakFromDate2_Formatted")
                    RaisePropertyChanged("BreakFromDate2_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("BreakFromDate2", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "BreakFromDate2" language key.
    ''' </summary>
    Public ReadOnly Property BreakFromDate2_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("BreakFromDate2", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Toggling writes today's date or Nothing through the BreakFromDate2 setter; BreakToDate2 is
    ''' not touched.
    ''' </summary>
    Public Property BreakFromDate2_IsChecked As Boolean
        Get
            Return BreakFromDate2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.BreakFromDate2.HasValue
            If value = True Then
                BreakFromDate2 = Date.Now.Date
            Else
                BreakFromDate2 = Nothing
            End If
            RaisePropertyChanged("BreakFromDate2_IsChecked")
            RaisePropertyChanged("BreakFromDate2_Visible")
            PropertyModified("BreakFromDate2_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Form view hides the field while the date is unset.
    ''' </summary>
    Public ReadOnly Property BreakFromDate2_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BreakFromDate2")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not BreakFromDate2.HasValue Then Return False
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
    ''' Falls back to the "BreakFromDate2_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property BreakFromDate2_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("BreakFromDate2")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("BreakFromDate2_ToolTip", "Enter Break From Date 2")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for BreakToDate; an unset date gives an empty string unless the hook supplies
    ''' text.
    ''' </summary>
    Public ReadOnly Property BreakToDate_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("BreakToDate", Value) = False Then
                If Me.BreakToDate.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Partner of BreakFromDate. Setting either one while the other is unset makes PropertyModified
    ''' derive the missing date six days away.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public Property BreakToDate As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.BreakToDate.HasValue Then
                    Return ItemModel.BreakToDate
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("BreakToDate"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.BreakToDate
                ' Raising Visible matters here because BreakToDate_Visible reads this value in
                ' Form view.
                If ChangePropertyValue(ItemModel.BreakToDate, value, "BreakToDate") Then
                    RaisePropertyChanged("BreakToDate")
                    RaisePropertyChanged("BreakToDate_Formatted")
                    RaisePropertyChanged("BreakToDate_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' This call can backfill BreakFromDate six days earlier when it is unset.
                PropertyModified("BreakToDate", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "BreakToDate" language key.
    ''' </summary>
    Public ReadOnly Property BreakToDate_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("BreakToDate", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking sets BreakToDate to today, and if BreakFromDate is unset PropertyModified backfills
    ''' it to six days earlier. Unchecking clears only BreakToDate.
    ''' </summary>
    Public Property BreakToDate_IsChecked As Boolean
        Get
            Return BreakToDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.BreakToDate.HasValue
            If value = True Then
                BreakToDate = Date.Now.Date
            Else
                BreakToDate = Nothing
            End If
            RaisePropertyChanged("BreakToDate_IsChecked")
            RaisePropertyChanged("BreakToDate_Visible")
            PropertyModified("BreakToDate_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Same Form-view rule as the other optional dates.
    ''' </summary>
    Public ReadOnly Property BreakToDate_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BreakToDate")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not BreakToDate.HasValue Then Return False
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
    ''' Falls back to the "BreakToDate_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property BreakToDate_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("BreakToDate")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("BreakToDate_ToolTip", "Enter Break To Date")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for BreakToDate1, built like the other optional-date display texts.
    ''' </summary>
    Public ReadOnly Property BreakToDate1_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("BreakToDate1", Value) = False Then
                If Me.BreakToDate1.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate1)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date with no partner defaulting; a change only sets TermDatesChanged on the
    ''' collection.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public Property BreakToDate1 As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.BreakToDate1.HasValue Then
                    Return ItemModel.BreakToDate1
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("BreakToDate1"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.BreakToDate1
                If ChangePropertyValue(ItemModel.BreakToDate1, value, "BreakToDate1") Then
                    RaisePropertyChanged("BreakToDate1")
                    RaisePropertyChanged("BreakToDate1_Formatted")
                    RaisePropertyChanged("BreakToDate1_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("BreakToDate1", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "BreakToDate1" language key.
    ''' </summary>
    Public ReadOnly Property BreakToDate1_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("BreakToDate1", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date without touching BreakFromDate1.
    ''' </summary>
    Public Property BreakToDate1_IsChecked As Boolean
        Get
            Return BreakToDate1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.BreakToDate1.HasValue
            If value = True Then
                BreakToDate1 = Date.Now.Date
            Else
                BreakToDate1 = Nothing
            End If
            RaisePropertyChanged("BreakToDate1_IsChecked")
            RaisePropertyChanged("BreakToDate1_Visible")
            PropertyModified("BreakToDate1_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset.
    ''' </summary>
    Public ReadOnly Property BreakToDate1_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BreakToDate1")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not BreakToDate1.HasValue Then Return False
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
    ''' Falls back to the "BreakToDate1_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property BreakToDate1_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("BreakToDate1")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("BreakToDate1_ToolTip", "Enter Break To Date 1")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for BreakToDate2.
    ''' </summary>
    Public ReadOnly Property BreakToDate2_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("BreakToDate2", Value) = False Then
                If Me.BreakToDate2.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate2)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date that, like BreakToDate1, only sets TermDatesChanged when it changes.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public Property BreakToDate2 As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.BreakToDate2.HasValue Then
                    Return ItemModel.BreakToDate2
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("BreakToDate2"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.BreakToDate2
                If ChangePropertyValue(ItemModel.BreakToDate2, value, "BreakToDate2") Then
                    RaisePropertyChanged("BreakToDate2")
                    RaisePropertyChanged("BreakToDate2_Formatted")
                    RaisePropertyChanged("BreakToDate2_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("BreakToDate2", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "BreakToDate2" language key.
    ''' </summary>
    Public ReadOnly Property BreakToDate2_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("BreakToDate2", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date; BreakFromDate2 is not derived from it.
    ''' </summary>
    Public Property BreakToDate2_IsChecked As Boolean
        Get
            Return BreakToDate2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.BreakToDate2.HasValue
            If value = True Then
                BreakToDate2 = Date.Now.Date
            Else
                BreakToDate2 = Nothing
            End If
            RaisePropertyChanged("BreakToDate2_IsChecked")
            RaisePropertyChanged("BreakToDate2_Visible")
            PropertyModified("BreakToDate2_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset.
    ''' </summary>
    Public ReadOnly Property BreakToDate2_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("BreakToDate2")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not BreakToDate2.HasValue Then Return False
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
    ''' Falls back to the "BreakToDate2_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property BreakToDate2_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("BreakToDate2")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("BreakToDate2_ToolTip", "Enter Break To Date 2")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable date, so without a hook result it is always formatted. An unset model value,
    ''' which holds Date's default, prints as that default rather than as an empty string.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("DefaultFirstSession", Value) = False Then
                Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DefaultFirstSession)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Required date. The getter falls back to Date's default when neither a model nor a lookup
    ''' view model is present. The setter raises DefaultFirstSession and
    ''' DefaultFirstSession_Formatted only.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public Property DefaultFirstSession As Date
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultFirstSession
            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date)("DefaultFirstSession"), Nothing)
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.DefaultFirstSession
                If ChangePropertyValue(ItemModel.DefaultFirstSession, value, "DefaultFirstSession") Then
                    RaisePropertyChanged("DefaultFirstSession")
                    RaisePropertyChanged("DefaultFirstSession_Formatted")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DefaultFirstSession", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "DefaultFirstSession" language key.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("DefaultFirstSession", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' In Form view the field hides only while the date equals Date's default value; other view
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DefaultFirstSession")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        ' For a non-nullable Date, "= Nothing" compares against Date.MinValue, so
                        ' a real date never hides the field.
                        If DefaultFirstSession = Nothing Then Return False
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
    ''' Falls back to the "DefaultFirstSession_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("DefaultFirstSession")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("DefaultFirstSession_ToolTip", "Enter Default First Session")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' A Byte field, so only values from 0 to 255 can be stored; design mode shows 1. The lookup
    ''' fallback gives 0 when no lookup view model exists.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public Property DefaultSessions As Byte
        Get
            If IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DefaultSessions
            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Byte)("DefaultSessions"), Nothing)
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.DefaultSessions
                ' No derived property names depend on this count, so only its own change is
                ' raised.
                If ChangePropertyValue(ItemModel.DefaultSessions, value, "DefaultSessions") Then
                    RaisePropertyChanged("DefaultSessions")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DefaultSessions", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "DefaultSessions" language key.
    ''' </summary>
    Public ReadOnly Property DefaultSessions_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("DefaultSessions", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Shown by default in every view mode, as for AcademicYear.
    ''' </summary>
    Public ReadOnly Property DefaultSessions_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DefaultSessions")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "DefaultSessions_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property DefaultSessions_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("DefaultSessions")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("DefaultSessions_ToolTip", "Enter Default Sessions")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Always formatted when the hook declines, because FromDate cannot be unset; Date's default
    ''' prints as a date.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("FromDate", Value) = False Then
                Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Besides display, OKToSaveAsync measures both open-invoicing dates against this value, and
    ''' PropertyModified sets TermDatesChanged when it changes.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public Property FromDate As Date
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FromDate
            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date)("FromDate"), Nothing)
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.FromDate
                ' Only FromDate and FromDate_Formatted are raised; FromDate_Visible is not raised
                ' here, unlike the nullable dates' Visible names.
                If ChangePropertyValue(ItemModel.FromDate, value, "FromDate") Then
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("FromDate", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "FromDate" language key.
    ''' </summary>
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("FromDate", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' In Form view, Date.MinValue, the value of Nothing for Date, hides the field; other view
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("FromDate")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If FromDate = Nothing Then Return False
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
    ''' Falls back to the "FromDate_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("FromDate")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for OpenIndividualApplicationInvoicing, empty when unset unless the hook
    ''' supplies text.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("OpenIndividualApplicationInvoicing", Value) = False Then
                If Me.OpenIndividualApplicationInvoicing.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenIndividualApplicationInvoicing)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date with the same checkbox, display and visibility companions as the break dates.
    ''' OKToSaveAsync does not range-check it, and PropertyModified takes no extra action for it.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
    Public Property OpenIndividualApplicationInvoicing As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.OpenIndividualApplicationInvoicing.HasValue Then
                    Return ItemModel.OpenIndividualApplicationInvoicing
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("OpenIndividualApplicationInvoicing"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.OpenIndividualApplicationInvoicing
                If ChangePropertyValue(ItemModel.OpenIndividualApplicationInvoicing, value, "OpenIndividualApplicationInvoicing") Then
                    RaisePropertyChanged("OpenIndividualApplicationInvoicing")
                    RaisePropertyChanged("OpenIndividualApplicationInvoicing_Formatted")
                    RaisePropertyChanged("OpenIndividualApplicationInvoicing_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("OpenIndividualApplicationInvoicing", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "OpenIndividualApplicationInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("OpenIndividualApplicationInvoicing", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date; unchecking clears it.
    ''' </summary>
    Public Property OpenIndividualApplicationInvoicing_IsChecked As Boolean
        Get
            Return OpenIndividualApplicationInvoicing.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.OpenIndividualApplicationInvoicing.HasValue
            If value = True Then
                OpenIndividualApplicationInvoicing = Date.Now.Date
            Else
                OpenIndividualApplicationInvoicing = Nothing
            End If
            RaisePropertyChanged("OpenIndividualApplicationInvoicing_IsChecked")
            RaisePropertyChanged("OpenIndividualApplicationInvoicing_Visible")
            PropertyModified("OpenIndividualApplicationInvoicing_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OpenIndividualApplicationInvoicing")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not OpenIndividualApplicationInvoicing.HasValue Then Return False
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
    ''' Falls back to the "OpenIndividualApplicationInvoicing_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("OpenIndividualApplicationInvoicing")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing_ToolTip", "Enter Open Individual Application Invoicing")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for OpenIndividualInvoicing.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("OpenIndividualInvoicing", Value) = False Then
                If Me.OpenIndividualInvoicing.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenIndividualInvoicing)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date that OKToSaveAsync keeps within five months either side of FromDate when it is
    ''' set; an unset value passes that check.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
    Public Property OpenIndividualInvoicing As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.OpenIndividualInvoicing.HasValue Then
                    Return ItemModel.OpenIndividualInvoicing
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("OpenIndividualInvoicing"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.OpenIndividualInvoicing
                ' Notifications fire only on a reported change; the modified flags below are set
                ' regardless.
                If ChangePropertyValue(ItemModel.OpenIndividualInvoicing, value, "OpenIndividualInvoicing") Then
                    RaisePropertyChanged("OpenIndividualInvoicing")
                    RaisePropertyChanged("OpenIndividualInvoicing_Formatted")
                    RaisePropertyChanged("OpenIndividualInvoicing_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("OpenIndividualInvoicing", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "OpenIndividualInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("OpenIndividualInvoicing", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date, which OKToSaveAsync still rejects if today lies more than five
    ''' months from FromDate.
    ''' </summary>
    Public Property OpenIndividualInvoicing_IsChecked As Boolean
        Get
            Return OpenIndividualInvoicing.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.OpenIndividualInvoicing.HasValue
            If value = True Then
                OpenIndividualInvoicing = Date.Now.Date
            Else
                OpenIndividualInvoicing = Nothing
            End If
            RaisePropertyChanged("OpenIndividualInvoicing_IsChecked")
            RaisePropertyChanged("OpenIndividualInvoicing_Visible")
            PropertyModified("OpenIndividualInvoicing_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OpenIndividualInvoicing")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not OpenIndividualInvoicing.HasValue Then Return False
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
    ''' Falls back to the "OpenIndividualInvoicing_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("OpenIndividualInvoicing")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing_ToolTip", "Enter Open Individual Invoicing")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for OpenOrganisationApplicationInvoicing.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("OpenOrganisationApplicationInvoicing", Value) = False Then
                If Me.OpenOrganisationApplicationInvoicing.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenOrganisationApplicationInvoicing)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Optional date, not range-checked by OKToSaveAsync and not handled by the PropertyModified
    ''' override.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
    Public Property OpenOrganisationApplicationInvoicing As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.OpenOrganisationApplicationInvoicing.HasValue Then
                    Return ItemModel.OpenOrganisationApplicationInvoicing
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("OpenOrganisationApplicationInvoicing"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.OpenOrganisationApplicationInvoicing
                If ChangePropertyValue(ItemModel.OpenOrganisationApplicationInvoicing, value, "OpenOrganisationApplicationInvoicing") Then
                    RaisePropertyChanged("OpenOrganisationApplicationInvoicing")
                    RaisePropertyChanged("OpenOrganisationApplicationInvoicing_Formatted")
                    RaisePropertyChanged("OpenOrganisationApplicationInvoicing_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("OpenOrganisationApplicationInvoicing", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "OpenOrganisationApplicationInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("OpenOrganisationApplicationInvoicing", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date; unchecking clears it.
    ''' </summary>
    Public Property OpenOrganisationApplicationInvoicing_IsChecked As Boolean
        Get
            Return OpenOrganisationApplicationInvoicing.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.OpenOrganisationApplicationInvoicing.HasValue
            If value = True Then
                OpenOrganisationApplicationInvoicing = Date.Now.Date
            Else
                OpenOrganisationApplicationInvoicing = Nothing
            End If
            RaisePropertyChanged("OpenOrganisationApplicationInvoicing_IsChecked")
            RaisePropertyChanged("OpenOrganisationApplicationInvoicing_Visible")
            PropertyModified("OpenOrganisationApplicationInvoicing_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OpenOrganisationApplicationInvoicing")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not OpenOrganisationApplicationInvoicing.HasValue Then Return False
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
    ''' Falls back to the "OpenOrganisationApplicationInvoicing_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationApplicationInvoicing_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("OpenOrganisationApplicationInvoicing")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing_ToolTip", "Enter Open Organisation Application Invoicing")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Display text for OpenOrganisationInvoicing.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationInvoicing_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("OpenOrganisationInvoicing", Value) = False Then
                If Me.OpenOrganisationInvoicing.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenOrganisationInvoicing)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' OKToSaveAsync checks this date against FromDate like OpenIndividualInvoicing, but only after
    ''' the individual checks pass, since the first failing rule wins.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
    Public Property OpenOrganisationInvoicing As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.OpenOrganisationInvoicing.HasValue Then
                    Return ItemModel.OpenOrganisationInvoicing
                Else
                    Return Nothing
                End If

            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date?)("OpenOrganisationInvoicing"), Nothing)
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.OpenOrganisationInvoicing
                If ChangePropertyValue(ItemModel.OpenOrganisationInvoicing, value, "OpenOrganisationInvoicing") Then
                    RaisePropertyChanged("OpenOrganisationInvoicing")
                    RaisePropertyChanged("OpenOrganisationInvoicing_Formatted")
                    RaisePropertyChanged("OpenOrganisationInvoicing_Visible")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("OpenOrganisationInvoicing", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "OpenOrganisationInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationInvoicing_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("OpenOrganisationInvoicing", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Checking stamps today's date, which must also lie within five months of FromDate for a save
    ''' to pass.
    ''' </summary>
    Public Property OpenOrganisationInvoicing_IsChecked As Boolean
        Get
            Return OpenOrganisationInvoicing.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean = Me.OpenOrganisationInvoicing.HasValue
            If value = True Then
                OpenOrganisationInvoicing = Date.Now.Date
            Else
                OpenOrganisationInvoicing = Nothing
            End If
            RaisePropertyChanged("OpenOrganisationInvoicing_IsChecked")
            RaisePropertyChanged("OpenOrganisationInvoicing_Visible")
            PropertyModified("OpenOrganisationInvoicing_IsChecked", oldvalue)
        End Set
    End Property
    ''' <summary>
    ''' Hidden in Form view while unset.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationInvoicing_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OpenOrganisationInvoicing")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If Not OpenOrganisationInvoicing.HasValue Then Return False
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
    ''' Falls back to the "OpenOrganisationInvoicing_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationInvoicing_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("OpenOrganisationInvoicing")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing_ToolTip", "Enter Open Organisation Invoicing")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' A Byte field, from 0 to 255, with 1 in design mode. Changing it does not set
    ''' TermDatesChanged.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public Property TermNo As Byte
        Get
            If IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermNo
            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Byte)("TermNo"), Nothing)
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.TermNo
                If ChangePropertyValue(ItemModel.TermNo, value, "TermNo") Then
                    RaisePropertyChanged("TermNo")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("TermNo", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "TermNo" language key.
    ''' </summary>
    Public ReadOnly Property TermNo_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("TermNo", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' Shown by default in every view mode.
    ''' </summary>
    Public ReadOnly Property TermNo_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TermNo")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "TermNo_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property TermNo_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("TermNo")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("TermNo_ToolTip", "Enter Term No")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Always formatted when the hook declines, like FromDate_Formatted.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("ToDate", Value) = False Then
                Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable date. PropertyModified sets TermDatesChanged when it changes but derives no
    ''' other date from it, and OKToSaveAsync compares nothing against it.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public Property ToDate As Date
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ToDate
            End If
            Return If(LKAcademicYearTermViewModel?.GetValue(Of Date)("ToDate"), Nothing)
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldvalue = ItemModel.ToDate
                If ChangePropertyValue(ItemModel.ToDate, value, "ToDate") Then
                    RaisePropertyChanged("ToDate")
                    RaisePropertyChanged("ToDate_Formatted")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ToDate", oldvalue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hook first, then the "ToDate" language key.
    ''' </summary>
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ToDate", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return labeldsc
        End Get
    End Property
    ''' <summary>
    ''' In Form view, Date.MinValue hides the field; other view modes show it.
    ''' </summary>
    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ToDate")
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.enumViewMode.Form Then
                        If ToDate = Nothing Then Return False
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
    ''' Falls back to the "ToDate_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim tp As String = UserDefinedToolTip("ToDate")
            If tp = "" Then
                tp = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            End If
            Return tp
        End Get
    End Property
    ''' <summary>
    ''' Typed cast of the base LKViewModel, the fallback source for every getter when no ItemModel
    ''' is loaded. It is Nothing when no lookup view model is stored, and CType throws if one of
    ''' another type was stored.
    ''' </summary>
    Public ReadOnly Property LKAcademicYearTermViewModel As LKAcademicYearTermViewModel
        Get
            Return CType(LKViewModel, LKAcademicYearTermViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Detached items have no root. Attached ones delegate to their collection, so all items of one
    ''' collection report the same root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get

            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' Wires the item to its collection, parent, model and lookup view model before anything else.
    ''' ItemModel may be Nothing for an item shown only from lookup data, and EnsureItemLoadedAsync
    ''' can load it later. Passing Attach as True requires a non-null collection, because the item
    ''' is then added to its VmList.
    ''' </summary>
    Public Sub New(ParentCollection As AcademicYearTermViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()

        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection; with no collection, the
        ' null-conditional leaves it Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached is set before any setter can run, since setters read it to decide whether to
        ' flag ParentCollection.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' ParentCollection reads the ParentListCollection assigned above, so this line must stay
        ' after that assignment.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "AcademicYearTerms"
        ' Called last, after every field it might read has been assigned.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds an empty lookup view model holding a new LKAcademicYearTermModel and stores it in
    ''' LKViewModel, overwriting whatever was there. Getters without an ItemModel then read from
    ''' that new model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim tt As New LKAcademicYearTermViewModel
        tt.LKAcademicYearTermModel = New Models.LKAcademicYearTermModel
        LKViewModel = tt
    End Sub

    ''' <summary>
    ''' Fixed captions for a report view. Unlike the field labels, they skip the user label hook and
    ''' go straight to language strings.
    ''' </summary>
    Public ReadOnly Property TypeOfReport_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("TypeOfReport_Label", "Type of Report")
        End Get
    End Property
    ''' <summary>
    ''' Looked up under the key "Summary" rather than a key ending in _Label, so its translation is
    ''' shared with any other use of that key.
    ''' </summary>
    Public ReadOnly Property Summarycolon_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Summary", "Summary : ")
        End Get
    End Property

    ''' <summary>
    ''' Caption keyed "Detailed_Label".
    ''' </summary>
    Public ReadOnly Property Detailed_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Detailed_Label", "Detailed : ")
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "Analysis_Label".
    ''' </summary>
    Public ReadOnly Property Analysis_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Analysis_Label", "Analysis : ")
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "AuditionDates_Label".
    ''' </summary>
    Public ReadOnly Property AuditionDates_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionDates_Label", "Auditions running between dates")
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed "Audition_Label".
    ''' </summary>
    Public ReadOnly Property Audition_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Audition_Label", "Auditions :")
        End Get
    End Property

    ''' <summary>
    ''' Runs after every field setter and checkbox setter. The base handling runs first. Then a
    ''' change to BreakFromDate or BreakToDate fills in the missing other end, and any term-date
    ''' change sets ParentCollection.TermDatesChanged. Example: setting BreakFromDate to day N while
    ''' BreakToDate is unset writes BreakToDate as day N plus six.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        Select Case PropertyName

            Case "BreakFromDate"
                If Me.BreakFromDate.HasValue Then
                    If Me.BreakToDate.HasValue = False Then
                        ' This assignment re-enters PropertyModified as "BreakToDate". Because
                        ' BreakFromDate now has a value, that call sets nothing more, so the
                        ' recursion stops after one level.
                        Me.BreakToDate = Me.BreakFromDate.Value.AddDays(6)
                    End If
                End If
                ' Set even when the date was cleared, and only when a collection exists; detached
                ' items skip it.
                If Me.ParentCollection IsNot Nothing Then Me.ParentCollection.TermDatesChanged = True

            Case "BreakToDate"
                If Me.BreakToDate.HasValue Then
                    If Me.BreakFromDate.HasValue = False Then
                        ' Mirror of the rule above: a break end with no start gets a start six
                        ' days earlier, so the pair spans seven days counting both ends.
                        Me.BreakFromDate = Me.BreakToDate.Value.AddDays(-6)
                    End If
                End If
                If Me.ParentCollection IsNot Nothing Then Me.ParentCollection.TermDatesChanged = True

            ' These dates only flag the collection; no defaulting exists for the 1 and 2 break
            ' pairs. Names ending in _IsChecked match no case and pass through without action.
            Case "FromDate", "ToDate", "BreakFromDate1", "BreakToDate1", "BreakFromDate2", "BreakToDate2"
                If Me.ParentCollection IsNot Nothing Then Me.ParentCollection.TermDatesChanged = True
        End Select
    End Sub

    ''' <summary>
    ''' Loads the item only once. With a model already present, it returns a new ServerReplyContext
    ''' without a server call. Otherwise GetItemAsync fetches by AcademicYearTerm, which without a
    ''' model reads the lookup row's ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        Return Await GetItemAsync()
    End Function
    ''' <summary>
    ''' Uses the current AcademicYearTerm value as the ID; that property explains where the value
    ''' comes from when no model is loaded.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(AcademicYearTerm, IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Fetch sequence: remember the dependants mask, ask UpdateRequiredAsync whether a load is
    ''' needed, load lookups for detached items, call BeforeGetItem, then fetch through the proxy.
    ''' On success it stores the model, runs the linked-table and after-get steps, and clears
    ''' Modified. A server failure is returned as it came and leaves the existing ItemModel in
    ''' place.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' A False answer skips the load and returns a new ServerReplyContext, leaving ItemModel as
        ' it was.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If
        ' Items inside a collection skip this step; only a standalone item loads its own lookups.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Me.BeforeGetItem()
        ' UseMaster is passed to the proxy here and again in SaveDataAsync.
        Dim AcademicYearTermProxy As New DataProxy.AcademicYearTermProxy(UseMaster:=UseMaster)
        Dim serverModelReplyContext = Await AcademicYearTermProxy.GetAcademicYearTermModelAsync(ID)
        If serverModelReplyContext.Success Then
            ' A successful reply with no model means the ID matched nothing. It is turned into a
            ' failure carrying a "not found" error with the ID, so callers need only test Success.
            If serverModelReplyContext.Model Is Nothing Then
                serverModelReplyContext.ResultInformation = ""
                serverModelReplyContext.Success = False
                serverModelReplyContext.ErrorContext = New ErrorContext(String.Format("AcademicYearTerm with ID {0} not found", ID), "", "")
                Return serverModelReplyContext.ToServerReplyContext
            Else
                Me.ItemModel = serverModelReplyContext.Model
            End If
            ' These replies are not examined; the method returns the proxy's reply. Modified is
            ' cleared afterwards, so a loaded item starts unmodified even if those steps changed
            ' fields.
            Dim result = Await Me.LoadLinkedTablesAsync
            result = Await Me.AfterGetItemAsync
            Me.Modified = False

        End If
        Return serverModelReplyContext.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a new ServerReplyContext at once; no linked tables are fetched for this item.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Called by GetItemAsync after the model is stored. With no linked tables, it completes at
    ''' once with a new ServerReplyContext.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Save pipeline: user before-update hook, proxy update of ItemModel, then user after-update
    ''' hook. The first reply with Success False is returned at once, and later steps, including
    ''' clearing Modified, are skipped. On success the sync copy is pushed and the after-hook's
    ''' reply is returned. OKToSaveAsync is not called here.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim R = Await BeforeUpdateUserCodeAsync()
        If R.Success = False Then Return R

        Dim AcademicYearTermProxy As New DataProxy.AcademicYearTermProxy(UseMaster:=UseMaster)
        R = Await AcademicYearTermProxy.UpdateAcademicYearTermModelAsync(ItemModel)
        If R.Success = False Then Return R

        R = Await AfterUpdateUserCodeAsync()
        If R.Success = False Then Return R
        ' Cleared only after both the update and the after hook succeed, so a failed save leaves
        ' the item modified for another attempt.
        Me.Modified = False

        ' Runs after Modified is cleared. This call returns no reply, so a sync problem reaches
        ' the caller only as an exception.
        Await UpdateLKDataAsync(AcademicYearTermProxy)

        Return R

    End Function
    ''' <summary>
    ''' Mirrors the saved row to the sync side. An added or modified model is copied into a new
    ''' AcademicYearTermModel with 18 fields read through this view model's properties and sent for
    ''' update. A deleted one sends only its AcademicYearTerm value for deletion, and otherwise
    ''' nothing is sent. ItemModel must be loaded, because both flags are read from it.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AcademicYearTermProxy As DataProxy.AcademicYearTermProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Dim LKModel As Models.AcademicYearTermModel
            ' Each value comes through a view-model getter, which with a model loaded returns the
            ' model's own field, so the copy holds the values just saved.
            LKModel = New Models.AcademicYearTermModel With {
                .AcademicYearTerm = Me.AcademicYearTerm,
                .AcademicYearTermDsc = Me.AcademicYearTermDsc,
                .AcademicYear = Me.AcademicYear,
                .TermNo = Me.TermNo,
                .FromDate = Me.FromDate,
                .ToDate = Me.ToDate,
                .BreakFromDate = Me.BreakFromDate,
                .BreakToDate = Me.BreakToDate,
                .DefaultFirstSession = Me.DefaultFirstSession,
                .DefaultSessions = Me.DefaultSessions,
                .BreakFromDate1 = Me.BreakFromDate1,
                .BreakToDate1 = Me.BreakToDate1,
                .BreakFromDate2 = Me.BreakFromDate2,
                .BreakToDate2 = Me.BreakToDate2,
                .OpenOrganisationInvoicing = Me.OpenOrganisationInvoicing,
                .OpenIndividualInvoicing = Me.OpenIndividualInvoicing,
                .OpenOrganisationApplicationInvoicing = Me.OpenOrganisationApplicationInvoicing,
                .OpenIndividualApplicationInvoicing = Me.OpenIndividualApplicationInvoicing
            }
            Await AcademicYearTermProxy.UpdateAcademicYearTermToSyncAsync(True, LKModel)
        ElseIf ItemModel.WasDeleted Then
            Await AcademicYearTermProxy.DeleteAcademicYearTermToSyncAsync(True, AcademicYearTerm)
        End If
    End Function
    ''' <summary>
    ''' No lookup lists exist for this item, so it just marks lookups loaded and reports True;
    ''' GetItemAsync stores that result in LookupsLoaded again.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
    ''' <summary>
    ''' Validates the two open-invoicing dates against FromDate and stops at the first failure, in
    ''' this order: individual too early, individual too late, organisation too early, organisation
    ''' too late. Only when all pass does the base OKToSaveAsync run, so its checks are skipped
    ''' while a date error stands. Example: a FromDate of 15 September allows 15 April through 15
    ''' February; a date exactly five months away passes because the comparisons are strict.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim r As New ServerReplyContext
        ' AndAlso stops before the comparison when the date is unset, so an empty invoicing date
        ' never fails. DateAdd by month keeps the day of the month, cutting it to the month's last
        ' day when needed: five months before 31 July is the last day of February.
        If Me.OpenIndividualInvoicing.HasValue AndAlso Me.OpenIndividualInvoicing < DateAdd(DateInterval.Month, -5, Me.FromDate) Then
            ' Messages name the term by AcademicYearTermDsc, and SetError records the failure in
            ' r, which is returned unchanged.
            r.SetError("Validate Dates", $"You cannot set {Me.AcademicYearTermDsc} Open Individual Invoicing this early", "")
        ElseIf Me.OpenIndividualInvoicing.HasValue AndAlso Me.OpenIndividualInvoicing > DateAdd(DateInterval.Month, 5, Me.FromDate) Then
            r.SetError("Validate Dates", $"You cannot set {Me.AcademicYearTermDsc} Open Individual Invoicing this Late", "")
        ElseIf Me.OpenOrganisationInvoicing.HasValue AndAlso Me.OpenOrganisationInvoicing < DateAdd(DateInterval.Month, -5, Me.FromDate) Then
            r.SetError("Validate Dates", $"You cannot set {Me.AcademicYearTermDsc} Open Organisation Invoicing this early", "")
        ElseIf Me.OpenOrganisationInvoicing.HasValue AndAlso Me.OpenOrganisationInvoicing > DateAdd(DateInterval.Month, 5, Me.FromDate) Then
            r.SetError("Validate Dates", $"You cannot set {Me.AcademicYearTermDsc} Open Organisation Invoicing this Late", "")
        Else
            ' Replaces r with the base reply, so the base class decides the result when no date
            ' rule fails.
            r = Await MyBase.OKToSaveAsync()
        End If
        Return r
    End Function

End Class
