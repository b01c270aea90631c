' Exposes the columns of one tblRequestConnection record as bindable properties of
' RequestConnectionViewModel. Each value property reads from a design-mode placeholder, then
' ItemModel, then LKRequestConnectionViewModel by column name, and otherwise yields Nothing.
' Writes land only on ItemModel through ChangePropertyValue. They raise change notifications for
' the value and its dependent properties, then flag the item, this view model and an attached
' parent collection as modified before PropertyModified receives the old value. Companion _Label,
' _ToolTip and _Visible properties prefer user-code overrides over language strings and ViewMode
' rules, and nullable lookup columns add an _IsChecked switch.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModel

    ''' <summary>
    ''' Gender (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "Gender")>
    Public Property Gender As Guid?
        Get
            ' Design mode is tested before ItemModel, so a designer surface gets a fixed
            ' placeholder GUID without touching any data model. Every value getter in this class
            ' repeats this ordering.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ItemModel wins over the lookup view model whenever it is set. Both branches of the
            ' If yield ItemModel.Gender, so an unset nullable comes back as Nothing and a set one
            ' comes back unchanged.
            If ItemModel IsNot Nothing Then Return If(ItemModel.Gender.HasValue, ItemModel.Gender, Nothing) ' Get from the viewmodel of the item
            ' Without an item, the value is read from LKRequestConnectionViewModel by the column
            ' name string. That string must match the name the lookup view model stores the column
            ' under, because no compile-time check links them.
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of Guid?)("Gender")
            Else
                ' With neither source present, the getter reports no value, and Gender_IsChecked
                ' and Gender_Visible then treat Gender as unset.
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As Guid?)

            ' Writes only reach ItemModel. When it is Nothing, the assignment is dropped and
            ' nothing goes to LKRequestConnectionViewModel. There is no null guard, so assigning
            ' Nothing clears the column, which is how unchecking Gender_IsChecked works.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue overwrites the field,
                ' because PropertyModified below needs the pre-change value.
                Dim _old_Gender = ItemModel.Gender
                ' Notifications go out only when ChangePropertyValue returns True, so reassigning
                ' the current value raises no PropertyChanged for these three names.
                If ChangePropertyValue(ItemModel.Gender, value, "Gender") Then
                    RaisePropertyChanged(NameOf(Gender))
                    ' In View mode, visibility depends on whether Gender has a value, and the
                    ' lookup selection follows Gender, so bound controls for both must re-read
                    ' after a change.
                    RaisePropertyChanged(NameOf(Gender_Visible))
                    RaisePropertyChanged(NameOf(Gender_GenderLK))
                End If
                ' These steps run whether or not ChangePropertyValue reported a change. Even
                ' assigning the same value marks the item and this view model as modified.
                ItemModel.MarkAsModified()
                ' The parent collection's Modified flag is set only while this view model is
                ' Attached, so a detached instance leaves any collection state alone.
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified gets the name and the value held before the write, so it can
                ' compare the old value against the current one.
                PropertyModified(Of Guid?)(NameOf(Gender), _old_Gender, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for Gender which can be used to databind the UI Label when displaying the value of Gender 
    ''' </summary>
    Public ReadOnly Property Gender_Label As String
        Get
            ' Starts empty and is filled by UserGetLabelDsc when user code supplies a label. A
            ' False return means no override exists.
            Dim _result As String = ""
            If Not UserGetLabelDsc("Gender", _result) Then
                ' The fallback looks up the language string keyed by the bare column name, passing
                ' the spaced English text alongside it.
                _result = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' Is Set to True if Gender has a Value. Setting the value to True will SetDefault value If possible, response to false Will set Gender to NULL 
    ''' </summary>
    Public Property Gender_IsChecked As Boolean
        Get
            ' The checked state is derived, not stored. It is True exactly when Gender currently
            ' has a value, whichever source that value came from.
            Return Gender.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state is taken before any change so PropertyModified can report the
            ' transition, for example False to True when a first lookup entry gets picked.
            Dim _old_IsChecked As Boolean = Gender.HasValue
            If Not value Then
                ' Unchecking clears Gender through its own setter, which raises the Gender,
                ' Gender_Visible and Gender_GenderLK notifications and sets the modified flags.
                Gender = Nothing
            ElseIf AvailableGenderLK.Count = 0 Then
                ' With an empty lookup list there is nothing to select, so the user is told and
                ' Gender keeps its current value. The notifications that follow let a bound
                ' checkbox re-read Gender_IsChecked, which stays False if Gender was unset.
                DisplayMessage("Select " & Gender_Label, "No 'Genders' found. Please close this form and define at least one 'Gender' in order to select this option")
            Else
                ' Checking selects the first entry of AvailableGenderLK even when Gender already
                ' has a value. With entries A then B and Gender set to B, checking again switches
                ' it to A.
                Gender_GenderLK = AvailableGenderLK(0)
                RaisePropertyChanged(NameOf(Gender_GenderLK))
            End If
            ' These notifications run on every path, including the message path, so a bound
            ' checkbox snaps back to the real state when checking fails.
            RaisePropertyChanged(NameOf(Gender_IsChecked))
            RaisePropertyChanged(NameOf(Gender_Visible))
            ' The checkbox change is reported on its own with the old Boolean, separately from
            ' whatever PropertyModified call the Gender setter made with the old GUID.
            PropertyModified(Of Boolean)(NameOf(Gender_IsChecked), _old_IsChecked, True)
        End Set
    End Property
    ''' <summary>
    ''' This visibility rule is shared by every field below. User code decides first, and ViewMode
    ''' applies only when user code leaves the choice unspecified.
    ''' </summary>
    Public ReadOnly Property Gender_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked with the column name. Hide and Show are final,
            ' regardless of ViewMode or the current value.
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In View mode an unset Gender is hidden, so read-only screens show no
                        ' empty lookup. In Edit, Create or any other mode it stays visible so it
                        ' can be filled in.
                        Case ViewStateMode.View : If Not Gender.HasValue Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                ' Any result other than Hide, Show or Notspecified hides the field.
                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for Gender 
    ''' </summary>
    Public ReadOnly Property Gender_ToolTip As String
        Get
            ' User code supplies the tooltip first. An empty result falls back to the language
            ' string keyed by the column name plus _ToolTip, a different key from the one the
            ' label uses.
            Dim _result As String = UserDefinedToolTip("Gender")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("Gender_ToolTip", "Enter Gender")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Gender Self Identify (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "GenderSelfIdentify", MaxLength:=30)>
    Public Property GenderSelfIdentify As String
        Get
            ' Text columns return a readable placeholder string in design mode instead of the GUID
            ' placeholder used for lookup columns.
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            ' The model text is returned directly and may be Nothing when the column is unset.
            If ItemModel IsNot Nothing Then Return ItemModel.GenderSelfIdentify ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of String)("GenderSelfIdentify")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: no write, no notification and no modified
            ' flag. Clearing the text therefore needs an empty string, whereas the nullable GUID
            ' setters accept Nothing.
            If value Is Nothing Then Return
            ' The MaxLength of 30 on the VSEditor attribute is not checked here, so any length is
            ' handed to ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim _old_GenderSelfIdentify = ItemModel.GenderSelfIdentify
                If ChangePropertyValue(ItemModel.GenderSelfIdentify, value, "GenderSelfIdentify") Then
                    ' Only the value is re-notified here. GenderSelfIdentify_Visible is not, so
                    ' its View-mode visibility is re-read only when something else notifies it.
                    RaisePropertyChanged(NameOf(GenderSelfIdentify))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(GenderSelfIdentify), _old_GenderSelfIdentify, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for GenderSelfIdentify which can be used to databind the UI Label when displaying the value of GenderSelfIdentify 
    ''' </summary>
    Public ReadOnly Property GenderSelfIdentify_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GenderSelfIdentify", _result) Then
                _result = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Visual Basic string equality treats Nothing as equal to "", so in View
                        ' mode the field is hidden whether the text is Nothing or empty.
                        Case ViewStateMode.View : If GenderSelfIdentify = "" Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for GenderSelfIdentify 
    ''' </summary>
    Public ReadOnly Property GenderSelfIdentify_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("GenderSelfIdentify")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("GenderSelfIdentify_ToolTip", "Enter Gender Self Identify")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Hire Remission (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "HireRemission")>
    Public Property HireRemission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This is the same lookup-column read as Gender: ItemModel first, then the lookup view
            ' model by name, with an unset nullable returned as Nothing.
            If ItemModel IsNot Nothing Then Return If(ItemModel.HireRemission.HasValue, ItemModel.HireRemission, Nothing) ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of Guid?)("HireRemission")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As Guid?)

            ' With no null guard on this nullable setter, HireRemission_IsChecked can clear the
            ' column by assigning Nothing.
            If ItemModel IsNot Nothing Then
                Dim _old_HireRemission = ItemModel.HireRemission
                If ChangePropertyValue(ItemModel.HireRemission, value, "HireRemission") Then
                    RaisePropertyChanged(NameOf(HireRemission))
                    RaisePropertyChanged(NameOf(HireRemission_Visible))
                    ' HireRemission_RemissionLK is re-notified because the selected remission
                    ' entry follows this GUID.
                    RaisePropertyChanged(NameOf(HireRemission_RemissionLK))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(HireRemission), _old_HireRemission, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for HireRemission which can be used to databind the UI Label when displaying the value of HireRemission 
    ''' </summary>
    Public ReadOnly Property HireRemission_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("HireRemission", _result) Then
                _result = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' Is Set to True if HireRemission has a Value. Setting the value to True will SetDefault value If possible, response to false Will set HireRemission to NULL 
    ''' </summary>
    Public Property HireRemission_IsChecked As Boolean
        Get
            Return HireRemission.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is captured before the branch below possibly replaces HireRemission
            ' with the first remission entry.
            Dim _old_IsChecked As Boolean = HireRemission.HasValue
            If Not value Then
                HireRemission = Nothing
            ElseIf AvailableRemissionLK.Count = 0 Then
                ' With no remission entries, checking cannot choose a default. The first argument
                ' of the message is built from HireRemission_Label, so a user-defined label
                ' appears there.
                DisplayMessage("Select " & HireRemission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
            Else
                ' With entries present, the first of AvailableRemissionLK becomes the selection,
                ' replacing any existing value, and its notification is raised here as well.
                HireRemission_RemissionLK = AvailableRemissionLK(0)
                RaisePropertyChanged(NameOf(HireRemission_RemissionLK))
            End If
            RaisePropertyChanged(NameOf(HireRemission_IsChecked))
            RaisePropertyChanged(NameOf(HireRemission_Visible))
            PropertyModified(Of Boolean)(NameOf(HireRemission_IsChecked), _old_IsChecked, True)
        End Set
    End Property
    Public ReadOnly Property HireRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewStateMode.View : If Not HireRemission.HasValue Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for HireRemission 
    ''' </summary>
    Public ReadOnly Property HireRemission_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("HireRemission")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("HireRemission_ToolTip", "Enter Hire Remission")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Hire Required (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "HireRequired")>
    Public Property HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean columns are not nullable, so the model value is returned as is.
            If ItemModel IsNot Nothing Then Return ItemModel.HireRequired ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of Boolean)("HireRequired")
            Else
                ' In Visual Basic, Return Nothing from a Boolean property yields False, so
                ' HireRequired with no source reads as False, the same as the design-mode value.
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As Boolean)

            ' Boolean columns have no null guard and no _IsChecked companion. Every assignment
            ' while ItemModel is present sets the modified flags, even False over False.
            If ItemModel IsNot Nothing Then
                Dim _old_HireRequired = ItemModel.HireRequired
                If ChangePropertyValue(ItemModel.HireRequired, value, "HireRequired") Then
                    RaisePropertyChanged(NameOf(HireRequired))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Boolean)(NameOf(HireRequired), _old_HireRequired, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for HireRequired which can be used to databind the UI Label when displaying the value of HireRequired 
    ''' </summary>
    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("HireRequired", _result) Then
                _result = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Boolean always has a displayable value, so when user code leaves
                        ' visibility unspecified the field shows in every ViewMode. Only Hide or
                        ' an unrecognised result hides it.
                        Case ViewStateMode.View
                            Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for HireRequired 
    ''' </summary>
    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("HireRequired")
            If _result = "" Then
                ' The fallback tooltip key again adds _ToolTip to the column name, so HireRequired
                ' and HireRequired_ToolTip are separate language entries.
                _result = XperiosLanguage.GetLanguageString("HireRequired_ToolTip", "Enter Hire Required")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Last Name (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.LastName ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of String)("LastName")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is dropped before ItemModel is even checked, and the
            ' 30-character MaxLength on the attribute is not applied in this setter.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim _old_LastName = ItemModel.LastName
                ' Only an actual change raises the LastName notification, but the modified flags
                ' below are set on every non-Nothing assignment.
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged(NameOf(LastName))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(LastName), _old_LastName, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for LastName which can be used to databind the UI Label when displaying the value of LastName 
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("LastName", _result) Then
                _result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, in View mode a LastName of Nothing compares equal to "" and
                        ' is hidden, while any non-empty text shows. In Edit or Create both cases
                        ' show.
                        Case ViewStateMode.View : If LastName = "" Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for LastName 
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("LastName")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Looked After Child (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "LookedAfterChild")>
    Public Property LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.LookedAfterChild ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of Boolean)("LookedAfterChild")
            Else
                ' As with HireRequired, Nothing converts to False here, so a record with no source
                ' reads as not looked after.
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As Boolean)

            If ItemModel IsNot Nothing Then
                Dim _old_LookedAfterChild = ItemModel.LookedAfterChild
                If ChangePropertyValue(ItemModel.LookedAfterChild, value, "LookedAfterChild") Then
                    RaisePropertyChanged(NameOf(LookedAfterChild))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Boolean)(NameOf(LookedAfterChild), _old_LookedAfterChild, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for LookedAfterChild which can be used to databind the UI Label when displaying the value of LookedAfterChild 
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("LookedAfterChild", _result) Then
                _result = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' This follows the HireRequired_Visible rule: all three ViewMode branches return True, so only
    ''' the user-code result can hide it.
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewStateMode.View
                            Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create
                            Return True

                        Case Else
                            Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for LookedAfterChild 
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("LookedAfterChild")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("LookedAfterChild_ToolTip", "Enter Looked After Child")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Medical Notes (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "MedicalNotes", MaxLength:=10000)>
    Public Property MedicalNotes As String
        Get
            ' The design-mode placeholder is short, although the attribute allows up to 10000
            ' characters, far more than the other text columns in this class. The setter applies
            ' no length limit itself.
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.MedicalNotes ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of String)("MedicalNotes")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As String)
            ' The same Nothing guard applies: clearing the notes requires assigning "", which then
            ' hides them in View mode.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim _old_MedicalNotes = ItemModel.MedicalNotes
                If ChangePropertyValue(ItemModel.MedicalNotes, value, "MedicalNotes") Then
                    RaisePropertyChanged(NameOf(MedicalNotes))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(MedicalNotes), _old_MedicalNotes, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for MedicalNotes which can be used to databind the UI Label when displaying the value of MedicalNotes 
    ''' </summary>
    Public ReadOnly Property MedicalNotes_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("MedicalNotes", _result) Then
                _result = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Empty notes are hidden only in View mode. Edit and Create keep the field
                        ' visible so notes can be entered.
                        Case ViewStateMode.View : If MedicalNotes = "" Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for MedicalNotes 
    ''' </summary>
    Public ReadOnly Property MedicalNotes_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("MedicalNotes")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("MedicalNotes_ToolTip", "Enter Medical Notes")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Nationality Code (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "NationalityCode", MaxLength:=3)>
    Public Property NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.NationalityCode ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of String)("NationalityCode")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here too, and the three-character MaxLength on the attribute is
            ' not checked in this setter.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim _old_NationalityCode = ItemModel.NationalityCode
                If ChangePropertyValue(ItemModel.NationalityCode, value, "NationalityCode") Then
                    RaisePropertyChanged(NameOf(NationalityCode))
                    ' NationalityCode is the only text column in this class whose setter also
                    ' re-notifies its _Visible property. Its View-mode visibility therefore
                    ' updates as soon as the code becomes empty or non-empty.
                    RaisePropertyChanged(NameOf(NationalityCode_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(NationalityCode), _old_NationalityCode, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for NationalityCode which can be used to databind the UI Label when displaying the value of NationalityCode 
    ''' </summary>
    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("NationalityCode", _result) Then
                _result = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Any non-empty code shows in View mode. Nothing or "" hides it, because
                        ' Visual Basic compares Nothing equal to an empty string.
                        Case ViewStateMode.View : If NationalityCode = "" Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for NationalityCode 
    ''' </summary>
    Public ReadOnly Property NationalityCode_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("NationalityCode")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("NationalityCode_ToolTip", "Enter Nationality Code")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Pronouns (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "Pronouns", MaxLength:=30)>
    Public Property Pronouns As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Pronouns ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of String)("Pronouns")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As String)
            ' Pronouns uses the same guard: assigning Nothing is a no-op, and assigning "" clears
            ' the column and sets the modified flags.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim _old_Pronouns = ItemModel.Pronouns
                If ChangePropertyValue(ItemModel.Pronouns, value, "Pronouns") Then
                    RaisePropertyChanged(NameOf(Pronouns))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(Pronouns), _old_Pronouns, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for Pronouns which can be used to databind the UI Label when displaying the value of Pronouns 
    ''' </summary>
    Public ReadOnly Property Pronouns_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Pronouns", _result) Then
                _result = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A bound visibility needs an outside notification to re-read this in View
                        ' mode, because the Pronouns setter raises only the value change.
                        Case ViewStateMode.View : If Pronouns = "" Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for Pronouns 
    ''' </summary>
    Public ReadOnly Property Pronouns_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("Pronouns")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("Pronouns_ToolTip", "Enter Pronouns")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Pupil ID (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The pattern matches the other nullable GUID columns: the HasValue test returns the
            ' same ItemModel value either way, and a missing item falls back to the lookup view
            ' model.
            If ItemModel IsNot Nothing Then Return If(ItemModel.PupilID.HasValue, ItemModel.PupilID, Nothing) ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of Guid?)("PupilID")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim _old_PupilID = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged(NameOf(PupilID))
                    RaisePropertyChanged(NameOf(PupilID_Visible))
                    ' The lookup companion is notified by a literal name string rather than
                    ' NameOf, so renaming that property is not caught at compile time.
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(PupilID), _old_PupilID, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for PupilID which can be used to databind the UI Label when displaying the value of PupilID 
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("PupilID", _result) Then
                _result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' Is Set to True if PupilID has a Value. Setting the value to True will SetDefault value If possible, response to false Will set PupilID to NULL 
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            ' PupilID_IsChecked only clears. Setting it True leaves PupilID unchanged because no
            ' lookup list is consulted here, but the notifications and PropertyModified below
            ' still run.
            Dim _old_IsChecked As Boolean = PupilID.HasValue
            If Not value Then
                PupilID = Nothing
            End If
            ' After a True assignment with PupilID unset, the checked notification makes a bound
            ' checkbox re-read False and uncheck itself.
            RaisePropertyChanged(NameOf(PupilID_IsChecked))
            RaisePropertyChanged(NameOf(PupilID_Visible))
            PropertyModified(Of Boolean)(NameOf(PupilID_IsChecked), _old_IsChecked, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An unset PupilID is hidden in View mode, and any value shows. In Edit or
                        ' Create the field is always visible.
                        Case ViewStateMode.View : If Not PupilID.HasValue Then Return False Else Return True

                        Case ViewStateMode.Edit, ViewStateMode.Create : Return True

                        Case Else : Return True

                    End Select

                Case Else : Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for PupilID 
    ''' </summary>
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("PupilID")
            If _result = "" Then
                _result = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Relationship Type (from tblRequestConnection) 
    ''' </summary>
    <VSEditor("tblRequestConnection", "RelationshipType")>
    Public Property RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The same resolution order as the other lookup columns applies: design placeholder,
            ' then ItemModel, then LKRequestConnectionViewModel by the RelationshipType name.
            If ItemModel IsNot Nothing Then Return If(ItemModel.RelationshipType.HasValue, ItemModel.RelationshipType, Nothing) ' Get from the viewmodel of the item
            If LKRequestConnectionViewModel IsNot Nothing Then
                Return LKRequestConnectionViewModel.GetValue(Of Guid?)("RelationshipType")
            Else
                Return Nothing ' No value defined
            End If
        End Get
        Set(ByVal value As Guid?)

            ' This is the nullable setter pattern: Nothing clears the column, and a missing
            ' ItemModel drops the write.
            If ItemModel IsNot Nothing Then
                Dim _old_RelationshipType = ItemModel.RelationshipType
                If ChangePropertyValue(ItemModel.RelationshipType, value, "RelationshipType") Then
                    RaisePropertyChanged(NameOf(RelationshipType))
                    RaisePropertyChanged(NameOf(RelationshipType_Visible))
                    ' RelationshipType_RelationshipTypeLK is re-notified here, referenced through
                    ' NameOf, so it follows this GUID whenever ChangePropertyValue reports a
                    ' change.
                    RaisePropertyChanged(NameOf(RelationshipType_RelationshipTypeLK))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(RelationshipType), _old_RelationshipType, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label/Description for RelationshipType which can be used to databind the UI Label when displaying the value of RelationshipType 
    ''' </summary>
    Public ReadOnly Property RelationshipType_Label As String
        Get
            Dim _result As String = ""
            ' With no user-code label, the language string keyed by RelationshipType is used,
            ' passing "Relationship Type" as its display text.
            If Not UserGetLabelDsc("RelationshipType", _result) Then
                _result = XperiosLanguage.GetLanguageString("RelationshipType", "Relationship Type")
            End If
            Return _result
        End Get
    End Property
End Class
