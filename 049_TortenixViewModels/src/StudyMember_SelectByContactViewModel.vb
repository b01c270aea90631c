' Wraps one StudyMember_SelectByContactModel row so a data-bound form can show and edit it: each
' field pairs a getter/setter over the model with label, visibility and tooltip properties that
' look for a user-defined value first and otherwise use a built-in default. Every setter follows
' one sequence: remember the old value, hand the new one to ChangePropertyValue, raise change
' notifications, mark the model modified, flag the parent collection when attached, set Modified,
' and report the edit through PropertyModified. The constructor links the item to its
' StudyMember_SelectByContactViewModelCollection, adding it to vmList when asked, and then sets up
' tabs, item type text and the menu toolbar. In design mode the parent wiring and toolbar are
' skipped, and getters return placeholder values without touching the model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' Row-level view model for the StudyMember_SelectByContact list; fields come from three tables
''' (tblStudyMember, tblStudy, tblContact), per the VSEditor attributes, and all of them live in the
''' single ItemModel.
''' </summary>
Public Class StudyMember_SelectByContactViewModel
Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region "Parent List"
    ''' <summary>
    ''' Set by the constructor outside design mode and left as Nothing in design mode. Setters write
    ''' ParentCollection.Modified only when Attached is True, and the parent-object properties below
    ''' check it for Nothing before use.
    ''' </summary>
    Public Property ParentCollection As StudyMember_SelectByContactViewModelCollection
