' Presents one upcoming academic year term row as bindable fields for a list item: the year, its
' number, the term, its description and number, its from and to dates, and optional break dates.
' Each field reads from and writes to the typed ItemModel, and most have companion label,
' visibility and tooltip properties, plus formatted text for dates, that consult user-code hooks
' before falling back to defaults. Every setter goes through ChangePropertyValue, then flags the
' model, this item and, when attached, the parent collection as modified, and reports the old
' value through PropertyModified. In design mode getters return fixed values and the constructor
' skips all parent wiring.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AcademicYearTerm_Select_UpcomingDatesViewModel

    ''' <summary>
    ''' Builds the item and, outside design mode, links it to its collection and optionally adds it
    ''' to that collection's VmList, so an attached item appears in the list as soon as it is
    ''' constructed. ItemModel is not set here; until a caller assigns one, getters return defaults
    ''' and setters do nothing.
    ''' </summary>
    Sub New(ParentCollection As AcademicYearTerm_Select_UpcomingDatesViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode ParentListCollection and Attached keep their defaults, so
        ' ParentCollection is Nothing and setters never flag a parent as modified.
        If Not Bootstrapper.IsDesignMode Then
            ' Must be assigned before the Add below, because ParentCollection is a cast of
            ' ParentListCollection and would otherwise be Nothing when VmList is reached.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Assigned in both modes and before InitialiseViewModel and DefineMenuToolBar run, so it
        ' is already set while those calls execute.
        Me.ItemTypeDsc = "AcademicYearTerm_Select_UpcomingDatess"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property AcademicYearTerm_Select_UpcomingDatesViewModel_DesignMode As AcademicYearTerm_Select_UpcomingDatesViewModel
        Get
            ' Every read builds a new instance with its own new collection and an empty model.
            ' Outside design mode the constructor also attaches that instance to the new
            ' collection, so repeated reads produce separate, unrelated items.
            Dim Ret As New AcademicYearTerm_Select_UpcomingDatesViewModel(New AcademicYearTerm_Select_UpcomingDatesViewModelCollection(), True) With {
                .ItemModelBase = New AcademicYearTerm_Select_UpcomingDatesModel()
                }
            Return Ret
        End Get
    End Property


    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' The null-conditional operator returns Nothing instead of throwing when there is no
            ' parent collection, as happens in design mode.
            Return Me.ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return Me.ParentCollection?.ParentContainerViewModel
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' The design-mode branch is checked first, so a designer never touches ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYear
            Else
                ' Guid is a value type, so with no ItemModel, Nothing becomes Guid's default value
                ' rather than a null reference.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no ItemModel the assignment is dropped silently. No change events are raised
            ' and no modified flags are set.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue writes the new one, so that
                ' PropertyModified below receives what the field held before the edit.
                Dim Current = Me.ItemModel.AcademicYear
                ' The change notification is raised only when ChangePropertyValue returns True.
                ' The bookkeeping that follows does not depend on that result.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.AcademicYear, value, NameOf(AcademicYear)) Then
                    Me.RaisePropertyChanged(NameOf(AcademicYear))
                End If
                ' These steps run even when the new value equals the old one, so assigning an
                ' unchanged value still marks the model, this item and the parent as modified and
                ' still calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                ' A detached item can still hold a ParentListCollection, but only an attached one
                ' sets the collection's Modified flag.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(AcademicYear), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim Ret As String = ""
            ' UserGetLabelDsc fills Ret and returns True when user code supplies a label.
            ' Otherwise the language lookup is keyed by the property name, with the English text
            ' as its default.
            If Me.UserGetLabelDsc(NameOf(AcademicYear), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field hidden or shown. SecurityMode
            ' defers to the view-mode rule below, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    ' Under SecurityMode this field is shown in list view and in every other view
                    ' mode, whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(AcademicYear))
            ' An override that is an empty string, or Nothing (which VB compares as equal to ""),
            ' falls back to the generated "Enter" text.
            If Ret = "" Then Ret = "Enter AcademicYear"
            Return Ret
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYearNo
            Else
                ' Nothing converts to 0 for Integer, so with no ItemModel this getter returns 0.
                ' That in turn hides the field in list view under SecurityMode.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.AcademicYearNo
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.AcademicYearNo, value, NameOf(AcademicYearNo)) Then
                    Me.RaisePropertyChanged(NameOf(AcademicYearNo))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(AcademicYearNo), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(AcademicYearNo), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearNo), "Academic Year No")
        End Get
    End Property
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view under SecurityMode a zero year number is hidden, whether it
                        ' is stored as 0 or the item has no ItemModel.
                        If AcademicYearNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(AcademicYearNo))
            If Ret = "" Then Ret = "Enter AcademicYearNo"
            Return Ret
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYearTerm
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.AcademicYearTerm
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.AcademicYearTerm, value, NameOf(AcademicYearTerm)) Then
                    Me.RaisePropertyChanged(NameOf(AcademicYearTerm))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(AcademicYearTerm), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(AcademicYearTerm), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearTerm), "Academic Year Term")
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYearTerm))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    ' As with AcademicYear, SecurityMode shows this field in both list and other
                    ' view modes.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(AcademicYearTerm))
            If Ret = "" Then Ret = "Enter AcademicYearTerm"
            Return Ret
        End Get
    End Property

    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public Property AcademicYearTermDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearTermDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYearTermDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before any bookkeeping, so the description cannot be
            ' set to Nothing through this setter. An empty string is still accepted and stored.
            If value Is Nothing Then Exit Property
            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.AcademicYearTermDsc
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.AcademicYearTermDsc, value, NameOf(AcademicYearTermDsc)) Then
                    Me.RaisePropertyChanged(NameOf(AcademicYearTermDsc))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(AcademicYearTermDsc), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearTermDsc_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(AcademicYearTermDsc), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearTermDsc), "Academic Year Term")
        End Get
    End Property
    Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYearTermDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' VB string equality treats Nothing as equal to "", so under SecurityMode
                        ' in list view the description is hidden when it is either empty or
                        ' Nothing.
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

    ReadOnly Property AcademicYearTermDsc_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(AcademicYearTermDsc))
            If Ret = "" Then Ret = "Enter AcademicYearTermDsc"
            Return Ret
        End Get
    End Property

    ReadOnly Property BreakFromDate_Formatted() As String
        Get
            Dim Ret As String = ""
            If Me.UserGetFormattedValue(NameOf(BreakFromDate), Ret) Then Return Ret
            ' A user formatter takes precedence. Otherwise the date is shown as two-digit day,
            ' abbreviated month name and two-digit year in the current UI culture. A missing date
            ' gives an empty string rather than formatting a default.
            If Me.BreakFromDate.HasValue Then Return Me.BreakFromDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
            Return Ret
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public Property BreakFromDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Both branches yield a Date? without a value when the model has none, so callers
                ' test HasValue rather than comparing against a default date.
                If Me.ItemModel.BreakFromDate.HasValue Then
                    Return Me.ItemModel.BreakFromDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim Current As Date? = Me.ItemModel.BreakFromDate
                ' Formatted and Visible are derived from this value, so bindings to them are
                ' refreshed along with the date itself.
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.BreakFromDate, value, NameOf(BreakFromDate)) Then
                    Me.RaisePropertyChanged(NameOf(BreakFromDate))
                    Me.RaisePropertyChanged(NameOf(BreakFromDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(BreakFromDate_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(BreakFromDate), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BreakFromDate_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(BreakFromDate), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(BreakFromDate), "Break From Date")
        End Get
    End Property
    ''' <summary>
    ''' A checkbox view of whether a break start date exists. Toggling it edits BreakFromDate
    ''' through its setter, so the model and the modified flags update exactly as for a direct edit.
    ''' </summary>
    Public Property BreakFromDate_IsChecked As Boolean
        Get
            Return Me.BreakFromDate.HasValue
        End Get
        Set(Value As Boolean)
            Dim PreviousValue As Boolean = Me.BreakFromDate.HasValue
            Dim Property_Value As Date? = Me.BreakFromDate
            ' Unchecking clears the date. Checking always assigns today's date with the time set
            ' to midnight, replacing any date already held even if the box was already checked.
            If Value = False Then
                Property_Value = Nothing
                Me.BreakFromDate = Property_Value
            Else
                Me.BreakFromDate = DateTime.Now.Date
            End If
            ' These notifications and the PropertyModified call run even when there is no
            ' ItemModel and the assignment above was dropped.
            Me.RaisePropertyChanged(NameOf(BreakFromDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(BreakFromDate_Visible))
            ' The previous checked state, not the previous date, is reported, under the IsChecked
            ' name rather than BreakFromDate. The setter call above has already reported the date
            ' change separately.
            Me.PropertyModified(NameOf(BreakFromDate_IsChecked), PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property BreakFromDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(BreakFromDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view under SecurityMode an empty break date is hidden. Other
                        ' view modes still show it so that it can be entered.
                        If Me.BreakFromDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property BreakFromDate_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(BreakFromDate))
            If Ret = "" Then Ret = "Enter BreakFromDate"
            Return Ret
        End Get
    End Property

    ReadOnly Property BreakToDate_Formatted() As String
        Get
            Dim Ret As String = ""
            If Me.UserGetFormattedValue(NameOf(BreakToDate), Ret) Then Return Ret
            ' Same rule as BreakFromDate_Formatted: a missing date gives an empty string.
            If Me.BreakToDate.HasValue Then Return Me.BreakToDate.Value.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
            Return Ret
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public Property BreakToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.BreakToDate.HasValue Then
                    Return Me.ItemModel.BreakToDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim Current As Date? = Me.ItemModel.BreakToDate
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.BreakToDate, value, NameOf(BreakToDate)) Then
                    Me.RaisePropertyChanged(NameOf(BreakToDate))
                    Me.RaisePropertyChanged(NameOf(BreakToDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(BreakToDate_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(BreakToDate), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BreakToDate_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(BreakToDate), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(BreakToDate), "Break To Date")
        End Get
    End Property
    Public Property BreakToDate_IsChecked As Boolean
        Get
            Return Me.BreakToDate.HasValue
        End Get
        Set(Value As Boolean)
            Dim PreviousValue As Boolean = Me.BreakToDate.HasValue
            Dim Property_Value As Date? = Me.BreakToDate
            If Value = False Then
                Property_Value = Nothing
                Me.BreakToDate = Property_Value
            Else
                ' As with BreakFromDate_IsChecked, checking replaces any existing break end date
                ' with today's date at midnight.
                Me.BreakToDate = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged(NameOf(BreakToDate_IsChecked))
            Me.RaisePropertyChanged(NameOf(BreakToDate_Visible))
            Me.PropertyModified(NameOf(BreakToDate_IsChecked), PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property BreakToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(BreakToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.BreakToDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property BreakToDate_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(BreakToDate))
            If Ret = "" Then Ret = "Enter BreakToDate"
            Return Ret
        End Get
    End Property

    ReadOnly Property FromDate_Formatted() As String
        Get
            Dim Ret As String = ""
            If Me.UserGetFormattedValue(NameOf(FromDate), Ret) Then Return Ret
            ' FromDate is not nullable, so without a user formatter a value is always produced. A
            ' default date is formatted like any other date rather than returned as empty.
            Return Me.FromDate.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public Property FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FromDate
            Else
                ' Nothing converts to Date's default value for this non-nullable type.
                ' FromDate_Visible compares against that same default.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.FromDate
                If Me.ChangePropertyValue(Of Date)(Me.ItemModel.FromDate, value, NameOf(FromDate)) Then
                    Me.RaisePropertyChanged(NameOf(FromDate))
                    ' Only the raw value and its formatted text are refreshed here;
                    ' FromDate_Visible is not included in these notifications.
                    Me.RaisePropertyChanged(NameOf(FromDate_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(FromDate), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(FromDate), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(FromDate), "From Date")
        End Get
    End Property
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(FromDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Comparing a Date with Nothing compares it with Date's default, so the
                        ' field is hidden in list view when the model holds that default or there
                        ' is no ItemModel.
                        If Me.FromDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property FromDate_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(FromDate))
            If Ret = "" Then Ret = "Enter FromDate"
            Return Ret
        End Get
    End Property

    ''' <summary>
    ''' Stored as a Byte, so the term number ranges from 0 to 255. Assigning a larger Integer fails
    ''' when it is converted.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public Property TermNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TermNo
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.TermNo
                ' Only TermNo itself is notified, because no formatted or visibility value here
                ' depends on it beyond what is read on demand.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.TermNo, value, NameOf(TermNo)) Then
                    Me.RaisePropertyChanged(NameOf(TermNo))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(TermNo), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermNo_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(TermNo), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(TermNo), "Term No")
        End Get
    End Property
    Public ReadOnly Property TermNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(TermNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Under SecurityMode the term number is shown in every view mode,
                        ' including when it is 0.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TermNo_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(TermNo))
            If Ret = "" Then Ret = "Enter TermNo"
            Return Ret
        End Get
    End Property

    ReadOnly Property ToDate_Formatted() As String
        Get
            Dim Ret As String = ""
            If Me.UserGetFormattedValue(NameOf(ToDate), Ret) Then Return Ret
            ' As with FromDate, a default date is formatted rather than blanked.
            Return Me.ToDate.ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
        End Get
    End Property
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public Property ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ToDate
            Else
                ' Gives Date's default value when there is no ItemModel.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If Me.ItemModel IsNot Nothing Then
                Dim Current = Me.ItemModel.ToDate
                If Me.ChangePropertyValue(Of Date)(Me.ItemModel.ToDate, value, NameOf(ToDate)) Then
                    Me.RaisePropertyChanged(NameOf(ToDate))
                    Me.RaisePropertyChanged(NameOf(ToDate_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(NameOf(ToDate), Current, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim Ret As String = ""
            If Me.UserGetLabelDsc(NameOf(ToDate), Ret) Then Return Ret
            Return XperiosLanguage.GetLanguageString(NameOf(ToDate), "To Date")
        End Get
    End Property
    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SecurityMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Hidden in list view under SecurityMode when ToDate equals Date's
                        ' default, which covers both an unset model value and a missing ItemModel.
                        If Me.ToDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ToDate_ToolTip As String
        Get
            Dim Ret As String = Me.UserDefinedToolTip(NameOf(ToDate))
            ' Falls back to "Enter ToDate" when user code supplies no tooltip text.
            If Ret = "" Then Ret = "Enter ToDate"
            Return Ret
        End Get
    End Property

End Class
