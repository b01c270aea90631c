' Presents the teacher record's fields to a data-bound form, giving each field a small family of
' properties: the value itself, plus a label, a tooltip, a visibility flag and, for dates, a
' formatted text and a checkbox flag. Value getters read from ItemModel when one is loaded,
' otherwise from LKTeacherViewModel by column name, and return a placeholder in design mode. Value
' setters write only to ItemModel. They raise change notifications for the value and for the
' properties computed from it, then report the edit through PropertyModified. Labels, tooltips and
' visibility each ask a user-code hook first, then fall back to language strings or the view mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Properties"
    ''' <summary>
    ''' Checkbox over LineManager: unchecking clears it, and checking picks the first available
    ''' teacher instead of leaving the field blank.
    ''' </summary>
    Public Property LineManager_IsChecked As Boolean
        Get
            Return LineManager.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before anything changes, so PropertyModified receives the state from when
            ' the setter started.
            Dim oldValue = LineManager.HasValue

            If Not value Then
                LineManager = Nothing
            Else
                ' With no teachers to choose from, checking cannot produce a value, so the setter
                ' shows a message and leaves early; no notification and no PropertyModified call
                ' are made on this path.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & LineManager_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                    Exit Property
                End If

                ' Defaults to the first entry of AvailableTeacherLK; afterwards the getter reports
                ' True only if this assignment leads LineManager to hold a value.
                LineManager_TeacherLK = AvailableTeacherLK(0)
                RaisePropertyChanged("LineManager_TeacherLK")
            End If
            ' LineManager_Visible is re-raised because, in the search form, it depends on whether
            ' LineManager has a value.
            RaisePropertyChanged("LineManager_IsChecked")
            RaisePropertyChanged("LineManager_Visible")
            ' Runs on both the check and uncheck paths, with the value from before the change,
            ' even when the box was already in the requested state.
            PropertyModified("LineManager_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The resolution order shared by every _Visible property here: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins; with Notspecified, the search form shows the field only when
    ''' it holds something and every other view mode shows it; any other result hides it.
    ''' </summary>
    Public ReadOnly Property LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' In the search form, a LineManager of Nothing gives False and any
                            ' value gives True.
                            Return If(Not LineManager.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip takes precedence; only an empty result falls through to the language
    ''' lookup, whose second argument is the default text.
    ''' </summary>
    Public ReadOnly Property LineManager_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("LineManager")
            If td = "" Then td = XperiosLanguage.GetLanguageString("LineManager_ToolTip", "Enter Line Manager")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' The getter tries each source in turn: the design-mode placeholder, then the loaded
    ''' ItemModel, then the lookup view model's "NINumber" column, else Nothing. The attribute names
    ''' the table and column and a length of 20; this property makes no length check itself.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)> Public Property NINumber As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NINumber Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NINumber
            End If

            If LKTeacherViewModel IsNot Nothing Then
                ' Reached only when no ItemModel is loaded, so the value comes from the lookup
                ' row, read by column name.
                Return LKTeacherViewModel.GetValue(Of [String])("NINumber")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored outright, with no change, no notification and no
            ' PropertyModified call, so clearing the field has to pass an empty string.
            If value Is Nothing Then
                Exit Property
            End If

            ' Writes go to ItemModel only; when only the lookup view model is present the setter
            ' does nothing, so lookup-backed values are read-only through this property.
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.NINumber

                ' NINumber is raised only when ChangePropertyValue returns True, while the
                ' PropertyModified call that follows runs either way, with the value read before
                ' the call.
                If ChangePropertyValue(ItemModel.NINumber, value, "NINumber") Then
                    RaisePropertyChanged("NINumber")
                End If

                PropertyModified("NINumber", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NINumber_Label As String
        Get
            Dim s As String = ""

            ' UserGetLabelDsc fills s and returns True when user code supplies a label; otherwise
            ' the language string for "NINumber" is used, with the key itself as the default.
            If Not UserGetLabelDsc("NINumber", s) Then
                s = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property NINumber_Visible As Boolean
        Get
            ' This variant stores the result in vis instead of returning from each branch; Hide
            ' and Show still return directly, and the outcome follows the same rules as
            ' LineManager_Visible.
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' Comparing a String with "" in Visual Basic treats Nothing as equal
                            ' to "", so a missing NINumber and an empty one both hide the field in
                            ' the search form.
                            vis = If(NINumber = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property NINumber_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("NINumber")
            ' Visual Basic's = also treats a Nothing tooltip as equal to "", so a hook that
            ' returns Nothing falls back to the language text as well.
            If td = "" Then td = XperiosLanguage.GetLanguageString("NINumber_ToolTip", "Enter NINumber")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same read order and Nothing-ignoring setter as NINumber, for the notes column, with a length
    ''' of 1000 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)> Public Property ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ObservationNotes Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ObservationNotes
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of [String])("ObservationNotes")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is dropped here as in the other string setters; an empty string is the way
            ' to clear the notes.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ObservationNotes

                If ChangePropertyValue(ItemModel.ObservationNotes, value, "ObservationNotes") Then
                    RaisePropertyChanged("ObservationNotes")
                End If

                ' Reported even when ChangePropertyValue finds the value unchanged.
                PropertyModified("ObservationNotes", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ObservationNotes_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("ObservationNotes", s) Then
                s = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property ObservationNotes_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' The getter runs its full read order here, so in design mode the
                            ' placeholder text keeps the field visible in the search form.
                            vis = If(ObservationNotes = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property ObservationNotes_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("ObservationNotes")
            If td = "" Then td = XperiosLanguage.GetLanguageString("ObservationNotes_ToolTip", "Enter Observation Notes")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as NINumber for the pay reference column, with a length of 20 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)> Public Property PayReference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PayReference Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.PayReference
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of [String])("PayReference")
            End If

            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PayReference

                If ChangePropertyValue(ItemModel.PayReference, value, "PayReference") Then
                    RaisePropertyChanged("PayReference")
                End If

                PropertyModified("PayReference", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayReference_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("PayReference", s) Then
                s = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property PayReference_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' As with the other text fields, a Nothing or empty pay reference
                            ' hides the field in the search form.
                            vis = If(PayReference = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property PayReference_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("PayReference")
            If td = "" Then td = XperiosLanguage.GetLanguageString("PayReference_ToolTip", "Enter Pay Reference")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Display text for PLIExpires. A user-code formatting hook wins; otherwise a held date is
    ''' rendered in the current UI culture as a two-digit day, an abbreviated month name and a
    ''' two-digit year. For example, day 5 shows as "05" and the year keeps only its last two
    ''' digits. With no date the result is an empty string.
    ''' </summary>
    Public ReadOnly Property PLIExpires_Formatted As String
        Get
            Dim s As String = ""

            If Not UserGetFormattedValue("PLIExpires", s) Then
                If PLIExpires.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PLIExpires)
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Nullable date whose setter has no Nothing guard, because Nothing is how the date is cleared;
    ''' design mode returns a fixed placeholder date.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")> Public Property PLIExpires As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                ' Returns the model's nullable value unchanged: its date when it has one, Nothing
                ' otherwise.
                Return If(ItemModel.PLIExpires.HasValue, ItemModel.PLIExpires, Nothing)
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of DateTime?)("PLIExpires")
            End If

            Return Nothing
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified gets the date as it was
                ' before the edit.
                Dim oldValue As DateTime? = ItemModel.PLIExpires

                ' Besides the value, _Formatted and _Visible are raised because both are computed
                ' from PLIExpires; any new property derived from it would need raising here too.
                If ChangePropertyValue(ItemModel.PLIExpires, value, "PLIExpires") Then
                    RaisePropertyChanged("PLIExpires")
                    RaisePropertyChanged("PLIExpires_Formatted")
                    RaisePropertyChanged("PLIExpires_Visible")
                End If

                PropertyModified("PLIExpires", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PLIExpires_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("PLIExpires", s) Then
                s = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over PLIExpires whose state is simply whether a date is held, so setting it works
    ''' through the PLIExpires setter.
    ''' </summary>
    Public Property PLIExpires_IsChecked As Boolean
        Get
            Return PLIExpires.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = PLIExpires.HasValue

            If Not value Then
                ' Goes through the PLIExpires setter, which raises its own notifications and makes
                ' its own PropertyModified call before this setter adds the checkbox ones; with no
                ' ItemModel loaded the date stays unchanged, yet the checkbox notifications still
                ' fire.
                PLIExpires = Nothing
            Else
                ' Checking stores today's date with the time at midnight, even when a date was
                ' already held, replacing it.
                PLIExpires = Date.Now.Date
            End If
            RaisePropertyChanged("PLIExpires_IsChecked")
            RaisePropertyChanged("PLIExpires_Visible")
            PropertyModified("PLIExpires_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' In the search form an absent expiry date hides the field and any
                            ' date shows it.
                            Return If(Not PLIExpires.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PLIExpires_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("PLIExpires")
            ' The default text here describes the field rather than prompting for input, unlike
            ' the "Enter ..." defaults of the other fields.
            If td = "" Then td = XperiosLanguage.GetLanguageString("PLIExpires_ToolTip", "Public Liability Insurance Expires")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as NINumber for the insurance notes column, with a length of 255 in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)> Public Property PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PLINotes Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.PLINotes
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of [String])("PLINotes")
            End If

            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PLINotes

                If ChangePropertyValue(ItemModel.PLINotes, value, "PLINotes") Then
                    RaisePropertyChanged("PLINotes")
                End If

                PropertyModified("PLINotes", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PLINotes_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("PLINotes", s) Then
                ' When no user label exists, the key "PLINotes" doubles as its own default text.
                s = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property PLINotes_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            vis = If(PLINotes = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property PLINotes_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("PLINotes")
            If td = "" Then td = XperiosLanguage.GetLanguageString("PLINotes_ToolTip", "Public Liability Insurance Notes")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same read and write pattern for the preferences column, which the attribute gives the
    ''' largest length in this class, 10000.
    ''' </summary>
    <VSEditor("tblTeacher", "Preferences", MaxLength:=10000)> Public Property Preferences As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Preferences Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Preferences
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of [String])("Preferences")
            End If

            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Preferences

                If ChangePropertyValue(ItemModel.Preferences, value, "Preferences") Then
                    RaisePropertyChanged("Preferences")
                End If

                PropertyModified("Preferences", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Preferences_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("Preferences", s) Then
                s = XperiosLanguage.GetLanguageString("Preferences", "Preferences")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Preferences_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("Preferences")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            vis = If(Preferences = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property Preferences_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("Preferences")
            If td = "" Then td = XperiosLanguage.GetLanguageString("Preferences_ToolTip", "Enter Preferences")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Boolean field: design mode returns False, and the final Return Nothing also yields False, so
    ''' False is what the getter gives when neither ItemModel nor the lookup view model is present.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")> Public Property QualifiedTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.QualifiedTeacher
            End If

            If LKTeacherViewModel IsNot Nothing Then
                ' Read from the lookup row's "QualifiedTeacher" column as a Boolean.
                Return LKTeacherViewModel.GetValue(Of [Boolean])("QualifiedTeacher")
            End If

            Return Nothing
        End Get
        Set(value As Boolean)
            ' No Nothing guard is needed, since a Boolean cannot be Nothing; the write still
            ' happens only when ItemModel is loaded.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.QualifiedTeacher

                If ChangePropertyValue(ItemModel.QualifiedTeacher, value, "QualifiedTeacher") Then
                    RaisePropertyChanged("QualifiedTeacher")
                End If

                PropertyModified("QualifiedTeacher", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property QualifiedTeacher_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("QualifiedTeacher", s) Then
                s = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property QualifiedTeacher_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean always has a value, so with Notspecified the field is shown in
                    ' every view mode, the search form included; only the hook's Hide or an
                    ' unexpected result hides it.
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            vis = True
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property QualifiedTeacher_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("QualifiedTeacher")
            If td = "" Then td = XperiosLanguage.GetLanguageString("QualifiedTeacher_ToolTip", "Enter Qualified Teacher")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as NINumber for the safeguarding notes column, with a length of 255 in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)> Public Property SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SafeguardingNotes Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SafeguardingNotes
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of [String])("SafeguardingNotes")
            End If

            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SafeguardingNotes

                If ChangePropertyValue(ItemModel.SafeguardingNotes, value, "SafeguardingNotes") Then
                    RaisePropertyChanged("SafeguardingNotes")
                End If

                PropertyModified("SafeguardingNotes", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SafeguardingNotes_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("SafeguardingNotes", s) Then
                s = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property SafeguardingNotes_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            vis = If(SafeguardingNotes = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property SafeguardingNotes_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("SafeguardingNotes")
            If td = "" Then td = XperiosLanguage.GetLanguageString("SafeguardingNotes_ToolTip", "Enter Safeguarding Notes")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same formatting rule as PLIExpires_Formatted, applied to SafeguardingTraining.
    ''' </summary>
    Public ReadOnly Property SafeguardingTraining_Formatted As String
        Get
            Dim s As String = ""

            If Not UserGetFormattedValue("SafeguardingTraining", s) Then
                If SafeguardingTraining.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SafeguardingTraining)
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Nullable date that mirrors PLIExpires: Nothing clears it, and the setter raises the value,
    ''' its formatted text and its visibility together.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")> Public Property SafeguardingTraining As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                Return If(ItemModel.SafeguardingTraining.HasValue, ItemModel.SafeguardingTraining, Nothing)
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of DateTime?)("SafeguardingTraining")
            End If

            Return Nothing
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.SafeguardingTraining

                If ChangePropertyValue(ItemModel.SafeguardingTraining, value, "SafeguardingTraining") Then
                    RaisePropertyChanged("SafeguardingTraining")
                    RaisePropertyChanged("SafeguardingTraining_Formatted")
                    RaisePropertyChanged("SafeguardingTraining_Visible")
                End If

                PropertyModified("SafeguardingTraining", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SafeguardingTraining_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("SafeguardingTraining", s) Then
                s = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over SafeguardingTraining; checking writes today's date at midnight, replacing any
    ''' date held, and unchecking clears it, both through the SafeguardingTraining setter.
    ''' </summary>
    Public Property SafeguardingTraining_IsChecked As Boolean
        Get
            Return SafeguardingTraining.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = SafeguardingTraining.HasValue

            ' Unchecking passes Nothing, which the nullable setter accepts and stores as a cleared
            ' date.
            If Not value Then
                SafeguardingTraining = Nothing
            Else
                SafeguardingTraining = Date.Now.Date
            End If
            RaisePropertyChanged("SafeguardingTraining_IsChecked")
            RaisePropertyChanged("SafeguardingTraining_Visible")
            PropertyModified("SafeguardingTraining_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' In the search form the field is hidden until a training date is
                            ' held.
                            Return If(Not SafeguardingTraining.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SafeguardingTraining_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("SafeguardingTraining")
            If td = "" Then td = XperiosLanguage.GetLanguageString("SafeguardingTraining_ToolTip", "Enter Safeguarding Training")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Identifier of the teacher row; the lookup view model keeps it under a different column name
    ''' from the property.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherID")> Public Property TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherID
            End If

            If LKTeacherViewModel IsNot Nothing Then
                ' Read from the lookup's "ID" column, unlike the other fields, whose lookup column
                ' name matches the property name.
                Return LKTeacherViewModel.GetValue(Of Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.TeacherID

                ' TeacherID_TeacherIDLK is raised as well, so bindings that depend on the
                ' identifier re-read it whenever it changes.
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If

                PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("TeacherID", s) Then
                s = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' With Notspecified the identifier is shown in every view mode, since the search-form
            ' branch returns True just like the others.
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("TeacherID")
            If td = "" Then td = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            Return td
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as NINumber for the qualification column, with a length of 1000 in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)> Public Property TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherQualification Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherQualification
            End If

            If LKTeacherViewModel IsNot Nothing Then
                Return LKTeacherViewModel.GetValue(Of [String])("TeacherQualification")
            End If

            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.TeacherQualification

                If ChangePropertyValue(ItemModel.TeacherQualification, value, "TeacherQualification") Then
                    RaisePropertyChanged("TeacherQualification")
                End If

                PropertyModified("TeacherQualification", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherQualification_Label As String
        Get
            Dim s As String = ""

            If Not UserGetLabelDsc("TeacherQualification", s) Then
                s = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_Visible As Boolean
        Get
            Dim vis As Boolean

            Select Case UserCodeCheckVisibility("TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SearchForm
                            ' A Nothing or empty qualification hides the field in the search form,
                            ' by the same Visual Basic string comparison as the other text fields.
                            vis = If(TeacherQualification = "", False, True)
                        Case Else
                            vis = True
                    End Select
                Case Else
                    vis = False
            End Select

            Return vis
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_ToolTip As String
        Get
            Dim td = UserDefinedToolTip("TeacherQualification")
            If td = "" Then td = XperiosLanguage.GetLanguageString("TeacherQualification_ToolTip", "Enter Teacher Qualification")
            Return td
        End Get
    End Property

#End Region

End Class