#End Region


    ''' <summary>
    ''' Typed view of the base class's ItemModelBase slot, so there is one store and setting
    ''' ItemModel replaces what the base class sees too.
    ''' </summary>
    Public Property ItemModel As Tortenix.Models.StudyMember_SelectByContactModel

        Get
            ' CType on a reference that holds a different model type throws InvalidCastException,
            ' so ItemModelBase must only ever be given a StudyMember_SelectByContactModel; a
            ' Nothing slot simply comes back as Nothing.
            Return CType(ItemModelBase, StudyMember_SelectByContactModel)
        End Get
        Set(value As StudyMember_SelectByContactModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Properties"


    ''' <summary>
    ''' The VSEditor attribute names the table and column for this field; no length is given here
    ''' because the value is a Guid.
    ''' </summary>
    <VSEditor("tblStudyMember", "StudyMember")>
    Public Property StudyMember As Guid

        Get
            ' In design mode the getter returns a fixed placeholder at once, before ItemModel is
            ' checked, so designers can bind without a model.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing in a Guid-returning getter becomes the default Guid value, so callers get a
            ' value rather than a null reference when no model is assigned.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.StudyMember
        End Get
        Set(value As Guid)
            ' The setter reads ItemModel before any check, so ItemModel must be assigned before
            ' any assignment; the old value is captured first so PropertyModified receives what
            ' the field held before the edit.
            Dim oldVal As Guid = ItemModel.StudyMember
            ' The change notification is raised only when ChangePropertyValue returns True; the
            ' modified-marking steps that follow run either way.
            If ChangePropertyValue(ItemModel.StudyMember, value, "StudyMember") Then
                RaisePropertyChanged("StudyMember")
            End If

            ' Marking happens even if the value was unchanged, so assigning the same value still
            ' flags the model, the item and (when attached) the collection as modified.
            ItemModel.MarkAsModified()
            ' Only attached items push the dirty flag up to the collection; an item built with
            ' Attach False, or in design mode, changes just its own state.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Reports the field key, the captured previous value and True to the base class after
            ' all flags are set; the new value is already in ItemModel by then.
            PropertyModified("StudyMember", oldVal, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills s and returns True when a user-defined label exists; otherwise the
    ''' label comes from Language.GetLanguageString using the field key and an English default.
    ''' </summary>
    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim s As String = ""
            ' The fallback text here is "Study Member"; each field's label property follows this
            ' same two-step lookup with its own key and default.
            If Not UserGetLabelDsc("StudyMember", s) Then s = Language.GetLanguageString("StudyMember", "Study Member")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Maps the result of UserCodeCheckVisibility to a Boolean: Hide gives False, Show gives True,
    ''' Automatic is decided in code, and any other value falls through to False.
    ''' </summary>
    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For this Guid field, Automatic yields True in entry mode and in every other view
                ' mode alike, so the field is shown unless user code says Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then Return True

                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip is used when UserDefinedToolTip returns non-empty text; an empty
    ''' result is replaced by "Enter" followed by the key.
    ''' </summary>
    Public ReadOnly Property StudyMember_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("StudyMember")
            ' VB's string = treats Nothing and "" as equal, so a Nothing tooltip from
            ' UserDefinedToolTip also gets the default text.
            If s = "" Then s = "Enter StudyMember"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Same getter/setter sequence as StudyMember: design-mode placeholder, default Guid when there
    ''' is no model, and full modified-marking on every assignment.
    ''' </summary>
    <VSEditor("tblStudyMember", "PupilId")>
    Public Property PupilId As Guid

        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilId
        End Get
        Set(value As Guid)
            Dim oldVal As Guid = ItemModel.PupilId
            If ChangePropertyValue(ItemModel.PupilId, value, "PupilId") Then
                RaisePropertyChanged("PupilId")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PupilId", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property PupilId_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilId", s) Then s = Language.GetLanguageString("PupilId", "Pupil Id")
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilId_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilId")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then Return True

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilId_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("PupilId")
            If s = "" Then s = "Enter PupilId"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as the other Guid fields; its Visible property likewise shows the field in
    ''' every view mode under Automatic.
    ''' </summary>
    <VSEditor("tblStudyMember", "Debtor")>
    Public Property Debtor As Guid

        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Debtor
        End Get
        Set(value As Guid)
            Dim oldVal As Guid = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Debtor", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Debtor", s) Then s = Language.GetLanguageString("Debtor", "Debtor")
            Return s
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then Return True

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("Debtor")
            If s = "" Then s = "Enter Debtor"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 is passed to VSEditor along with the table and column; the setter itself does
    ''' not check the length of the value it stores.
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public Property Status As String

        Get
            If Bootstrapper.isDesignMode Then Return "(Status Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Status
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the property at once, so the model value, the modified
            ' flags and PropertyModified are all untouched; an empty string, by contrast, goes
            ' through the full setter.
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.Status
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Status", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Status", s) Then s = Language.GetLanguageString("Status", "Status")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' For string fields, Automatic in entry mode hides the field when it is empty and shows it
    ''' otherwise; outside entry mode Automatic always shows it.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' This reads the Status getter, not the model directly: with no ItemModel
                        ' it returns Nothing, which VB's = treats as equal to "", so the field is
                        ' hidden; in design mode the placeholder text is non-empty, so it shows.
                        If Status = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("Status")
            If s = "" Then s = "Enter Status"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 20 goes to VSEditor; as with Status, a Nothing value is ignored by the setter and
    ''' an empty string is stored.
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String

        Get
            If Bootstrapper.isDesignMode Then Return "(ApplicationRef Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ApplicationRef
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.ApplicationRef
            If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                RaisePropertyChanged("ApplicationRef")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ApplicationRef", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ApplicationRef", s) Then s = Language.GetLanguageString("ApplicationRef", "Application Ref")
            Return s
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If ApplicationRef = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("ApplicationRef")
            If s = "" Then s = "Enter ApplicationRef"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Study and the fields after it are tagged with tblStudy rather than tblStudyMember, but they
    ''' are still read from and written to the same ItemModel.
    ''' </summary>
    <VSEditor("tblStudy", "Study")>
    Public Property Study As Guid

        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Study
        End Get
        Set(value As Guid)
            Dim oldVal As Guid = ItemModel.Study
            If ChangePropertyValue(ItemModel.Study, value, "Study") Then
                RaisePropertyChanged("Study")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Study", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Study", s) Then s = Language.GetLanguageString("Study", "Study")
            Return s
        End Get
    End Property

    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then Return True

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Study_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("Study")
            If s = "" Then s = "Enter Study"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' One-character field like Status, with the same empty-hides rule in entry mode under
    ''' Automatic.
    ''' </summary>
    <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
    Public Property StudyStatus As String

        Get
            If Bootstrapper.isDesignMode Then Return "(StudyStatus Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.StudyStatus
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.StudyStatus
            If ChangePropertyValue(ItemModel.StudyStatus, value, "StudyStatus") Then
                RaisePropertyChanged("StudyStatus")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("StudyStatus", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property StudyStatus_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyStatus", s) Then s = Language.GetLanguageString("StudyStatus", "Study Status")
            Return s
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If StudyStatus = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StudyStatus_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("StudyStatus")
            If s = "" Then s = "Enter StudyStatus"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 50 goes to VSEditor; the setter stores the value as given.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public Property StudyDsc As String

        Get
            If Bootstrapper.isDesignMode Then Return "(StudyDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.StudyDsc
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.StudyDsc
            If ChangePropertyValue(ItemModel.StudyDsc, value, "StudyDsc") Then
                RaisePropertyChanged("StudyDsc")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("StudyDsc", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property StudyDsc_Label As String
        Get
            Dim s As String = ""
            ' The fallback label is "Study", the same text as Study_Label, so without a
            ' user-defined label both fields show the same caption.
            If Not UserGetLabelDsc("StudyDsc", s) Then s = Language.GetLanguageString("StudyDsc", "Study")
            Return s
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If StudyDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StudyDsc_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("StudyDsc")
            If s = "" Then s = "Enter StudyDsc"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Read-only display text for StartDate; UserGetFormattedValue may supply it, otherwise it is
    ''' built from the StartDate getter.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim s As String = ""
            ' The pattern gives a two-digit day, the month name abbreviated by the current UI
            ' culture, and a two-digit year, joined by hyphens, so the month text changes with the
            ' UI culture.
            If Not UserGetFormattedValue("StartDate", s) Then s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return s
        End Get
    End Property

    ''' <summary>
    ''' DateTime field; the setter has no Nothing guard because a DateTime cannot be null, so every
    ''' assignment runs the full marking sequence.
    ''' </summary>
    <VSEditor("tblStudy", "StartDate")>
    Public Property StartDate As DateTime

        Get
            ' The design-mode placeholder is a string that VB converts implicitly to DateTime on
            ' return, so how it is parsed depends on the current culture.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            ' Nothing in a DateTime getter becomes DateTime.MinValue, which StartDate_Visible then
            ' treats as an empty date.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.StartDate
        End Get
        Set(value As DateTime)
            Dim oldVal As DateTime = ItemModel.StartDate
            If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                ' StartDate_Formatted is raised too so bound text built from the date refreshes;
                ' it is raised only when ChangePropertyValue returns True.
                RaisePropertyChanged("StartDate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("StartDate", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StartDate", s) Then s = Language.GetLanguageString("StartDate", "Start Date")
            Return s
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' Comparing a DateTime to Nothing compares it to DateTime.MinValue, so in
                        ' entry mode an unset date, or a missing model, hides the field under
                        ' Automatic.
                        If StartDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("StartDate")
            If s = "" Then s = "Enter StartDate"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Built the same way as StartDate_Formatted, reading EndDate through its getter so the
    ''' design-mode placeholder and the MinValue default also flow into the text.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("EndDate", s) Then s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same DateTime pattern as StartDate, including the implicit design-mode string conversion and
    ''' MinValue when there is no model.
    ''' </summary>
    <VSEditor("tblStudy", "EndDate")>
    Public Property EndDate As DateTime

        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.EndDate
        End Get
        Set(value As DateTime)
            Dim oldVal As DateTime = ItemModel.EndDate
            If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                RaisePropertyChanged("EndDate")
                ' Keeps EndDate_Formatted in step with EndDate for bound views.
                RaisePropertyChanged("EndDate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("EndDate", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("EndDate", s) Then s = Language.GetLanguageString("EndDate", "End Date")
            Return s
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        ' In entry mode under Automatic, an EndDate equal to DateTime.MinValue
                        ' hides the field.
                        If EndDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("EndDate")
            If s = "" Then s = "Enter EndDate"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Debtor contact fields are tagged with tblContact; MaxLength 10 goes to VSEditor and the
    ''' setter ignores only Nothing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle As String

        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DebtorTitle
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.DebtorTitle
            If ChangePropertyValue(ItemModel.DebtorTitle, value, "DebtorTitle") Then
                RaisePropertyChanged("DebtorTitle")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DebtorTitle", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property DebtorTitle_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DebtorTitle", s) Then s = Language.GetLanguageString("DebtorTitle", "Debtor Title")
            Return s
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If DebtorTitle = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_ToolTip As String
        Get
            ' The tooltip key is "Title", not the property name, so a user-defined tooltip stored
            ' under "Title" is what applies here.
            Dim s As String = Me.UserDefinedToolTip("Title")
            If s = "" Then s = "Enter Title"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Same string pattern: design placeholder, Nothing without a model, Nothing assignments
    ''' ignored.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String

        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DebtorFirstName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.DebtorFirstName
            If ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                RaisePropertyChanged("DebtorFirstName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DebtorFirstName", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DebtorFirstName", s) Then s = Language.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return s
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If DebtorFirstName = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            ' The tooltip key "FirstName" is also used by PupilFirstName_ToolTip, so one
            ' user-defined tooltip under that key appears on both fields.
            Dim s As String = Me.UserDefinedToolTip("FirstName")
            If s = "" Then s = "Enter FirstName"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Same string pattern as DebtorFirstName, with MaxLength 30 passed to VSEditor.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String

        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DebtorLastName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.DebtorLastName
            If ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName") Then
                RaisePropertyChanged("DebtorLastName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DebtorLastName", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DebtorLastName", s) Then s = Language.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return s
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If DebtorLastName = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            ' Shares the "LastName" tooltip key with PupilLastName_ToolTip, so both fields show
            ' the same user-defined or default text.
            Dim s As String = Me.UserDefinedToolTip("LastName")
            If s = "" Then s = "Enter LastName"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Largest text field here, with MaxLength 100 passed to VSEditor; the empty-hides rule in
    ''' entry mode applies as for the other strings.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public Property DebtorContactName As String

        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DebtorContactName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.DebtorContactName
            If ChangePropertyValue(ItemModel.DebtorContactName, value, "DebtorContactName") Then
                RaisePropertyChanged("DebtorContactName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DebtorContactName", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property DebtorContactName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DebtorContactName", s) Then s = Language.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            Return s
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If DebtorContactName = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_ToolTip As String
        Get
            ' Looked up under "ContactName", so the default text reads "Enter ContactName".
            Dim s As String = Me.UserDefinedToolTip("ContactName")
            If s = "" Then s = "Enter ContactName"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Boolean field; like the Guid and DateTime fields it has no Nothing guard in the setter.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public Property DebtorIndividual As Boolean

        Get
            ' Nothing in a Boolean getter becomes False, so both design mode and a missing model
            ' read as False.
            If Bootstrapper.isDesignMode Then Return Nothing
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DebtorIndividual
        End Get
        Set(value As Boolean)
            Dim oldVal As Boolean = ItemModel.DebtorIndividual
            If ChangePropertyValue(ItemModel.DebtorIndividual, value, "DebtorIndividual") Then
                RaisePropertyChanged("DebtorIndividual")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DebtorIndividual", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property DebtorIndividual_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DebtorIndividual", s) Then s = Language.GetLanguageString("DebtorIndividual", "Debtor Individual")
            Return s
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' A Boolean has no empty state, so under Automatic the field is shown in entry
                    ' mode and every other view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then Return True

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_ToolTip As String
        Get
            Dim s As String = Me.UserDefinedToolTip("Individual")
            If s = "" Then s = "Enter Individual"
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Pupil name fields share the string pattern and the design placeholder text with the debtor
    ''' name fields.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String

        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilFirstName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.PupilFirstName
            If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                RaisePropertyChanged("PupilFirstName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PupilFirstName", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilFirstName", s) Then s = Language.GetLanguageString("PupilFirstName", "Pupil First Name")
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If PupilFirstName = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' Uses the same "FirstName" key as DebtorFirstName_ToolTip, so changing that tooltip
            ' affects both pupil and debtor first names.
            Dim s As String = Me.UserDefinedToolTip("FirstName")
            If s = "" Then s = "Enter FirstName"
            Return s
        End Get
    End Property


    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String

        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilLastName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim oldVal As String = ItemModel.PupilLastName
            If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                RaisePropertyChanged("PupilLastName")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PupilLastName", oldVal, True)
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilLastName", s) Then s = Language.GetLanguageString("PupilLastName", "Pupil Last Name")
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EntryMode Then
                        If PupilLastName = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Same shared "LastName" key as DebtorLastName_ToolTip.
            Dim s As String = Me.UserDefinedToolTip("LastName")
            If s = "" Then s = "Enter LastName"
            Return s
        End Get
    End Property

#End Region

#Region "Form Size"

    ''' <summary>
    ''' Uses UserGetFormWidth when it is positive and 800 otherwise; for example 640 gives 640,
    ''' while 0 or -1 gives 800.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is read twice, once for the test and once for the return value.
            If (Me.UserGetFormWidth > 0) Then
                Return Me.UserGetFormWidth
            End If
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth with a fallback of 300: any value of zero or below gives 300.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If (Me.UserGetFormHeight > 0) Then
                Return Me.UserGetFormHeight
            End If
            Return 300
        End Get
    End Property
