' Exposes one working-time record to the UI. Each bound value, such as the Wednesday afternoon
' start and finish dates and the record key, reads from the item model. It falls back to the
' lookup view model only when no item model exists, and returns fixed placeholders in design mode.
' Setters write through ChangePropertyValue into the item model, raise change notifications, flag
' the model, this view model and an attached parent collection as modified, and then report
' through PropertyModified. Companion label, tooltip, visibility, checkbox and formatted
' properties ask user hooks first and fall back to localized text or view-mode rules, while the
' ContactID_ properties pass through fields of the linked contact lookup.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class WorkingTimeViewModel

#Region "Model UI Binding Properties"

#Region "Public Properties"


    ''' <summary>
    ''' The VSEditor attribute ties this value to the WednesdayPMFinish column of tblWorkingTime.
    ''' Reads come from the item model, with the lookup as a read-only fallback, and writes go only
    ''' to the item model.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WednesdayPMFinish")> Public Property WednesdayPMFinish As Date?
        Get

            ' Design surfaces get a fixed date, so bound controls render without any model. CDate
            ' parses the literal using the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' The lookup is consulted only when there is no item model at all. An item model whose
            ' finish date is empty skips the ElseIf and reaches Return Nothing. Example: a model
            ' is present with no finish date and the lookup holds a date, so the getter returns
            ' Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.WednesdayPMFinish.HasValue Then Return ItemModel.WednesdayPMFinish

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' The lookup value is fetched by column name, so the string must match a column
                ' the lookup exposes.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("WednesdayPMFinish")

            End If

            ' Reached when the item model exists but holds no finish date, or when neither the
            ' model nor the lookup is present.
            Return Nothing
        End Get
        Set(Value As Date?)
            ' Without an item model there is nowhere to store the value, so the whole setter is
            ' skipped: no notifications, no modified flags and no PropertyModified call.
            If ItemModel Is Nothing Then Exit Property

            ' Captured before ChangePropertyValue, so PropertyModified receives the value that was
            ' in place before the write.
            Dim originalValue = ItemModel.WednesdayPMFinish
            ' The Boolean result only gates the change notifications; the modified bookkeeping
            ' below runs either way.
            Dim VMNotifyPropChange As Boolean = ChangePropertyValue(ItemModel.WednesdayPMFinish, Value, "WednesdayPMFinish")
            If VMNotifyPropChange Then
                ' Raises the value plus its formatted and visibility names, because the _Visible
                ' result in Standard view depends on whether this value is Nothing.
                RaisePropertyChanged("WednesdayPMFinish")

                RaisePropertyChanged("WednesdayPMFinish_Formatted")


                RaisePropertyChanged("WednesdayPMFinish_Visible")

            End If

            ' Runs even when ChangePropertyValue returned False, so assigning the same value still
            ' leaves the model and this view model flagged as modified.
            ItemModel.MarkAsModified()

            ' Only an attached view model was added to its parent's list, so only then is the
            ' collection's Modified flag raised.
            If Attached Then ParentCollection.Modified = True
            Modified = True


            ' Called last, after the model and flags are updated, so handlers see the new state
            ' alongside originalValue.
            PropertyModified("WednesdayPMFinish", originalValue, True)


        End Set
    End Property

    ''' <summary>
    ''' A user hook that returns True supplies the label through strLabel. Otherwise the localized
    ''' string keyed WednesdayPMFinish is used, with "Wednesday PMFinish" as the default text.
    ''' </summary>
    Public ReadOnly Property WednesdayPMFinish_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("WednesdayPMFinish", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("WednesdayPMFinish", "Wednesday PMFinish")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable date: checked means a finish date is present.
    ''' </summary>
    Public Property WednesdayPMFinish_IsChecked As Boolean
        Get
            Return WednesdayPMFinish IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Records the old checked state before the assignment below changes it.
            Dim originalValue = WednesdayPMFinish IsNot Nothing

            ' Checking stores today's date at midnight and unchecking clears it. Both go through
            ' the WednesdayPMFinish setter, so they leave the model untouched when ItemModel is
            ' Nothing. Checking a box that is already set replaces the stored date with today's.
            WednesdayPMFinish = If(value = True, Date.Now.Date, CType(Nothing, Date?))

            ' The value setter never raises the _IsChecked name, and raises _Visible only when
            ' ChangePropertyValue returns True. Both names are therefore raised here on every
            ' call.
            RaisePropertyChanged("WednesdayPMFinish_IsChecked")
            RaisePropertyChanged("WednesdayPMFinish_Visible")

            PropertyModified("WednesdayPMFinish_IsChecked", originalValue, True)


        End Set
    End Property

    ''' <summary>
    ''' Decision order: a hook result of Hide or Show decides outright. With Notspecified, Standard
    ''' view shows the field only when it has a value, and every other view mode shows it; any other
    ''' hook result hides it. Example: Notspecified in Standard view with no finish date returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property WednesdayPMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WednesdayPMFinish")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is considered only when the hook leaves the decision open.
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If WednesdayPMFinish Is Nothing Then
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


    Public ReadOnly Property WednesdayPMFinish_ToolTip As String
        Get
            ' A user tooltip wins unless it is empty. VB's = "" comparison also matches Nothing,
            ' so a hook returning Nothing falls back to the localized text as well.
            Dim strHelp As String = UserDefinedToolTip("WednesdayPMFinish")
            If strHelp = "" Then strHelp = XperiosLanguage.GetLanguageString("WednesdayPMFinish_ToolTip", "Enter Wednesday PMFinish")
            Return strHelp
        End Get
    End Property

    Public ReadOnly Property WednesdayPMStart_Formatted As String
        Get
            Dim strValue As String = ""
            ' The hook fills strValue and returns True to replace the default format entirely.
            If UserGetFormattedValue("WednesdayPMStart", strValue) = True Then Return strValue

            ' An empty start date yields "". Otherwise the dd-MMM-yy pattern is applied with the
            ' UI culture, so month names follow the user's language and the time part is dropped;
            ' 5 March 2024 in an English culture gives 05-Mar-24.
            If WednesdayPMStart IsNot Nothing Then
                strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayPMStart)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as WednesdayPMFinish, applied to the WednesdayPMStart column of
    ''' tblWorkingTime.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WednesdayPMStart")> Public Property WednesdayPMStart As Date?
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.WednesdayPMStart.HasValue Then Return ItemModel.WednesdayPMStart

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' As with the finish date, this is reached only when ItemModel is Nothing. An item
                ' model with no start date returns Nothing without asking the lookup.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("WednesdayPMStart")

            End If

            Return Nothing
        End Get
        Set(Value As Date?)
            ' With no item model nothing is changed, notified or flagged.
            If ItemModel Is Nothing Then Exit Property

            Dim originalValue = ItemModel.WednesdayPMStart
            Dim VMNotifyPropChange As Boolean = ChangePropertyValue(ItemModel.WednesdayPMStart, Value, "WednesdayPMStart")
            If VMNotifyPropChange Then
                RaisePropertyChanged("WednesdayPMStart")

                ' The formatted string above is derived from this value, so it is refreshed
                ' whenever ChangePropertyValue reports a change.
                RaisePropertyChanged("WednesdayPMStart_Formatted")


                RaisePropertyChanged("WednesdayPMStart_Visible")

            End If

            ' Flags the model even when the value is unchanged, matching the finish-date setter.
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True


            ' originalValue was read before the write, so this reports the previous start date.
            PropertyModified("WednesdayPMStart", originalValue, True)


        End Set
    End Property

    Public ReadOnly Property WednesdayPMStart_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("WednesdayPMStart", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("WednesdayPMStart", "Wednesday PMStart")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The checked state mirrors whether a start date exists.
    ''' </summary>
    Public Property WednesdayPMStart_IsChecked As Boolean
        Get
            Return WednesdayPMStart IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim originalValue = WednesdayPMStart IsNot Nothing

            ' Ticking writes today's date with a zero time through the WednesdayPMStart setter;
            ' unticking writes Nothing.
            WednesdayPMStart = If(value = True, Date.Now.Date, CType(Nothing, Date?))

            RaisePropertyChanged("WednesdayPMStart_IsChecked")
            RaisePropertyChanged("WednesdayPMStart_Visible")

            PropertyModified("WednesdayPMStart_IsChecked", originalValue, True)


        End Set
    End Property

    ''' <summary>
    ''' Same decision order as the finish date: hook Hide or Show first, then Standard view hides an
    ''' empty start, and other view modes show it.
    ''' </summary>
    Public ReadOnly Property WednesdayPMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WednesdayPMStart")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If WednesdayPMStart Is Nothing Then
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


    Public ReadOnly Property WednesdayPMStart_ToolTip As String
        Get
            ' Returns the hook's tooltip, or the localized "Enter Wednesday PMStart" text when the
            ' hook gives "" or Nothing.
            Dim strHelp As String = UserDefinedToolTip("WednesdayPMStart")
            If strHelp = "" Then strHelp = XperiosLanguage.GetLanguageString("WednesdayPMStart_ToolTip", "Enter Wednesday PMStart")
            Return strHelp
        End Get
    End Property

    ''' <summary>
    ''' Record key of the working-time row. Unlike the dates, the item model's value is returned
    ''' without a HasValue check, since a Guid field always holds a value.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WorkingTime")> Public Property WorkingTime As Guid
        Get

            ' Design mode gets a fixed placeholder Guid instead of touching any model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.WorkingTime

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' When only the lookup is present, the key is read from its ID column rather than
                ' a WorkingTime column.
                Return LKWorkingTimeViewModel.GetValue(Of Guid)("ID")

            End If

            ' Nothing converts to the default Guid value here, so this getter never returns a null
            ' reference.
            Return Nothing
        End Get
        Set(Value As Guid)
            ' An instance without an item model cannot change its key, so the assignment is
            ' ignored.
            If ItemModel Is Nothing Then Exit Property

            ' The old key is kept for PropertyModified.
            Dim originalValue = ItemModel.WorkingTime
            Dim VMNotifyPropChange As Boolean = ChangePropertyValue(ItemModel.WorkingTime, Value, "WorkingTime")
            If VMNotifyPropChange Then
                ' Only the WorkingTime name is raised; WorkingTime_Visible does not depend on the
                ' key's value.
                RaisePropertyChanged("WorkingTime")

            End If

            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("WorkingTime", originalValue, True)


        End Set
    End Property

    Public ReadOnly Property WorkingTime_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("WorkingTime", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("WorkingTime", "Working Time")
            End If
            Return strLabel
        End Get
    End Property


    ''' <summary>
    ''' Both view-mode branches return True, so only a hook result of Hide, or a value outside the
    ''' three handled cases, hides the key.
    ''' </summary>
    Public ReadOnly Property WorkingTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkingTime")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property WorkingTime_ToolTip As String
        Get
            Dim strHelp As String = UserDefinedToolTip("WorkingTime")
            If strHelp = "" Then strHelp = XperiosLanguage.GetLanguageString("WorkingTime_ToolTip", "Enter Working Time")
            Return strHelp
        End Get
    End Property

#End Region

#End Region

#Region "Store for Lookup ViewModel"

    ''' <summary>
    ''' Typed access to the lookup stored in LKViewModel. InitLookupViewModel places an
    ''' LKWorkingTimeViewModel there, and the getters above read their fallback values through it.
    ''' </summary>
    Public ReadOnly Property LKWorkingTimeViewModel As LKWorkingTimeViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The root is taken from the parent collection; without a collection the null-conditional
    ''' yields Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return ParentCollection?.RootViewModel
        End Get
    End Property


#Region "Foreign Link with range OneToOne Properties"

    ''' <summary>
    ''' Pass-through of the linked contact's name. Design mode shows a marker string; otherwise the
    ''' null-conditional returns Nothing when there is no contact lookup. MaxLength in the attribute
    ''' records a column width of 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> Public ReadOnly Property ContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim strLabel As String = ""
            ' The hook is asked with the ContactID_-prefixed key, while the localized fallback
            ' uses the plain column name ContactName.
            If Not UserGetLabelDsc("ContactID_ContactName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            ' In Standard view an empty name hides the field. The VB = ""
                            ' comparison also matches Nothing, so a missing contact lookup hides
                            ' it too.
                            If ContactID_ContactName = "" Then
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

    <VSEditor("tblContact", "Individual")> Public ReadOnly Property ContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) turns a missing contact lookup into False instead of Nothing.
                Return If(ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Individual", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return strLabel
        End Get
    End Property


    ''' <summary>
    ''' Both view-mode branches show the flag, so only a Hide result or an unhandled hook value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property ContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Returns the title of the linked contact, or Nothing when no contact lookup
                ' exists.
                Return ContactID_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Title", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            ' Standard view hides an empty or missing title; other view modes
                            ' always show it.
                            If ContactID_Title = "" Then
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

    <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property ContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' First name of the linked contact, read fresh on each get, so it reflects the
                ' lookup's current value.
                Return ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_FirstName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_FirstName = "" Then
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

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)> Public ReadOnly Property ContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                ' An empty middle name makes the visibility check below hide the field in Standard
                ' view.
                Return ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_MiddleName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_MiddleName = "" Then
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

    <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property ContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Last name of the linked contact, or Nothing without a contact lookup.
                Return ContactID_ContactLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_LastName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_LastName = "" Then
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

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)> Public ReadOnly Property ContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                ' Known-as name of the linked contact, passed through unchanged.
                Return ContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_KnownAs", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_KnownAs = "" Then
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

    <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property ContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Personal email of the contact; WorkEmail below reads a separate column.
                Return ContactID_ContactLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Email", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_Email = "" Then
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

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property ContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                ' Work email of the contact, Nothing when no contact lookup exists.
                Return ContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_WorkEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_WorkEmail = "" Then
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

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' The web address string is passed through unchanged; this view model neither
                ' validates nor formats it.
                Return ContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_WebSiteURL", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_WebSiteURL = "" Then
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

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Phone numbers are passed through as stored strings; LandLine1, LandLine2 and
                ' Mobile1 follow the same pattern.
                Return ContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_LandLine1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_LandLine1 = "" Then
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

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)> Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Return ContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_LandLine2", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            If ContactID_LandLine2 = "" Then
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

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return ContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ContactID_Mobile1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.Standard
                            ' As with the other contact fields, Standard view hides an empty or
                            ' missing number and other modes show it.
                            If ContactID_Mobile1 = "" Then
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

#End Region

    Public Sub New(ParentCollection As WorkingTimeViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        ' Base construction runs first, before any of this instance's state is assigned.
        MyBase.New()

        Me.ParentListCollection = ParentCollection
        ' ParentViewModel is read through the null-conditional, so a Nothing collection is
        ' accepted as long as Attach is False.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attaching adds this instance to the parent's VmList. This step dereferences
        ' ParentCollection, so Attach=True needs a collection.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' Every instance of this view model gets the same fixed item type description.
        Me.ItemTypeDsc = "WorkingTimes"

        ' Called last, after the parent, model, lookup and flags are all assigned, so
        ' initialisation sees the complete state.
        Me.InitialiseViewModel()


    End Sub


    ''' <summary>
    ''' Initializes an instance of a LookupViewModel and attaches it to the ILKBaseViewModel property
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Creates a fresh lookup with its own new LKWorkingTimeModel and stores it in LKViewModel,
        ' where the LKWorkingTimeViewModel property reads it.
        Me.LKViewModel = New LKWorkingTimeViewModel() With {
.LKWorkingTimeModel = New LKWorkingTimeModel()
}

    End Sub

End Class
