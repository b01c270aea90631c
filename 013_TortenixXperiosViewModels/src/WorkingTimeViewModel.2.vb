' Exposes the Monday and Saturday morning and afternoon start and finish dates, and the MondayPM
' and SaturdayAM flags, as bindable view-model properties. Each getter reads from ItemModel when
' one is loaded, otherwise from LKWorkingTimeViewModel by field name, so one property serves both
' an edited row and a lookup row. Setters store only through ItemModel. They then set the modified
' flags on the item, on the parent collection when attached, and on this view model, and report
' the old value through PropertyModified. The companion _Label, _ToolTip, _Formatted, _IsChecked
' and _Visible properties let user-defined overrides win, and otherwise fall back to language
' strings or default rules. The setters raise change notifications for the companions that depend
' on the value, so bound controls refresh together.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.SessionManager
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading

Partial Public Class WorkingTimeViewModel


    ''' <summary>
    ''' The field name string here must match every literal used by this property and its
    ''' companions: ChangePropertyValue, RaisePropertyChanged, PropertyModified,
    ''' UserCodeCheckVisibility, UserGetLabelDsc and the lookup GetValue call. If one is renamed
    ''' without the others, that call addresses a different name.
    ''' </summary>
    <VSEditor("tblWorkingTime", "MondayAMFinish")>
    Public Property MondayAMFinish As Date?
        Get
            ' In design mode neither ItemModel nor the lookup is read, and a fixed date is
            ' returned so bound controls have a value to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ItemModel takes precedence. When it and LKWorkingTimeViewModel are both set, the
            ' lookup is never consulted.
            If ItemModel IsNot Nothing Then
                Return ItemModel.MondayAMFinish
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' The lookup is read by field name, and the type argument must match the stored
                ' type, here a nullable Date.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("MondayAMFinish")
            Else
                ' With no source at all the field reads as null. That makes
                ' MondayAMFinish_IsChecked False and, in AddNew mode, MondayAMFinish_Visible
                ' False.
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Without an ItemModel the assignment is dropped entirely: nothing is stored, flagged
            ' or reported. A lookup-only instance therefore cannot be changed through this
            ' property.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the change, so PropertyModified receives what
                ' was there rather than the new value.
                Dim curValue = ItemModel.MondayAMFinish
                ' Notifications for the field and its derived _Formatted and _Visible properties
                ' go out only when ChangePropertyValue returns True. _Visible is included because
                ' in AddNew mode it depends on whether this value is null.
                If ChangePropertyValue(ItemModel.MondayAMFinish, value, "MondayAMFinish") Then
                    RaisePropertyChanged("MondayAMFinish")
                    RaisePropertyChanged("MondayAMFinish_Formatted")
                    RaisePropertyChanged("MondayAMFinish_Visible")
                End If
                ' The bookkeeping from here on runs whether or not ChangePropertyValue reported a
                ' change. Assigning the same value again still marks the model, the collection and
                ' this view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is True, so a detached view
                ' model flags itself without reaching any collection.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified is called last, after the model and all flags are updated, and
                ' receives the value captured before the change.
                PropertyModified("MondayAMFinish", curValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance and fills strReturn when it returns True. Otherwise
    ''' the language lookup is keyed by the bare field name, with the spaced literal passed as its
    ''' second argument.
    ''' </summary>
    Public ReadOnly Property MondayAMFinish_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("MondayAMFinish", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("MondayAMFinish", "Monday AMFinish")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' Presents the nullable date as a checkbox: it is checked whenever any date is present,
    ''' whatever its value.
    ''' </summary>
    Public Property MondayAMFinish_IsChecked As Boolean
        Get
            Return If(MondayAMFinish Is Nothing, False, True)
        End Get
        Set(value As Boolean)
            Dim curValue As Boolean
            ' The current state is read through the public getter. In design mode it therefore
            ' comes out True, and without ItemModel it reflects the lookup's value.
            Dim tmp As Date? = MondayAMFinish
            curValue = If(tmp Is Nothing, False, True)
            ' Checking stores today's date with the time cleared, and unchecking stores null. The
            ' CType is required because If(cond, Date, Nothing) would otherwise be typed Date, and
            ' the false branch would become Date.MinValue instead of null. Checking a box that is
            ' already checked replaces the existing date with today's.
            MondayAMFinish = If(value = True, System.DateTime.Now.Date, CType(Nothing, Date?))
            ' The assignment above goes through the MondayAMFinish setter, which raises its own
            ' notifications when the value changes. These two are raised unconditionally, even
            ' when nothing was stored because ItemModel is absent.
            RaisePropertyChanged("MondayAMFinish_IsChecked")
            RaisePropertyChanged("MondayAMFinish_Visible")
            ' Reported under the _IsChecked name with the Boolean state from before the
            ' assignment. This is separate from the field-named PropertyModified call the field
            ' setter makes when ItemModel is present.
            PropertyModified("MondayAMFinish_IsChecked", curValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property MondayAMFinish_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides first; only Notspecified falls through to the
            ' default rule based on ViewMode.
            Select Case UserCodeCheckVisibility("MondayAMFinish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' When a record is being added, an empty date hides the control until it
                        ' has a value. Example: in AddNew with the field null this returns False;
                        ' setting _IsChecked to True stores today's date, and the next read
                        ' returns True.
                        Case TortenixCoreEnums.ViewModeEnum.AddNew
                            If MondayAMFinish Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Any mode other than AddNew shows the field regardless of its value.
                            Return True
                    End Select
                Case Else ' should never happen
                    ' Any result outside the three handled values hides the control rather than
                    ' showing it.
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MondayAMFinish_ToolTip As String
        Get
            ' UserDefinedToolTip is consulted first. VB's = comparison treats Nothing as equal to
            ' "", so a null result also falls through to the language lookup keyed with the
            ' _ToolTip suffix.
            Dim strReturn As String = UserDefinedToolTip("MondayAMFinish")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("MondayAMFinish_ToolTip", "Enter Monday AMFinish")
            End If
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise a non-null date is formatted as day,
    ''' abbreviated month and two-digit year, dropping the time of day, and a null date yields an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property MondayAMStart_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("MondayAMStart", strRet) = False Then
                If MondayAMStart.HasValue Then
                    ' The month abbreviation follows CurrentUICulture rather than CurrentCulture,
                    ' so the text tracks the interface language. Under an English UI culture the
                    ' design-mode date comes out as 01-Jan-00.
                    strRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayAMStart)
                End If
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Same read order and write bookkeeping as MondayAMFinish. Every string literal in this block
    ''' is MondayAMStart, and they must stay in step with each other.
    ''' </summary>
    <VSEditor("tblWorkingTime", "MondayAMStart")>
    Public Property MondayAMStart As Date?
        Get
            ' This fixed design-mode date is what MondayAMStart_Formatted and
            ' MondayAMStart_IsChecked see in the designer, so the checkbox reads as checked there.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.MondayAMStart
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("MondayAMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.MondayAMStart
                ' MondayAMStart_Formatted is computed at read time from this value rather than
                ' cached, so it is raised here for the bound text to re-read it.
                If ChangePropertyValue(ItemModel.MondayAMStart, value, "MondayAMStart") Then
                    RaisePropertyChanged("MondayAMStart")
                    RaisePropertyChanged("MondayAMStart_Formatted")
                    RaisePropertyChanged("MondayAMStart_Visible")
                End If
                ItemModel.MarkAsModified()
                ' The collection flag is raised before this view model's own flag. Both are set on
                ' every assignment that reaches this block.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("MondayAMStart", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MondayAMStart_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("MondayAMStart", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("MondayAMStart", "Monday AMStart")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' Unchecking sets MondayAMStart to null through its setter, which in AddNew mode makes
    ''' MondayAMStart_Visible False. The explicit _Visible notification in the setter below makes
    ''' the UI re-query it.
    ''' </summary>
    Public Property MondayAMStart_IsChecked As Boolean
        Get
            Return If(MondayAMStart Is Nothing, False, True)
        End Get
        Set(value As Boolean)
            Dim curValue As Boolean
            Dim tmp As Date? = MondayAMStart
            curValue = If(tmp Is Nothing, False, True)
            ' The time of day is cleared by .Date, so a freshly checked value always sits at
            ' midnight of the current day.
            MondayAMStart = If(value = True, System.DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("MondayAMStart_IsChecked")
            RaisePropertyChanged("MondayAMStart_Visible")
            PropertyModified("MondayAMStart_IsChecked", curValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property MondayAMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MondayAMStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: with Notspecified and a null MondayAMStart, AddNew returns False
                    ' while every other mode returns True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddNew
                            If MondayAMStart Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MondayAMStart_ToolTip As String
        Get
            ' An empty user tooltip falls back to the key MondayAMStart_ToolTip. The literal
            ' passed alongside it is prefixed with Enter, unlike the label's literal.
            Dim strReturn As String = UserDefinedToolTip("MondayAMStart")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("MondayAMStart_ToolTip", "Enter Monday AMStart")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean field. It has no _Formatted or _IsChecked companion, and its setter raises
    ''' only its own notification, because MondayPM_Visible never reads MondayPM.
    ''' </summary>
    <VSEditor("tblWorkingTime", "MondayPM")>
    Public Property MondayPM As Boolean
        Get
            ' Design mode reports False here, unlike the date fields, which report a fixed date.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.MondayPM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' GetValue is asked for Boolean here. The type argument differs from the date
                ' fields and must match the stored type.
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("MondayPM")
            Else
                ' For a Boolean property, returning Nothing yields False, so with no model or
                ' lookup the flag reads as unchecked.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.MondayPM
                ' Only MondayPM itself is raised on a change: no companion property is derived
                ' from this value.
                If ChangePropertyValue(ItemModel.MondayPM, value, "MondayPM") Then
                    RaisePropertyChanged("MondayPM")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The old Boolean is reported even when the new value equals it, since this call
                ' sits outside the ChangePropertyValue test.
                PropertyModified("MondayPM", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MondayPM_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("MondayPM", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("MondayPM", "Monday PM")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property MondayPM_Visible As Boolean
        Get
            ' With Notspecified, the inner Select has only Case Else, so every ViewMode, AddNew
            ' included, shows this flag. Only an explicit Hide or an unhandled result hides it.
            Select Case UserCodeCheckVisibility("MondayPM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MondayPM_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip("MondayPM")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("MondayPM_ToolTip", "Enter Monday PM")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Reads through the MondayPMFinish getter, so it follows the same source order: ItemModel
    ''' first, then the lookup, and an empty string when neither yields a date.
    ''' </summary>
    Public ReadOnly Property MondayPMFinish_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("MondayPMFinish", strRet) = False Then
                If MondayPMFinish.HasValue Then
                    strRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayPMFinish)
                End If
            End If
            Return strRet
        End Get
    End Property
    <VSEditor("tblWorkingTime", "MondayPMFinish")>
    Public Property MondayPMFinish As Date?
        Get
            ' Same fixed date as the other date fields; in the designer MondayPMFinish_Formatted
            ' and the checkbox both show a value.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.MondayPMFinish
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("MondayPMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.MondayPMFinish
                ' MondayPMFinish_IsChecked is not among the names raised here; it is raised only
                ' from its own setter.
                If ChangePropertyValue(ItemModel.MondayPMFinish, value, "MondayPMFinish") Then
                    RaisePropertyChanged("MondayPMFinish")
                    RaisePropertyChanged("MondayPMFinish_Formatted")
                    RaisePropertyChanged("MondayPMFinish_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                ' The view-model flag is set even when the collection flag is skipped because the
                ' instance is detached.
                Me.Modified = True
                PropertyModified("MondayPMFinish", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MondayPMFinish_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("MondayPMFinish", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("MondayPMFinish", "Monday PMFinish")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' Example: the field holds a date and the user unchecks. curValue is True and the field is set
    ''' to null; the field setter raises the field, _Formatted and _Visible. Then _IsChecked and
    ''' _Visible are raised again, and PropertyModified receives True as the old state.
    ''' </summary>
    Public Property MondayPMFinish_IsChecked As Boolean
        Get
            Return If(MondayPMFinish Is Nothing, False, True)
        End Get
        Set(value As Boolean)
            Dim curValue As Boolean
            Dim tmp As Date? = MondayPMFinish
            curValue = If(tmp Is Nothing, False, True)
            MondayPMFinish = If(value = True, System.DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("MondayPMFinish_IsChecked")
            RaisePropertyChanged("MondayPMFinish_Visible")
            PropertyModified("MondayPMFinish_IsChecked", curValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property MondayPMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MondayPMFinish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddNew
                            ' A null MondayPMFinish during AddNew hides the control even though
                            ' the user has not hidden it through UserCodeCheckVisibility.
                            If MondayPMFinish Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MondayPMFinish_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip("MondayPMFinish")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("MondayPMFinish_ToolTip", "Enter Monday PMFinish")
            End If
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' A null MondayPMStart yields an empty string rather than placeholder text, so the bound text
    ''' is blank while the checkbox is clear.
    ''' </summary>
    Public ReadOnly Property MondayPMStart_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("MondayPMStart", strRet) = False Then
                If MondayPMStart.HasValue Then
                    strRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayPMStart)
                End If
            End If
            Return strRet
        End Get
    End Property
    <VSEditor("tblWorkingTime", "MondayPMStart")>
    Public Property MondayPMStart As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.MondayPMStart
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' The lookup key must be spelled exactly as the field name; a different spelling
                ' reaches a different value in LKWorkingTimeViewModel.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("MondayPMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.MondayPMStart
                ' Notifications go out only on a reported change, but the modified flags that
                ' follow are set on every assignment.
                If ChangePropertyValue(ItemModel.MondayPMStart, value, "MondayPMStart") Then
                    RaisePropertyChanged("MondayPMStart")
                    RaisePropertyChanged("MondayPMStart_Formatted")
                    RaisePropertyChanged("MondayPMStart_Visible")
                End If
                ' MarkAsModified flags the model itself, and Me.Modified below flags this view
                ' model; both are set here.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("MondayPMStart", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MondayPMStart_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("MondayPMStart", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("MondayPMStart", "Monday PMStart")
            End If
            Return strReturn

        End Get
    End Property
    Public Property MondayPMStart_IsChecked As Boolean
        Get
            Return If(MondayPMStart Is Nothing, False, True)
        End Get
        Set(value As Boolean)
            Dim curValue As Boolean
            Dim tmp As Date? = MondayPMStart
            curValue = If(tmp Is Nothing, False, True)
            ' The assignment goes through the public MondayPMStart setter. Without an ItemModel
            ' nothing is stored, yet the notifications and PropertyModified below still run.
            MondayPMStart = If(value = True, System.DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("MondayPMStart_IsChecked")
            RaisePropertyChanged("MondayPMStart_Visible")
            PropertyModified("MondayPMStart_IsChecked", curValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property MondayPMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MondayPMStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddNew
                            ' Example: in AddNew, once MondayPMStart_IsChecked is set to True,
                            ' MondayPMStart holds today's date and this check returns True.
                            If MondayPMStart Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MondayPMStart_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip("MondayPMStart")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("MondayPMStart_ToolTip", "Enter Monday PMStart")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Mirrors MondayPM: a Boolean read from ItemModel or the lookup, and False in design mode or
    ''' when no source exists.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SaturdayAM")>
    Public Property SaturdayAM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.SaturdayAM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("SaturdayAM")
            Else
                ' Nothing converts to False for this Boolean return.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.SaturdayAM
                ' On a real change only SaturdayAM is raised; SaturdayAM_Visible does not depend
                ' on this value.
                If ChangePropertyValue(ItemModel.SaturdayAM, value, "SaturdayAM") Then
                    RaisePropertyChanged("SaturdayAM")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("SaturdayAM", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SaturdayAM_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("SaturdayAM", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SaturdayAM", "Saturday AM")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SaturdayAM_Visible As Boolean
        Get
            ' With Notspecified the result is True for every ViewMode, so this flag stays visible
            ' while adding a record, unlike the date fields, which AddNew hides when empty.
            Select Case UserCodeCheckVisibility("SaturdayAM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SaturdayAM_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip("SaturdayAM")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("SaturdayAM_ToolTip", "Enter Saturday AM")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' A null SaturdayAMFinish gives an empty string. A user formatter returning True overrides
    ''' even a null value, because the HasValue test is applied only on the fallback path.
    ''' </summary>
    Public ReadOnly Property SaturdayAMFinish_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("SaturdayAMFinish", strRet) = False Then
                If SaturdayAMFinish.HasValue Then
                    strRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayAMFinish)
                End If
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' The getter, setter and companions follow the same pattern as the Monday date fields; every
    ''' literal in this block names SaturdayAMFinish.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SaturdayAMFinish")>
    Public Property SaturdayAMFinish As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.SaturdayAMFinish
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SaturdayAMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.SaturdayAMFinish
                ' The raised names must match the companion property names exactly, or bound
                ' controls for _Formatted and _Visible will not refresh.
                If ChangePropertyValue(ItemModel.SaturdayAMFinish, value, "SaturdayAMFinish") Then
                    RaisePropertyChanged("SaturdayAMFinish")
                    RaisePropertyChanged("SaturdayAMFinish_Formatted")
                    RaisePropertyChanged("SaturdayAMFinish_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("SaturdayAMFinish", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SaturdayAMFinish_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("SaturdayAMFinish", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SaturdayAMFinish", "Saturday AMFinish")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' Checked is equivalent to SaturdayAMFinish holding any date; the getter does not compare the
    ''' date to today.
    ''' </summary>
    Public Property SaturdayAMFinish_IsChecked As Boolean
        Get
            Return If(SaturdayAMFinish Is Nothing, False, True)
        End Get
        Set(value As Boolean)
            Dim curValue As Boolean
            Dim tmp As Date? = SaturdayAMFinish
            curValue = If(tmp Is Nothing, False, True)
            ' Example: a stored Saturday finish date set on an earlier day becomes today's date if
            ' the box is set to True again, since the value is replaced rather than kept.
            SaturdayAMFinish = If(value = True, System.DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("SaturdayAMFinish_IsChecked")
            RaisePropertyChanged("SaturdayAMFinish_Visible")
            PropertyModified("SaturdayAMFinish_IsChecked", curValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SaturdayAMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SaturdayAMFinish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddNew
                            ' During AddNew the control appears only once SaturdayAMFinish holds a
                            ' date, for instance after its checkbox is ticked.
                            If SaturdayAMFinish Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SaturdayAMFinish_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip("SaturdayAMFinish")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("SaturdayAMFinish_ToolTip", "Enter Saturday AMFinish")
            End If
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' Same formatting path as the other _Formatted properties: the user formatter first, then the
    ''' culture-aware day-month-year text, then an empty string for null.
    ''' </summary>
    Public ReadOnly Property SaturdayAMStart_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("SaturdayAMStart", strRet) = False Then
                If SaturdayAMStart.HasValue Then
                    strRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayAMStart)
                End If
            End If
            Return strRet
        End Get
    End Property
    <VSEditor("tblWorkingTime", "SaturdayAMStart")>
    Public Property SaturdayAMStart As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.SaturdayAMStart
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' In the lookup branch the value is read, but the setter below cannot write it
                ' back, because it requires ItemModel.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SaturdayAMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curValue = ItemModel.SaturdayAMStart
                ' When ChangePropertyValue returns False, none of these three notifications go
                ' out, yet PropertyModified below still reports the captured old value.
                If ChangePropertyValue(ItemModel.SaturdayAMStart, value, "SaturdayAMStart") Then
                    RaisePropertyChanged("SaturdayAMStart")
                    RaisePropertyChanged("SaturdayAMStart_Formatted")
                    RaisePropertyChanged("SaturdayAMStart_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("SaturdayAMStart", curValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SaturdayAMStart_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("SaturdayAMStart", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SaturdayAMStart", "Saturday AMStart")
            End If
            Return strReturn

        End Get
    End Property
    ''' <summary>
    ''' The getter re-reads SaturdayAMStart on each call, so the checkbox state is derived from the
    ''' value and never stored separately.
    ''' </summary>
    Public Property SaturdayAMStart_IsChecked As Boolean
        Get
            Return If(SaturdayAMStart Is Nothing, False, True)
        End Get
        Set(value As Boolean)
            Dim curValue As Boolean
            Dim tmp As Date? = SaturdayAMStart
            curValue = If(tmp Is Nothing, False, True)
            ' Unchecking stores a true null through the CType, which is what lets
            ' SaturdayAMStart_Formatted return an empty string and SaturdayAMStart_Visible hide
            ' the control in AddNew mode.
            SaturdayAMStart = If(value = True, System.DateTime.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("SaturdayAMStart_IsChecked")
            RaisePropertyChanged("SaturdayAMStart_Visible")
            PropertyModified("SaturdayAMStart_IsChecked", curValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets whether the control should show according to Sekur and other criteria.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SaturdayAMStart_Visible As Boolean
        Get
            ' An explicit Show from UserCodeCheckVisibility displays the control even in AddNew
            ' with a null SaturdayAMStart; only Notspecified applies the null test.
            Select Case UserCodeCheckVisibility("SaturdayAMStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddNew
                            If SaturdayAMStart Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else ' should never happen
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' When a user tooltip is defined it is returned unchanged; the language lookup runs only for
    ''' an empty or null result.
    ''' </summary>
    Public ReadOnly Property SaturdayAMStart_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip("SaturdayAMStart")

            If strReturn = "" Then
                strReturn = XperiosLanguage.GetLanguageString("SaturdayAMStart_ToolTip", "Enter Saturday AMStart")
            End If
            Return strReturn
        End Get
    End Property
End Class
