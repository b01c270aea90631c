' Wraps one report-pupil record, selected by debtor, for display and editing in a list. Each model
' field appears as a bindable property, with a label, a visibility rule and a tool tip; dates also
' get display text, and nullable fields get a checkbox-style IsChecked switch. In design mode the
' getters return fixed placeholder values, and otherwise they read from ItemModel. Writes go
' through ChangePropertyValue and raise change notices only on a real change, but every accepted
' write flags the model, this item and (when attached) the parent collection as modified, then
' records the prior value with PropertyModified. The constructor links the item to its typed
' parent collection, so Attached, ParentCollection and the parent-hierarchy lookups all depend on
' it.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ReportPupil_SelectReportDataByDebtorViewModel
    Inherits ListItemBaseViewModel
#Region "Collection & Model Accessor Routines"


    ''' <summary>Get a reference to the parent Collection so that this ViewModel can be treated as a member of the Collection with respect to parent-child relationships.</summary>
    Public ReadOnly Property ParentCollection As ReportPupil_SelectReportDataByDebtorViewModelCollection
        Get
            ' Narrows the base-class ParentListCollection link to the typed collection, which
            ' gives access to Modified, VmList and the parent-hierarchy lookups. The constructor
            ' assigns that link only outside design mode. Code that reaches it either checks it
            ' for Nothing first (the parent-hierarchy properties) or guards with Attached (the
            ' setters).
            Return ParentListCollection
        End Get
    End Property

#Region "Property Model as a desired Type"

    ''' <summary>
    ''' Typed view of ItemModelBase, through which every mapped property reads and writes. Each
    ''' getter and setter checks it for Nothing first, so an item without a model reads as empty and
    ''' ignores all writes without raising an error.
    ''' </summary>
    Public Property ItemModel As ReportPupil_SelectReportDataByDebtorModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ReportPupil_SelectReportDataByDebtorModel)
            ItemModelBase = value
        End Set
    End Property
#End Region
#End Region

