' Presents one SLA history row to the UI as a view model over an underlying item model, with each
' data field exposing its value plus a label, visibility flag, tooltip and, for dates, a formatted
' string. Every data setter follows one path: capture the old value, write through
' ChangePropertyValue, notify bindings, then flag the item model, the parent collection (only when
' attached) and this view model as modified before reporting the change through PropertyModified.
' Lookup lists are shared through the parent collection when one exists, and the
' academic-year-term columns are read-only values taken from the lookup row that
' AcademicYearTerm_AcademicYearTermLK resolves. The constructor wires the parent, model and
' attachment state before InitialiseViewModel runs.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "
#Region " Data "
    ''' <summary>
    ''' Visibility rule shared by most fields here: a user-code Hide or Show result wins outright,
    ''' any unrecognised result hides, and Notspecified shows the field in edit modes but hides it
    ''' in View mode when it holds no data. For example, Quantity = 0 gives False in View mode but
    ''' True in any other mode.
    ''' </summary>
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Quantity = 0 Then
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

    Public ReadOnly Property Quantity_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence; only an empty result falls back to the
            ' language string keyed "Quantity_ToolTip", whose second argument is the default text
            ' used when no translation is found.
            Dim toolTip As String = UserDefinedToolTip("Quantity")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' In the designer the getter returns a sample value of 1 so bound controls render; at run time
    ''' it reads the item model and falls back to 0 when there is no model.
    ''' </summary>
    <VSEditor("tblSLAHistory", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SessionNo
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Without an item model the assignment is silently dropped: no notification, no
            ' modified flags.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs so that PropertyModified
                ' receives the value as it was before the write.
                Dim oldValue As Integer = ItemModel.SessionNo
                ' Only the change notification depends on ChangePropertyValue returning True; the
                ' modified flags and PropertyModified below run on every assignment, so setting
                ' the same value again still marks the row and its collection as modified.
                If Me.ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                End If
                ItemModel.MarkAsModified()
                ' A detached item never touches the parent collection's Modified flag, so its
                ' edits do not make the collection look dirty.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Reported last, after the model, collection and view model flags are all set, so
                ' any handler sees a consistent modified state.
                Me.PropertyModified("SessionNo", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills label through its second argument and returns True when user code
    ''' supplies a caption; otherwise the language string keyed by the field name is used, with the
    ''' English caption as default.
    ''' </summary>
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SessionNo", label) Then
                label = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Quantity_Visible: in View mode a SessionNo of 0 is treated as empty and hidden.
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SessionNo = 0 Then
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

    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SessionNo")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblSLAHistory", "SLA")>
    Public Property SLA As Guid
        Get
            ' Design-time sample value; at run time a missing item model yields Guid.Empty.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLA
            Else
                Return Guid.Empty
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.SLA
                If Me.ChangePropertyValue(ItemModel.SLA, value, "SLA") Then
                    ' SLA_SLALK is notified together with SLA so bindings on that dependent
                    ' property re-read it whenever the key changes.
                    RaisePropertyChanged("SLA")
                    RaisePropertyChanged("SLA_SLALK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                ' Modified is set on every assignment, even when ChangePropertyValue reported no
                ' change.
                Modified = True
                Me.PropertyModified("SLA", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLA_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SLA", label) Then
                label = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric and text fields, SLA has no empty-value check: with no user-code decision
    ''' it is shown in every mode, even when it holds Guid.Empty.
    ''' </summary>
    Public ReadOnly Property SLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLA")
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

    Public ReadOnly Property SLA_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SLA")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("SLA_ToolTip", "Enter SLA")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblSLAHistory", "SLAHistory")>
    Public Property SLAHistory As Guid
        Get
            ' Same design-time and no-model behaviour as SLA: Guid.Empty is returned when there is
            ' no item model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLAHistory
            Else
                Return Guid.Empty
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.SLAHistory
                ' Only SLAHistory itself is notified here; no dependent property is raised for
                ' this key.
                If Me.ChangePropertyValue(ItemModel.SLAHistory, value, "SLAHistory") Then
                    RaisePropertyChanged("SLAHistory")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("SLAHistory", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLAHistory_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SLAHistory", label) Then
                label = XperiosLanguage.GetLanguageString("SLAHistory", "SLAHistory")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SLAHistory_Visible As Boolean
        Get
            ' Shown whenever user code does not decide, regardless of view mode or value.
            Select Case UserCodeCheckVisibility("SLAHistory")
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

    Public ReadOnly Property SLAHistory_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SLAHistory")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("SLAHistory_ToolTip", "Enter SLAHistory")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits the edited text to 250 characters; the getter returns Nothing when no
    ''' item model is present.
    ''' </summary>
    <VSEditor("tblSLAHistory", "SLALineDsc", MaxLength:=250)>
    Public Property SLALineDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SLALineDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLALineDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so assigning Nothing neither clears the stored
            ' text nor marks anything modified; clearing the text requires assigning an empty
            ' string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SLALineDsc
                If Me.ChangePropertyValue(ItemModel.SLALineDsc, value, "SLALineDsc") Then
                    RaisePropertyChanged("SLALineDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("SLALineDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLALineDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SLALineDsc", label) Then
                label = XperiosLanguage.GetLanguageString("SLALineDsc", "SLALine")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when its text is empty.
    ''' </summary>
    Public ReadOnly Property SLALineDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLALineDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a row with no item
                        ' model or a null description is also hidden here.
                        If SLALineDsc = "" Then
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

    Public ReadOnly Property SLALineDsc_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SLALineDsc")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("SLALineDsc_ToolTip", "Enter SLALine")
            End If
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            ' User code may supply the display text through UserGetFormattedValue; otherwise a
            ' date is formatted with the current UI culture.
            Dim formatted As String = ""
            If Not UserGetFormattedValue("StartDateTime", formatted) Then
                ' A null date leaves formatted as "", so the formatted text is empty rather than a
                ' placeholder date.
                If StartDateTime.HasValue Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the culture's abbreviated month
                    ' name and a two-digit year, so month names follow the user's UI language.
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblSLAHistory", "StartDateTime")>
    Public Property StartDateTime As DateTime?
        Get
            ' In design mode a fixed sample date is returned; at run time the value is passed
            ' through from the model, so null stays null.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDateTime.HasValue Then
                    Return ItemModel.StartDateTime
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.StartDateTime
                ' The formatted text and visibility both derive from this value, so both are
                ' notified with it to keep bound controls in step.
                If Me.ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                    RaisePropertyChanged("StartDateTime_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("StartDateTime", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("StartDateTime", label) Then
                label = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Backs a checkbox that switches the nullable StartDateTime on and off: checked exactly when a
    ''' date is present.
    ''' </summary>
    Public Property StartDateTime_IsChecked As Boolean
        Get
            Return StartDateTime.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = StartDateTime.HasValue
            ' Checking sets the date to today at midnight local time, replacing any existing date;
            ' unchecking stores Nothing. Both go through the StartDateTime setter, so the model
            ' write, modified flags and their notifications happen there.
            If value Then
                StartDateTime = DateTime.Now.Date
            Else
                StartDateTime = Nothing
            End If
            ' These notifications and PropertyModified run even when no item model exists and the
            ' underlying setter did nothing.
            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")
            ' The old value is the previous checked state, not the previous date, and it is
            ' captured before the setter runs.
            Me.PropertyModified("StartDateTime_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a row with no start date hides the field; in edit modes it
                        ' stays visible so a date can be entered.
                        If Not StartDateTime.HasValue Then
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

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("StartDateTime")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same 250-character text field pattern as SLALineDsc: Nothing without an item model.
    ''' </summary>
    <VSEditor("tblSLAHistory", "TeacherNames", MaxLength:=250)>
    Public Property TeacherNames As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherNames Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherNames
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, leaving the stored names and modified flags untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.TeacherNames
                If Me.ChangePropertyValue(ItemModel.TeacherNames, value, "TeacherNames") Then
                    RaisePropertyChanged("TeacherNames")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("TeacherNames", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherNames_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TeacherNames", label) Then
                label = XperiosLanguage.GetLanguageString("TeacherNames", "Teacher Names")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TeacherNames_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherNames")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing compares equal to "" here, so missing names also hide the field
                        ' in View mode.
                        If TeacherNames = "" Then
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

    Public ReadOnly Property TeacherNames_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("TeacherNames")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("TeacherNames_ToolTip", "Enter Teacher Names")
            End If
            Return toolTip
        End Get
    End Property
#End Region
#End Region

#Region " Lookup tables "

    ''' <summary>
    ''' When the item belongs to a collection, the collection's list is returned so all rows share
    ''' one lookup list; the local field backs the list only for items without a parent collection.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearTermLK
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            ' An empty name is passed to ChangePropertyValue, and a notification is raised only
            ' when the stored list actually changes.
            If Me.ChangePropertyValue(m_AcademicYearTermLK, value, "") Then
                RaisePropertyChanged("AcademicYearTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the choices offered to the user: a list from GetAvailableLK takes priority; otherwise
    ''' the full lookup is narrowed by FilterLookup under the "AcademicYearTerm" key; Nothing when
    ''' neither source exists. Each read produces a new list instance.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Dim availableLK As IEnumerable(Of LKAcademicYearTermViewModel) = Me.GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If availableLK IsNot Nothing Then
                Return availableLK.ToList()
            ElseIf AcademicYearTermLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same sharing rule as AcademicYearTermLK: the parent collection's list wins whenever a parent
    ''' collection is present.
    ''' </summary>
    Public Property PurchaseLK As List(Of LKPurchaseViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.PurchaseLK
            Else
                Return m_PurchaseLK
            End If
        End Get
        Set(value As List(Of LKPurchaseViewModel))
            If Me.ChangePropertyValue(m_PurchaseLK, value, "") Then
                RaisePropertyChanged("Purchase")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same priority order as AvailableAcademicYearTermLK, filtering under the "Purchase" key.
    ''' </summary>
    Public ReadOnly Property AvailablePurchaseLK As List(Of LKPurchaseViewModel)
        Get
            Dim availableLK As IEnumerable(Of LKPurchaseViewModel) = Me.GetAvailableLK(Of LKPurchaseViewModel)()
            If availableLK IsNot Nothing Then
                Return availableLK.ToList()
            ElseIf PurchaseLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKPurchaseViewModel)("Purchase", PurchaseLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared SLA lookup list, taken from the parent collection when there is one and otherwise
    ''' from the local field.
    ''' </summary>
    Public Property SLALK As List(Of LKSLAViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SLALK
            Else
                Return m_SLALK
            End If
        End Get
        Set(value As List(Of LKSLAViewModel))
            ' A replaced list raises a notification for SLA so bindings on the SLA key refresh
            ' against the new list.
            If Me.ChangePropertyValue(m_SLALK, value, "") Then
                RaisePropertyChanged("SLA")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same priority order as the other Available lists, filtering under the "SLA" key.
    ''' </summary>
    Public ReadOnly Property AvailableSLALK As List(Of LKSLAViewModel)
        Get
            Dim availableLK As IEnumerable(Of LKSLAViewModel) = Me.GetAvailableLK(Of LKSLAViewModel)()
            If availableLK IsNot Nothing Then
                Return availableLK.ToList()
            ElseIf SLALK IsNot Nothing Then
                Return Me.FilterLookup(Of LKSLAViewModel)("SLA", SLALK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only column taken from the resolved academic-year-term lookup row rather than from this
    ''' row's model; returns Nothing when no lookup row is resolved.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearTermDsc Value)"
            Else
                Dim lookupItem As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
                If lookupItem Is Nothing Then
                    Return Nothing
                Else
                    Return lookupItem.AcademicYearTermDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In View mode an empty or missing description hides the field, because Nothing compares equal
    ''' to "".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYearTerm_AcademicYearTermDsc = "" Then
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
    ''' Returns Guid.Empty when no lookup row is resolved.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupItem As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
                If lookupItem Is Nothing Then
                    Return Guid.Empty
                Else
                    Return lookupItem.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYear", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Shown whenever user code does not decide, even when no lookup row is resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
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

    ''' <summary>
    ''' A term number of 0 signals that no lookup row was resolved.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lookupItem As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
                If lookupItem Is Nothing Then
                    Return 0
                Else
                    Return lookupItem.TermNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_TermNo", label) Then
                label = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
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

    ''' <summary>
    ''' The type is not nullable, so DateTime.MinValue is returned as the marker for a missing
    ''' lookup row.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupItem As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
                If lookupItem Is Nothing Then
                    Return DateTime.MinValue
                Else
                    Return lookupItem.FromDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no empty case here: without a lookup row the MinValue marker itself is formatted.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_FromDate", formatted) Then
                formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_FromDate", label) Then
                label = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when FromDate equals the DateTime.MinValue marker, meaning no lookup row
    ''' was resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYearTerm_FromDate = DateTime.MinValue Then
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
    ''' Same MinValue marker as FromDate when no lookup row is resolved.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupItem As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
                If lookupItem Is Nothing Then
                    Return DateTime.MinValue
                Else
                    Return lookupItem.ToDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats with the same culture-aware pattern as the other dates; the MinValue marker is
    ''' formatted too when no lookup row is resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_ToDate", formatted) Then
                formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_ToDate", label) Then
                label = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In View mode the MinValue marker hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYearTerm_ToDate = DateTime.MinValue Then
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
    ''' Nullable, so both a missing lookup row and a lookup row without a break date come back as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupItem As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
                If lookupItem Is Nothing Then
                    Return Nothing
                Else
                    Return lookupItem.BreakFromDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats only when a break date exists; otherwise the result stays "".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate", formatted) Then
                If AcademicYearTerm_BreakFromDate.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' User-code caption first, otherwise the language string keyed "BreakFromDate".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate", label) Then
                label = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return label
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Stores the parent collection, the model and the attachment state first, because
    ''' InitialiseViewModel, called last, may rely on them.
    ''' </summary>
    Public Sub New(ParentCollection As SLAHistoryViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ParentListCollection = ParentCollection
        ' The null-conditional operator lets a row be built without a parent collection, leaving
        ' ParentViewModel as Nothing.
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Me.ParentCollection is the member, not the parameter of the same name. Attach = True
        ' requires a parent collection; the row is then added to that collection's VmList, and
        ' only attached rows propagate Modified to the collection.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Type description used for this row type.
        ItemTypeDsc = "SLAHistorys"
        InitialiseViewModel()
    End Sub
#End Region

#Region " Parent Properties & methods "
    ''' <summary>
    ''' A row has no root of its own: it reports its collection's root, or Nothing when it has no
    ''' parent collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
#End Region

End Class