#End Region

#Region "Parent Objects"

    ''' <summary>
    ''' Delegates to the parent collection; returns Nothing when the item has no ParentCollection,
    ''' which is the case for every instance built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation and Nothing rule as ParentRecordCardViewModel.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region


#Region "Constructor and Initialisation"

    ''' <summary>
    ''' Attach decides whether the item joins the collection's vmList and whether later edits set
    ''' ParentCollection.Modified.
    ''' </summary>
    Public Sub New(ParentCollection As StudyMember_SelectByContactViewModelCollection, Attach As Boolean)
        ' In design mode ParentCollection and Attached are left unset and nothing is added to
        ' vmList, so the item stands alone even if Attach is True.
        If Not Bootstrapper.isDesignMode() Then
            Me.ParentCollection = ParentCollection
            Attached = Attach
            If (Attach) Then
                ' Each call with Attach True adds this instance to vmList, so building two view
                ' models for one collection adds two entries.
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ' Runs in every mode, after the parent wiring, so initialisation can rely on
        ' ParentCollection being set outside design mode.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Sets the starting tab and item type text and, outside design mode, builds the toolbar menu.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' Every new item opens on the first tab.
        SelectedTabIndex = 0

        ' ItemTypeDsc is given the plural form of the list name.
        ItemTypeDsc = "StudyMember_SelectByContacts"
        ' The toolbar is built only at run time, so designers do not run menu setup.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Gives designers a ready instance: a new collection, an item constructed with Attach True,
    ''' and a new empty model assigned to ItemModel.
    ''' </summary>
    Public Shared ReadOnly Property StudyMember_SelectByContactViewModel_DesignMode() As StudyMember_SelectByContactViewModel
        Get
            ' When this runs in design mode the constructor skips the parent wiring, so the new
            ' collection is not stored on the item and the item is not added to its vmList.
            Dim aStudyMember_SelectByContactViewModelVM As New StudyMember_SelectByContactViewModel(New StudyMember_SelectByContactViewModelCollection, True)
            ' Assigning a fresh model means later design-time reads that pass the design-mode
            ' check still find a model rather than Nothing.
            aStudyMember_SelectByContactViewModelVM.ItemModel = New StudyMember_SelectByContactModel
            Return aStudyMember_SelectByContactViewModelVM
        End Get
    End Property

#End Region

End Class