#Region "Mapped Model Properties"

    ''' <summary>Define the Activity Plan Dsc property</summary>
    <VSEditor("tblActivityPlan", "", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' The design-mode test comes before any model access, so a designer surface gets a
            ' fixed placeholder string even though no model exists.
            If Bootstrapper.IsDesignMode = True Then

                Return "(ActivityPlanDsc Value)"

            Else

                ' With no model the getter returns Nothing. VB string comparison treats Nothing as
                ' equal to "", so ActivityPlanDsc_Visible counts this case as empty.
                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.ActivityPlanDsc

            End If
        End Get
        Set(value As String)
            ' An assignment of Nothing is dropped completely: the stored text is kept, and no
            ' modified flag or change record is produced. To blank the field a caller must assign
            ' "" instead.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives the value as it was before this assignment and not the new one.
            Dim LastValue As String = ItemModel.ActivityPlanDsc
            ' ChangePropertyValue receives the model property, the new value and the field name,
            ' and reports whether a change occurred. The change is announced to bindings only on
            ' True.
            If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") = True Then
                RaisePropertyChanged("ActivityPlanDsc")
            End If
            ' These three modified flags sit outside the If above, so they are set on every
            ' accepted assignment, including one that repeats the current value. The collection's
            ' flag is touched only when the constructor attached this item to it.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The change record is made last, after the model, collection and item flags are all
            ' set, and carries the field name and the pre-assignment value.
            PropertyModified(Of String)("ActivityPlanDsc", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the ActivityPlanDsc property.</summary>
    ''' <Tags>PropertyLabel,ActivityPlanDsc,FI:TW||vbCrLf||</Tags>
    ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc through its second argument and returns True when it
            ' supplies a label. On False the language table is asked for the "ActivityPlanDsc"
            ' key, with "Activity Plan" as the fallback text.
            If UserGetLabelDsc("ActivityPlanDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the ActivityPlanDsc is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' The result of UserCodeCheckVisibility decides visibility: Hidden gives False and
            ' Visible gives True. EmptyValuesHidden hides the field only in view-only mode when it
            ' is empty. Any other result hides it.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Nothing and "" both compare equal to "" here, so a missing model or
                        ' blank text hides the field in view-only mode. A value of a single space
                        ' is not equal to "" and stays visible.
                        If ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any view mode other than ViewOnly, an EmptyValuesHidden field is
                        ' shown whether or not it has a value.
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>Return the Tool Tip text to be used for the ActivityPlanDsc Property</summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim ToolTipString As String

            ' A user-defined tip takes priority. When UserDefinedToolTip gives back "" (or
            ' Nothing, which compares equal to ""), the generic "Enter ActivityPlanDsc" text is
            ' used.
            ToolTipString = UserDefinedToolTip("ActivityPlanDsc")

            If ToolTipString = "" Then
                ToolTipString = "Enter ActivityPlanDsc"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Attended Sessions Count property</summary>
    <VSEditor("", "AttendedSessionsCount")>
    Public Property AttendedSessionsCount As System.Nullable(Of Integer)
        Get
            
                ' Design mode returns 1 as a sample count, so the designer shows a number instead
                ' of an empty box.
                If Bootstrapper.IsDesignMode = True Then
                    
                    Return 1
                    
                Else

                    If ItemModel Is Nothing Then
                        Return Nothing
                    End If

                    ' The model's nullable is unwrapped without substitution: a missing value
                    ' stays Nothing, a stored value is returned as it is, and a missing model also
                    ' reads as Nothing.
                    If ItemModel.AttendedSessionsCount.HasValue = True Then
                        Return ItemModel.AttendedSessionsCount.Value
                    Else
                        Return Nothing
                    End If
                    
                End If
            
            
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Unlike the string setters there is no Nothing guard on the value, so assigning
            ' Nothing clears the count. Only a missing model stops the write.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As System.Nullable(Of Integer) = ItemModel.AttendedSessionsCount
            If ChangePropertyValue(ItemModel.AttendedSessionsCount, value, "AttendedSessionsCount") = True Then
                RaisePropertyChanged("AttendedSessionsCount")
                ' The visibility notice is raised as well because the EmptyValuesHidden rule reads
                ' this count. The IsChecked notice is not raised here, even though
                ' AttendedSessionsCount_IsChecked derives from HasValue.
                RaisePropertyChanged("AttendedSessionsCount_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Nullable(Of Integer))("AttendedSessionsCount", LastValue, True)

        End Set
    End Property

    ''' <summary>Return a label for the AttendedSessionsCount property.</summary>
    ''' <Tags>PropertyLabel,AttendedSessionsCount,FI:TW||vbCrLf||</Tags>
    ReadOnly Property AttendedSessionsCount_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Same label lookup as the other fields. The fallback text for the
            ' "AttendedSessionsCount" key is "Attended Sessions Count".
            If UserGetLabelDsc("AttendedSessionsCount", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AttendedSessionsCount", "Attended Sessions Count")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style view of whether the count has a value. Reading it just reports HasValue on
    ''' the current count, which is False when there is no model.
    ''' </summary>
    Public Property AttendedSessionsCount_IsChecked As Boolean
    Get
        Return AttendedSessionsCount.HasValue
    End Get
    Set(value As Boolean)
        ' The checked state is captured before any change, so PropertyModified receives the state
        ' from before this assignment.
        Dim LastValue As Boolean = AttendedSessionsCount.HasValue
        ' Unchecking clears the count through the AttendedSessionsCount setter, which sets its own
        ' modified flags and change record. Checking leaves the count untouched, so checking an
        ' empty count still reads back as unchecked.
        If value = False Then
            AttendedSessionsCount = Nothing
        Else
        End If
        
        ' Both notices and the change record happen on every assignment, including one that left
        ' the count unchanged.
        RaisePropertyChanged("AttendedSessionsCount_IsChecked")
        RaisePropertyChanged("AttendedSessionsCount_Visible")
        PropertyModified(Of Boolean)("AttendedSessionsCount_IsChecked", LastValue, True)

    End Set
    End Property

    ''' <summary>Determine if the AttendedSessionsCount is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property AttendedSessionsCount_Visible As Boolean
        Get
            ' Same visibility decision as for the text fields; only the EmptyValuesHidden branch
            ' below differs for a nullable number.
            Select Case UserCodeCheckVisibility("AttendedSessionsCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' The lifted nullable comparison makes three cases. A count of 0 makes the
                        ' test True and hides the field in view-only mode. With no value the
                        ' comparison yields Nothing, which If treats as False, so the field is
                        ' shown. Any other count, for example 5, is also shown.
                        If AttendedSessionsCount = 0 Then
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

    ''' <summary>Return the Tool Tip text to be used for the AttendedSessionsCount Property</summary>
    Public ReadOnly Property AttendedSessionsCount_ToolTip As String
        Get
            Dim ToolTipString As String

            ' The tip lookup uses the "AttendedSessionsCount" key. An empty or Nothing result
            ' falls back to the generic prompt.
            ToolTipString = UserDefinedToolTip("AttendedSessionsCount")

            If ToolTipString = "" Then
                ToolTipString = "Enter AttendedSessionsCount"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the End Assessment Code property</summary>
    <VSEditor("", "", MaxLength:=10)>
    Public Property EndAssessmentCode As String
        Get
            ' Fixed placeholder for the designer. No model is read in design mode.
            If Bootstrapper.IsDesignMode = True Then

                Return "(EndAssessmentCode Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.EndAssessmentCode

            End If
        End Get
        Set(value As String)
            ' As with the other text fields, assigning Nothing leaves the stored code untouched
            ' and marks nothing modified.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.EndAssessmentCode
            If ChangePropertyValue(ItemModel.EndAssessmentCode, value, "EndAssessmentCode") = True Then
                RaisePropertyChanged("EndAssessmentCode")
                ' Unlike ActivityPlanDsc, this setter also re-announces EndAssessmentCode_Visible,
                ' so a view-only EmptyValuesHidden binding is re-evaluated when the code changes
                ' between empty and non-empty.
                RaisePropertyChanged("EndAssessmentCode_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("EndAssessmentCode", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the EndAssessmentCode property.</summary>
    ''' <Tags>PropertyLabel,EndAssessmentCode,FI:TW||vbCrLf||</Tags>
    ReadOnly Property EndAssessmentCode_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The language-table fallback text for this key is "End Assessment Code".
            If UserGetLabelDsc("EndAssessmentCode", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("EndAssessmentCode", "End Assessment Code")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the EndAssessmentCode is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property EndAssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndAssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A blank code, a Nothing code and a missing model all count as empty and
                        ' are hidden in view-only mode.
                        If EndAssessmentCode = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the EndAssessmentCode Property</summary>
    Public ReadOnly Property EndAssessmentCode_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("EndAssessmentCode")

            If ToolTipString = "" Then
                ToolTipString = "Enter EndAssessmentCode"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the End Assessment Code Date property</summary>
    Public ReadOnly Property EndAssessmentCodeDate_Formatted As String
    Get
        
            ' Starts as "", which is what gets returned when no user format applies and the date
            ' has no value.
            Dim FormattedValue As String = ""

            ' UserGetFormattedValue can supply the whole display string for this field. The
            ' built-in format is used only when it returns False.
            If UserGetFormattedValue("EndAssessmentCodeDate", FormattedValue) = False Then
                If EndAssessmentCodeDate.HasValue = True Then

                    ' The format gives a two-digit day, the month abbreviation of the current UI
                    ' culture and a two-digit year, separated by hyphens. Any time of day is
                    ' dropped from the display.
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndAssessmentCodeDate)

                End If
            End If

            Return FormattedValue

    End Get
    End Property
    
    ''' <summary>Define the End Assessment Code Date property</summary>
    <VSEditor("", "EndAssessmentCodeDate")>
    Public Property EndAssessmentCodeDate As System.Nullable(Of Date)
        Get
            
                ' Design mode returns a fixed sample date built with CDate from literal text, so
                ' the designer shows a formatted date without a model.
                If Bootstrapper.IsDesignMode = True Then
                    
                    Return CDate("01-Jan-2000")
                    
                Else

                    If ItemModel Is Nothing Then
                        Return Nothing
                    End If

                    ' The model's nullable is passed through unchanged: no value gives Nothing,
                    ' and a missing model also gives Nothing.
                    If ItemModel.EndAssessmentCodeDate.HasValue = True Then
                        Return ItemModel.EndAssessmentCodeDate.Value
                    Else
                        Return Nothing
                    End If
                    
                End If
            
            
        End Get
        Set(value As System.Nullable(Of Date))
            ' Nothing is accepted and clears the date. Only a missing model blocks the write.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As System.Nullable(Of Date) = ItemModel.EndAssessmentCodeDate
            If ChangePropertyValue(ItemModel.EndAssessmentCodeDate, value, "EndAssessmentCodeDate") = True Then
                RaisePropertyChanged("EndAssessmentCodeDate")
                ' The formatted text and the visibility both derive from this date, so they are
                ' re-announced together with it. Otherwise a bound display string would keep
                ' showing the old date.
                RaisePropertyChanged("EndAssessmentCodeDate_Formatted")
                RaisePropertyChanged("EndAssessmentCodeDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Nullable(Of Date))("EndAssessmentCodeDate", LastValue, True)

        End Set
    End Property

    ''' <summary>Return a label for the EndAssessmentCodeDate property.</summary>
    ''' <Tags>PropertyLabel,EndAssessmentCodeDate,FI:TW||vbCrLf||</Tags>
    ReadOnly Property EndAssessmentCodeDate_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for this key is "End Assessment Code Date".
            If UserGetLabelDsc("EndAssessmentCodeDate", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("EndAssessmentCodeDate", "End Assessment Code Date")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style switch for the date. It reads back as checked exactly when the date has a
    ''' value.
    ''' </summary>
    Public Property EndAssessmentCodeDate_IsChecked As Boolean
    Get
        Return EndAssessmentCodeDate.HasValue
    End Get
    Set(value As Boolean)
        ' The prior checked state is captured before the date setter runs, because that setter
        ' changes HasValue.
        Dim LastValue As Boolean = EndAssessmentCodeDate.HasValue
        If value = False Then
            EndAssessmentCodeDate = Nothing
        Else
            ' Checking always writes today's date with the time cut to midnight, even when a date
            ' is already stored, so re-checking a checked box replaces the existing date with
            ' today.
            EndAssessmentCodeDate = Date.Now.Date
        End If
        
        ' These notices and the change record run for both branches. The date setter has already
        ' announced the date, its formatted text and its visibility.
        RaisePropertyChanged("EndAssessmentCodeDate_IsChecked")
        RaisePropertyChanged("EndAssessmentCodeDate_Visible")
        PropertyModified(Of Boolean)("EndAssessmentCodeDate_IsChecked", LastValue, True)

    End Set
    End Property

    ''' <summary>Determine if the EndAssessmentCodeDate is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property EndAssessmentCodeDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndAssessmentCodeDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' For dates, empty means no value. There is no comparison against a
                        ' default date, so any stored date is shown in view-only mode.
                        If EndAssessmentCodeDate.HasValue = False Then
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

    ''' <summary>Return the Tool Tip text to be used for the EndAssessmentCodeDate Property</summary>
    Public ReadOnly Property EndAssessmentCodeDate_ToolTip As String
        Get
            Dim ToolTipString As String

            ' The tip is looked up under "EndAssessmentCodeDate". The generic prompt is used when
            ' no user tip exists.
            ToolTipString = UserDefinedToolTip("EndAssessmentCodeDate")

            If ToolTipString = "" Then
                ToolTipString = "Enter EndAssessmentCodeDate"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the First Name property</summary>
    <VSEditor("", "", MaxLength:=30)>
    Public Property FirstName As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(FirstName Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.FirstName

            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so the stored first name stays as it was and no
            ' modified flag is set.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") = True Then
                ' Only FirstName is announced. FirstName_Visible is not re-raised here, although
                ' the EmptyValuesHidden rule reads this value.
                RaisePropertyChanged("FirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("FirstName", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the FirstName property.</summary>
    ''' <Tags>PropertyLabel,FirstName,FI:TW||vbCrLf||</Tags>
    ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for the "FirstName" key is "First Name".
            If UserGetLabelDsc("FirstName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the FirstName is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Nothing and "" both count as empty, so a record without a first name is
                        ' hidden in view-only mode under EmptyValuesHidden.
                        If FirstName = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the FirstName Property</summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ToolTipString As String

            ' A user tip for "FirstName" takes priority over the generic "Enter FirstName" prompt.
            ToolTipString = UserDefinedToolTip("FirstName")

            If ToolTipString = "" Then
                ToolTipString = "Enter FirstName"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Last Name property</summary>
    <VSEditor("", "", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then

                Return "(LastName Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.LastName

            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the stored last name and all modified flags untouched.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, value, "LastName") = True Then
                ' As with FirstName, only the value itself is announced; LastName_Visible is not
                ' raised here.
                RaisePropertyChanged("LastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("LastName", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the LastName property.</summary>
    ''' <Tags>PropertyLabel,LastName,FI:TW||vbCrLf||</Tags>
    ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for this key is "Last Name".
            If UserGetLabelDsc("LastName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the LastName is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' An empty or missing last name hides the field only in view-only mode
                        ' under EmptyValuesHidden.
                        If LastName = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the LastName Property</summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("LastName")

            If ToolTipString = "" Then
                ToolTipString = "Enter LastName"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Report Authorised By property</summary>
    <VSEditor("tblReportPupil", "")>
    Public Property ReportAuthorisedBy As System.Nullable(Of Guid)
        Get
            
                ' Design mode returns a fixed placeholder identifier parsed from literal text, not
                ' a model value.
                If Bootstrapper.IsDesignMode = True Then
                    
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                    
                Else

                    If ItemModel Is Nothing Then
                        Return Nothing
                    End If

                    ' A missing model and a model with no value both read as Nothing, so callers
                    ' cannot tell the two apart through this property.
                    If ItemModel.ReportAuthorisedBy.HasValue = True Then
                        Return ItemModel.ReportAuthorisedBy.Value
                    Else
                        Return Nothing
                    End If
                    
                End If
            
            
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Nothing is accepted and clears the reference. Only a missing model blocks the write.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As System.Nullable(Of Guid) = ItemModel.ReportAuthorisedBy
            If ChangePropertyValue(ItemModel.ReportAuthorisedBy, value, "ReportAuthorisedBy") = True Then
                RaisePropertyChanged("ReportAuthorisedBy")
                ' Visibility is re-announced because the EmptyValuesHidden rule tests HasValue on
                ' this property.
                RaisePropertyChanged("ReportAuthorisedBy_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Nullable(Of Guid))("ReportAuthorisedBy", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the ReportAuthorisedBy property.</summary>
    ''' <Tags>PropertyLabel,ReportAuthorisedBy,FI:TW||vbCrLf||</Tags>
    ReadOnly Property ReportAuthorisedBy_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for this key is "Report Authorised By".
            If UserGetLabelDsc("ReportAuthorisedBy", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style view of whether an identifier is stored.
    ''' </summary>
    Public Property ReportAuthorisedBy_IsChecked As Boolean
    Get
        Return ReportAuthorisedBy.HasValue
    End Get
    Set(value As Boolean)
        ' The prior state is captured before either branch can run the ReportAuthorisedBy setter.
        Dim LastValue As Boolean = ReportAuthorisedBy.HasValue
        If value = False Then
            ReportAuthorisedBy = Nothing
        Else
            ' Checking has no identifier to supply. When none is stored, the setter is called with
            ' Nothing, which changes nothing but still sets the modified flags and writes a change
            ' record. When one is stored it is kept. Either way, checking an empty reference
            ' leaves IsChecked False.
            If Not ReportAuthorisedBy.HasValue Then ReportAuthorisedBy = Nothing
        End If
        
        ' Both notices and the change record happen regardless of branch or outcome.
        RaisePropertyChanged("ReportAuthorisedBy_IsChecked")
        RaisePropertyChanged("ReportAuthorisedBy_Visible")
        PropertyModified(Of Boolean)("ReportAuthorisedBy_IsChecked", LastValue, True)

    End Set
    End Property

    ''' <summary>Determine if the ReportAuthorisedBy is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property ReportAuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' An identifier with any value, whatever its contents, counts as present;
                        ' only HasValue False hides the field in view-only mode.
                        If ReportAuthorisedBy.HasValue = False Then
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

    ''' <summary>Return the Tool Tip text to be used for the ReportAuthorisedBy Property</summary>
    Public ReadOnly Property ReportAuthorisedBy_ToolTip As String
        Get
            Dim ToolTipString As String

            ' The tip is looked up under "ReportAuthorisedBy", with the generic prompt as
            ' fallback.
            ToolTipString = UserDefinedToolTip("ReportAuthorisedBy")

            If ToolTipString = "" Then
                ToolTipString = "Enter ReportAuthorisedBy"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Report Manager Comment property</summary>
    <VSEditor("tblReportPupil", "", MaxLength:=4000)>
    Public Property ReportManagerComment As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(ReportManagerComment Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.ReportManagerComment

            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the stored manager comment and the modified flags
            ' untouched. Use "" to blank it.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.ReportManagerComment
            If ChangePropertyValue(ItemModel.ReportManagerComment, value, "ReportManagerComment") = True Then
                ' Only the value is announced; ReportManagerComment_Visible is not re-raised when
                ' the comment changes.
                RaisePropertyChanged("ReportManagerComment")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("ReportManagerComment", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the ReportManagerComment property.</summary>
    ''' <Tags>PropertyLabel,ReportManagerComment,FI:TW||vbCrLf||</Tags>
    ReadOnly Property ReportManagerComment_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for this key is "Report Manager Comment".
            If UserGetLabelDsc("ReportManagerComment", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the ReportManagerComment is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property ReportManagerComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportManagerComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A Nothing or "" comment is hidden in view-only mode under
                        ' EmptyValuesHidden; any other text, including whitespace, is shown.
                        If ReportManagerComment = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the ReportManagerComment Property</summary>
    Public ReadOnly Property ReportManagerComment_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("ReportManagerComment")

            If ToolTipString = "" Then
                ToolTipString = "Enter ReportManagerComment"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Report Pupil property</summary>
    <VSEditor("tblReportPupil", "")>
    Public Property ReportPupil As Guid
        Get
            ' Design mode returns a fixed placeholder identifier parsed from literal text.
            If Bootstrapper.IsDesignMode = True Then
                
                    Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                
            Else
                
                
                ' ReportPupil is a non-nullable Guid, so returning Nothing yields Guid's default
                ' value and not a null. A missing model therefore reads as that default.
                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                
                    Return ItemModel.ReportPupil
                
            End If

            
        End Get
        Set(value As Guid)
            ' A Guid cannot be Nothing, so there is no value guard; only a missing model stops the
            ' write. Visibility is not re-announced because ReportPupil_Visible does not depend on
            ' the value.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As Guid = ItemModel.ReportPupil
            If ChangePropertyValue(ItemModel.ReportPupil, value, "ReportPupil") = True Then
                RaisePropertyChanged("ReportPupil")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("ReportPupil", LastValue, True)

        End Set
    End Property
    
    ''' <summary>Return a label for the ReportPupil property.</summary>
    ''' <Tags>PropertyLabel,ReportPupil,FI:TW||vbCrLf||</Tags>
    ReadOnly Property ReportPupil_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for this key is "Report Pupil".
            If UserGetLabelDsc("ReportPupil", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
            End If
        

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the ReportPupil is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property ReportPupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    
                    ' Both branches return True, so under EmptyValuesHidden this field is always
                    ' visible, whatever the view mode or the stored identifier.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    Else
                        Return True
                    End If
                    

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>Return the Tool Tip text to be used for the ReportPupil Property</summary>
    Public ReadOnly Property ReportPupil_ToolTip As String
        Get
            Dim ToolTipString As String

            ' A user tip for "ReportPupil" replaces the generic prompt when it is non-empty.
            ToolTipString = UserDefinedToolTip("ReportPupil")

            If ToolTipString = "" Then
                ToolTipString = "Enter ReportPupil"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Report Status property</summary>
    <VSEditor("tblReportPupil", "", MaxLength:=1)>
    Public Property ReportStatus As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(ReportStatus Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.ReportStatus

            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the stored status stays as it was and no modified
            ' flags are set.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.ReportStatus
            If ChangePropertyValue(ItemModel.ReportStatus, value, "ReportStatus") = True Then
                ' Only ReportStatus itself is announced on a change.
                RaisePropertyChanged("ReportStatus")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("ReportStatus", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the ReportStatus property.</summary>
    ''' <Tags>PropertyLabel,ReportStatus,FI:TW||vbCrLf||</Tags>
    ReadOnly Property ReportStatus_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label for this key is "Report Status".
            If UserGetLabelDsc("ReportStatus", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the ReportStatus is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property ReportStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' An empty or Nothing status hides the field only in view-only mode under
                        ' EmptyValuesHidden.
                        If ReportStatus = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the ReportStatus Property</summary>
    Public ReadOnly Property ReportStatus_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("ReportStatus")

            If ToolTipString = "" Then
                ToolTipString = "Enter ReportStatus"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Report Teacher Comment property</summary>
    <VSEditor("tblReportPupil", "", MaxLength:=4000)>
    Public Property ReportTeacherComment As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(ReportTeacherComment Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.ReportTeacherComment

            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the teacher comment and all modified flags as they were.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.ReportTeacherComment
            If ChangePropertyValue(ItemModel.ReportTeacherComment, value, "ReportTeacherComment") = True Then
                ' Only the value is announced; ReportTeacherComment_Visible is not re-raised here.
                RaisePropertyChanged("ReportTeacherComment")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("ReportTeacherComment", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the ReportTeacherComment property.</summary>
    ''' <Tags>PropertyLabel,ReportTeacherComment,FI:TW||vbCrLf||</Tags>
    ReadOnly Property ReportTeacherComment_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ReportTeacherComment", LabelDsc) = False Then
                ' The fallback label for this key is "Report Teacher Comment".
                LabelDsc = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the ReportTeacherComment is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property ReportTeacherComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A Nothing or "" comment counts as empty and is hidden in view-only mode
                        ' under EmptyValuesHidden.
                        If ReportTeacherComment = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the ReportTeacherComment Property</summary>
    Public ReadOnly Property ReportTeacherComment_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("ReportTeacherComment")

            If ToolTipString = "" Then
                ToolTipString = "Enter ReportTeacherComment"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Source Type property</summary>
    <VSEditor("tblReportPupil", "")>
    Public Property SourceType As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then

                ' Design mode returns 1 as a sample value.
                Return 1

            Else

                If ItemModel Is Nothing Then
                    ' Returning Nothing from an Integer property yields 0, so a missing model
                    ' reads as SourceType 0.
                    Return Nothing
                End If

                Return ItemModel.SourceType

            End If
        End Get
        Set(value As Integer)
            
            ' Integer has no Nothing state, so every value is accepted when a model exists,
            ' including 0 and negatives.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As Integer = ItemModel.SourceType
            If ChangePropertyValue(ItemModel.SourceType, value, "SourceType") = True Then
                RaisePropertyChanged("SourceType")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Integer)("SourceType", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the SourceType property.</summary>
    ''' <Tags>PropertyLabel,SourceType,FI:TW||vbCrLf||</Tags>
    ReadOnly Property SourceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SourceType", LabelDsc) = False Then
                ' The fallback label for this key is "Source Type".
                LabelDsc = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the SourceType is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A plain integer comparison: 0 hides the field in view-only mode, and
                        ' that includes the 0 produced when there is no model. Example: SourceType
                        ' 2 is shown, SourceType 0 is hidden.
                        If SourceType = 0 Then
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

    ''' <summary>Return the Tool Tip text to be used for the SourceType Property</summary>
    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("SourceType")

            If ToolTipString = "" Then
                ToolTipString = "Enter SourceType"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Start Assessment Code property</summary>
    <VSEditor("", "", MaxLength:=10)>
    Public Property StartAssessmentCode As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(StartAssessmentCode Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.StartAssessmentCode

            End If
        End Get
        Set(value As String)
            ' As with the other text fields, assigning Nothing does nothing at all.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.StartAssessmentCode
            If ChangePropertyValue(ItemModel.StartAssessmentCode, value, "StartAssessmentCode") = True Then
                RaisePropertyChanged("StartAssessmentCode")
                ' Like EndAssessmentCode, this setter re-announces its visibility so an
                ' EmptyValuesHidden binding follows the code as it changes between empty and
                ' non-empty.
                RaisePropertyChanged("StartAssessmentCode_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("StartAssessmentCode", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the StartAssessmentCode property.</summary>
    ''' <Tags>PropertyLabel,StartAssessmentCode,FI:TW||vbCrLf||</Tags>
    ReadOnly Property StartAssessmentCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("StartAssessmentCode", LabelDsc) = False Then
                ' The fallback label for this key is "Start Assessment Code".
                LabelDsc = XperiosLanguage.GetLanguageString("StartAssessmentCode", "Start Assessment Code")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the StartAssessmentCode is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property StartAssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartAssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A blank, Nothing or model-less code is hidden only in view-only mode
                        ' under EmptyValuesHidden.
                        If StartAssessmentCode = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the StartAssessmentCode Property</summary>
    Public ReadOnly Property StartAssessmentCode_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("StartAssessmentCode")

            If ToolTipString = "" Then
                ToolTipString = "Enter StartAssessmentCode"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Start Assessment Code Date property</summary>
    Public ReadOnly Property StartAssessmentCodeDate_Formatted As String
    Get
        
            ' Default display text, returned when there is no user format and no date.
            Dim FormattedValue As String = ""

            ' A user-supplied formatted value overrides the built-in date format completely.
            If UserGetFormattedValue("StartAssessmentCodeDate", FormattedValue) = False Then
                If StartAssessmentCodeDate.HasValue = True Then

                    ' Same pattern as the end date: day, culture-specific month abbreviation and
                    ' two-digit year, with no time shown.
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartAssessmentCodeDate)

                End If
            End If

            Return FormattedValue

    End Get
    End Property
    
    ''' <summary>Define the Start Assessment Code Date property</summary>
    <VSEditor("", "StartAssessmentCodeDate")>
    Public Property StartAssessmentCodeDate As System.Nullable(Of Date)
        Get
            
                If Bootstrapper.IsDesignMode = True Then
                    
                    ' Fixed sample date for the designer, parsed from literal text by CDate.
                    Return CDate("01-Jan-2000")
                    
                Else

                    If ItemModel Is Nothing Then
                        Return Nothing
                    End If

                    If ItemModel.StartAssessmentCodeDate.HasValue = True Then
                        Return ItemModel.StartAssessmentCodeDate.Value
                    Else
                        Return Nothing
                    End If
                    
                End If
            
            
        End Get
        Set(value As System.Nullable(Of Date))
            ' Nothing clears the start date. Only a missing model blocks the write.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As System.Nullable(Of Date) = ItemModel.StartAssessmentCodeDate
            If ChangePropertyValue(ItemModel.StartAssessmentCodeDate, value, "StartAssessmentCodeDate") = True Then
                RaisePropertyChanged("StartAssessmentCodeDate")
                ' The formatted text and the visibility both follow this date, so they are
                ' re-announced whenever it changes.
                RaisePropertyChanged("StartAssessmentCodeDate_Formatted")
                RaisePropertyChanged("StartAssessmentCodeDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Nullable(Of Date))("StartAssessmentCodeDate", LastValue, True)

        End Set
    End Property

    ''' <summary>Return a label for the StartAssessmentCodeDate property.</summary>
    ''' <Tags>PropertyLabel,StartAssessmentCodeDate,FI:TW||vbCrLf||</Tags>
    ReadOnly Property StartAssessmentCodeDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("StartAssessmentCodeDate", LabelDsc) = False Then
                ' The fallback label for this key is "Start Assessment Code Date".
                LabelDsc = XperiosLanguage.GetLanguageString("StartAssessmentCodeDate", "Start Assessment Code Date")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style switch for the start date, reported as HasValue.
    ''' </summary>
    Public Property StartAssessmentCodeDate_IsChecked As Boolean
    Get
        Return StartAssessmentCodeDate.HasValue
    End Get
    Set(value As Boolean)
        Dim LastValue As Boolean = StartAssessmentCodeDate.HasValue
        If value = False Then
            StartAssessmentCodeDate = Nothing
        Else
            ' Checking writes today's date with no time part and replaces any date already stored.
            StartAssessmentCodeDate = Date.Now.Date
        End If
        
        ' Raised after the date setter has run, regardless of whether the date actually changed.
        RaisePropertyChanged("StartAssessmentCodeDate_IsChecked")
        RaisePropertyChanged("StartAssessmentCodeDate_Visible")
        PropertyModified(Of Boolean)("StartAssessmentCodeDate_IsChecked", LastValue, True)

    End Set
    End Property

    ''' <summary>Determine if the StartAssessmentCodeDate is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property StartAssessmentCodeDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartAssessmentCodeDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Any stored date counts as present; only a missing date hides the field
                        ' in view-only mode.
                        If StartAssessmentCodeDate.HasValue = False Then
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

    ''' <summary>Return the Tool Tip text to be used for the StartAssessmentCodeDate Property</summary>
    Public ReadOnly Property StartAssessmentCodeDate_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("StartAssessmentCodeDate")

            If ToolTipString = "" Then
                ToolTipString = "Enter StartAssessmentCodeDate"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Teacher First Name property</summary>
    <VSEditor("", "", MaxLength:=30)>
    Public Property TeacherFirstName As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(TeacherFirstName Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.TeacherFirstName

            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the teacher's first name and the modified flags
            ' unchanged.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.TeacherFirstName
            If ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName") = True Then
                ' TeacherFirstName_Visible is not re-announced when this value changes.
                RaisePropertyChanged("TeacherFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("TeacherFirstName", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the TeacherFirstName property.</summary>
    ''' <Tags>PropertyLabel,TeacherFirstName,FI:TW||vbCrLf||</Tags>
    ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TeacherFirstName", LabelDsc) = False Then
                ' The fallback label for this key is "Teacher First Name".
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the TeacherFirstName is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Empty or Nothing hides the field in view-only mode under
                        ' EmptyValuesHidden.
                        If TeacherFirstName = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the TeacherFirstName Property</summary>
    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("TeacherFirstName")

            If ToolTipString = "" Then
                ToolTipString = "Enter TeacherFirstName"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Teacher Last Name property</summary>
    <VSEditor("", "", MaxLength:=30)>
    Public Property TeacherLastName As String
        Get
            ' Fixed placeholder text for the designer.
            If Bootstrapper.IsDesignMode = True Then

                Return "(TeacherLastName Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.TeacherLastName

            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the teacher's last name and the modified flags
            ' unchanged.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.TeacherLastName
            If ChangePropertyValue(ItemModel.TeacherLastName, value, "TeacherLastName") = True Then
                ' Only the value is announced; its visibility property is not re-raised.
                RaisePropertyChanged("TeacherLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("TeacherLastName", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the TeacherLastName property.</summary>
    ''' <Tags>PropertyLabel,TeacherLastName,FI:TW||vbCrLf||</Tags>
    ReadOnly Property TeacherLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TeacherLastName", LabelDsc) = False Then
                ' The fallback label for this key is "Teacher Last Name".
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the TeacherLastName is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Empty or Nothing hides the field only in view-only mode under
                        ' EmptyValuesHidden.
                        If TeacherLastName = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the TeacherLastName Property</summary>
    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("TeacherLastName")

            If ToolTipString = "" Then
                ToolTipString = "Enter TeacherLastName"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Total Sessions Count property</summary>
    <VSEditor("", "TotalSessionsCount")>
    Public Property TotalSessionsCount As System.Nullable(Of Integer)
        Get
            
                ' Design mode returns 1 as a sample count.
                If Bootstrapper.IsDesignMode = True Then
                    
                    Return 1
                    
                Else

                    If ItemModel Is Nothing Then
                        Return Nothing
                    End If

                    ' The nullable is passed through unchanged: no value, or no model, reads as
                    ' Nothing.
                    If ItemModel.TotalSessionsCount.HasValue = True Then
                        Return ItemModel.TotalSessionsCount.Value
                    Else
                        Return Nothing
                    End If
                    
                End If
            
            
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Nothing clears the total. Only a missing model blocks the write.
            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As System.Nullable(Of Integer) = ItemModel.TotalSessionsCount
            If ChangePropertyValue(ItemModel.TotalSessionsCount, value, "TotalSessionsCount") = True Then
                RaisePropertyChanged("TotalSessionsCount")
                ' Visibility is re-announced because the EmptyValuesHidden rule compares this
                ' count with 0. TotalSessionsCount_IsChecked is not raised here.
                RaisePropertyChanged("TotalSessionsCount_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of System.Nullable(Of Integer))("TotalSessionsCount", LastValue, True)

        End Set
    End Property

    ''' <summary>Return a label for the TotalSessionsCount property.</summary>
    ''' <Tags>PropertyLabel,TotalSessionsCount,FI:TW||vbCrLf||</Tags>
    ReadOnly Property TotalSessionsCount_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TotalSessionsCount", LabelDsc) = False Then
                ' The fallback label for this key is "Total Sessions Count".
                LabelDsc = XperiosLanguage.GetLanguageString("TotalSessionsCount", "Total Sessions Count")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' A checkbox-style view of whether a total is stored.
    ''' </summary>
    Public Property TotalSessionsCount_IsChecked As Boolean
    Get
        Return TotalSessionsCount.HasValue
    End Get
    Set(value As Boolean)
        Dim LastValue As Boolean = TotalSessionsCount.HasValue
        ' Only unchecking does anything to the value: it clears the total through its setter.
        ' Checking leaves an empty total empty, so the box reads back unchecked.
        If value = False Then
            TotalSessionsCount = Nothing
        Else
        End If
        
        ' Raised for both branches, together with a change record holding the prior checked state.
        RaisePropertyChanged("TotalSessionsCount_IsChecked")
        RaisePropertyChanged("TotalSessionsCount_Visible")
        PropertyModified(Of Boolean)("TotalSessionsCount_IsChecked", LastValue, True)

    End Set
    End Property

    ''' <summary>Determine if the TotalSessionsCount is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property TotalSessionsCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TotalSessionsCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' The same three-way nullable result as for the attended count: 0 hides in
                        ' view-only mode, no value yields Nothing and is treated as False, so the
                        ' field is shown, and a count such as 12 is shown.
                        If TotalSessionsCount = 0 Then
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

    ''' <summary>Return the Tool Tip text to be used for the TotalSessionsCount Property</summary>
    Public ReadOnly Property TotalSessionsCount_ToolTip As String
        Get
            Dim ToolTipString As String

            ToolTipString = UserDefinedToolTip("TotalSessionsCount")

            If ToolTipString = "" Then
                ToolTipString = "Enter TotalSessionsCount"

            End If

            Return ToolTipString

        End Get
    End Property
    
    ''' <summary>Define the Venue Name property</summary>
    <VSEditor("tblContact", "", MaxLength:=100)>
    Public Property VenueName As String
        Get
            If Bootstrapper.IsDesignMode = True Then

                ' The design placeholder text names ContactName, not VenueName.
                Return "(ContactName Value)"

            Else

                If ItemModel Is Nothing Then
                    Return Nothing
                End If

                Return ItemModel.VenueName

            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the stored venue name and the modified flags stay
            ' as they were.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel Is Nothing Then Exit Property
            Dim LastValue As String = ItemModel.VenueName
            If ChangePropertyValue(ItemModel.VenueName, value, "VenueName") = True Then
                ' Only VenueName is announced; VenueName_Visible is not re-raised here.
                RaisePropertyChanged("VenueName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of String)("VenueName", LastValue, True)

        End Set
    End Property
    ''' <summary>Return a label for the VenueName property.</summary>
    ''' <Tags>PropertyLabel,VenueName,FI:TW||vbCrLf||</Tags>
    ReadOnly Property VenueName_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VenueName", LabelDsc) = False Then
                ' Label lookup and visibility use the "VenueName" key, with "Venue Name" as
                ' fallback text.
                LabelDsc = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>Determine if the VenueName is currently visible to the user for property editing purposes.</summary>
    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.EmptyValuesHidden
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' An empty or Nothing venue name hides the field only in view-only mode
                        ' under EmptyValuesHidden.
                        If VenueName = "" Then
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

    ''' <summary>Return the Tool Tip text to be used for the VenueName Property</summary>
    Public ReadOnly Property VenueName_ToolTip As String
        Get
            Dim ToolTipString As String

            ' The tip is looked up under "ContactName" and not "VenueName", and the fallback
            ' prompt names ContactName too, so a user-defined tip for this field must be
            ' registered under ContactName.
            ToolTipString = UserDefinedToolTip("ContactName")

            If ToolTipString = "" Then
                ToolTipString = "Enter ContactName"

            End If

            Return ToolTipString

        End Get
    End Property
    
#End Region

#Region "Child Collections"
    ''' <summary>Reference to the viewmodel collection of child ReportPupil_SelectReportDataByDebtor_LevelDscs records.</summary>
    Private m_ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection As ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection

    ''' <summary>
    ''' Holds the child collection of level-description view models. Unlike the mapped fields,
    ''' replacing it sets no Modified flag and writes no change record.
    ''' </summary>
    Public Property ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection As ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection
        Get
            Return m_ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection
        End Get
        Set(value As ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection)
            ' An empty name is given to ChangePropertyValue, and the named change notice is raised
            ' explicitly on the next line, only when a change is reported.
            If ChangePropertyValue(m_ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection, value, "") = True Then
                RaisePropertyChanged("ReportPupil_SelectReportDataByDebtor_LevelDscViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "Custom Code Area - Do Not Delete This Comment!"

#End Region

#Region "** UI Bindings / Properties **"

#Region "Declarations"
    

#End Region

#Region "Menu / ToolBar Handlers"

    


#End Region

#End Region

#Region "Parent Hierarchy Assistance"
    

    ''' <summary>
    ''' Forwards to the parent collection. Returns Nothing when there is no parent collection, which
    ''' is always the case for an item built in design mode, since the constructor links none then.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same forwarding as above, for the container view model, with Nothing when no parent
    ''' collection is linked.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#Region "Partial Method Template"



#End Region

#End Region

#Region "New"
    
    ''' <summary>
    ''' Builds an item belonging to the given collection. Attach decides whether the item also
    ''' enrols itself in that collection's list and propagates modified flags to it.
    ''' </summary>
    Public Sub New(ParentCollection As ReportPupil_SelectReportDataByDebtorViewModelCollection, Attach As Boolean)
        ' Linking only happens outside design mode. In design mode ParentListCollection is never
        ' set here and Attached is left as the base class has it.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = CType(ParentCollection, IListBaseViewCollection) ' This must be done this way to avoid a loop condition. The parent will add this method to its list later on.
            Me.Attached = Attach
            ' This is the only place the item joins VmList. With Attach False the item knows its
            ' parent but is not in its list, and setters then leave the collection's Modified flag
            ' alone.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' These steps run in both modes, after any parent link. The item type text,
        ' InitialiseViewModel and then DefineMenuToolBar are always called in this order.
        Me.ItemTypeDsc = "ReportPupil_SelectReportDataByDebtors" 'Define the Item Type for this collection
        InitialiseViewModel() ' Initialise various variables & classes specific to this ViewModel
        DefineMenuToolBar()
        
    End Sub
#End Region
    
#Region "Design Mode Support - the following code is only used within Blend and can be removed."
    ''' <summary>
    ''' Design-time sample instance. Each read constructs a new view model and a new empty model, so
    ''' repeated reads never share an instance.
    ''' </summary>
    Public Shared ReadOnly Property ReportPupil_SelectReportDataByDebtorViewModel_DesignMode As ReportPupil_SelectReportDataByDebtorViewModel
        Get
            ' When read in design mode, the constructor skips linking, so the new collection
            ' passed here is neither stored nor given this item, and Attach True has no effect.
            Dim VM As ReportPupil_SelectReportDataByDebtorViewModel = New ReportPupil_SelectReportDataByDebtorViewModel(New ReportPupil_SelectReportDataByDebtorViewModelCollection(), True)
            Dim ModelProxy As ReportPupil_SelectReportDataByDebtorModel = New ReportPupil_SelectReportDataByDebtorModel()
            ' Sets the base model directly to an empty model. In design mode the getters return
            ' placeholders before ever reading it.
            VM.ItemModelBase = ModelProxy
            Return VM
        End Get
    End Property

#End Region

#Region "Child Relationships Code"


#End Region


End Class
