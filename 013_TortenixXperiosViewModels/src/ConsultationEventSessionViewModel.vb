' Wraps one consultation event session record for data binding. Each session column has a getter
' that reads the loaded ConsultationEventSessionModel, falls back to a lookup copy when no model
' is held, and otherwise gives a default. Each setter writes the model, raises change
' notifications and marks the item, and an attached parent collection, as modified. Companion
' _Label, _ToolTip, _Formatted and _Visible properties let user rules override language strings,
' formatting and visibility, and ViewMode decides the default when no rule applies. A long run of
' read-only TeacherID_ properties shows fields of the entry held in TeacherID_TeacherLK.
' GetItemAsync loads the teacher list for a standalone item before fetching the model, and
' SaveDataAsync runs the before hook, the update, the after hook and finally a sync update, in
' that order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventSessionViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Parent Collection "
    ''' <summary>
    ''' Shadows the base property with a typed view of ParentListCollection. It returns Nothing when
    ''' no parent is set and throws InvalidCastException if the base holds a different collection
    ''' type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ConsultationEventSessionViewModelCollection
        Get
            ' CType on a Nothing reference gives Nothing, so a standalone item sees
            ' ParentCollection as Nothing. RootViewModel, TeacherLK and GetItemAsync each test for
            ' that to choose their standalone branch.
            Return CType(ParentListCollection, ConsultationEventSessionViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' A typed view over ItemModelBase. Reads and writes go straight to the base member, so both
    ''' names always refer to the same model.
    ''' </summary>
    Public Shadows Property ItemModel As ConsultationEventSessionModel
        Get
            ' Every session getter and setter in this class goes through this cast. A model of
            ' another type stored in ItemModelBase is therefore accepted when assigned, but fails
            ' on the first property read.
            Return CType(ItemModelBase, ConsultationEventSessionModel)
        End Get
        Set(value As ConsultationEventSessionModel)
            ' Assigning here replaces the base model outright. GetItemAsync relies on this to swap
            ' in a freshly loaded model, and from then on every getter reads that model.
            ItemModelBase = value
        End Set
    End Property
#End Region
#Region " Properties "

    ''' <summary>
    ''' The attribute ties this property to the ConsultationEvent column of
    ''' tblConsultationEventSession. The same property is copied into the sync model that
    ''' UpdateLKDataAsync sends.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEvent")>
    Public Property ConsultationEvent As Guid
        Get
            ' The sources are tried in order: the design-time placeholder, then the loaded model,
            ' then the lookup copy. When none applies, Nothing yields the default Guid.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A held model always wins, even when the lookup copy also carries a value. After a
            ' successful GetItemAsync, the lookup copy's ConsultationEvent is no longer visible
            ' through this property.
            If ItemModel IsNot Nothing Then Return ItemModel.ConsultationEvent
            ' The lookup copy is read by field name, so this string must match the lookup's field.
            If LKConsultationEventSessionViewModel IsNot Nothing Then Return LKConsultationEventSessionViewModel.GetValue(Of Guid)("ConsultationEvent")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Without an ItemModel the assignment is silently dropped. The lookup copy is never
            ' written by any setter here.
            If ItemModel IsNot Nothing Then
                ' The original value is captured before ChangePropertyValue so that
                ' PropertyModified receives the prior value.
                Dim tOrig As Guid = ItemModel.ConsultationEvent
                ' Only a True result from ChangePropertyValue raises the two notifications below,
                ' so bindings are not refreshed when the same ID is assigned again.
                If ChangePropertyValue(ItemModel.ConsultationEvent, value, NameOf(ConsultationEvent)) Then
                    ' NameOf keeps this notification in step with the property name. The literal
                    ' companion name on the next line has no such check.
                    RaisePropertyChanged(NameOf(Me.ConsultationEvent))
                    ' This is a literal name that refreshes the companion lookup property along
                    ' with the ID. A rename elsewhere will not be caught by the compiler.
                    RaisePropertyChanged("ConsultationEvent_ConsultationEventLK")
                End If
                ' These lines run even when ChangePropertyValue reports no change. Assigning the
                ' current value therefore still marks both the model and this item as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection. A detached item marks only
                ' itself.
                If Attached Then ParentCollection.Modified = True
                ' The item's own flag is set after the parent flag. GetItemAsync and SaveDataAsync
                ' are the places in this class that set it back to False.
                Modified = True
                ' PropertyModified runs last, after every modified flag is set, and receives the
                ' value captured before ChangePropertyValue ran.
                PropertyModified(NameOf(ConsultationEvent), tOrig, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only caption for the ConsultationEvent editor. It is recomputed on every read, so a
    ''' user label added later is picked up the next time a binding asks.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Label As String
        Get
            ' The string starts empty and is replaced either by UserGetLabelDsc or by the language
            ' lookup on the next line.
            Dim tDsc As String = ""
            ' A user label wins. Otherwise the language string keyed by the property name is used,
            ' with the English text as the fallback.
            If Not UserGetLabelDsc(NameOf(ConsultationEvent), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            ' The result is never Nothing when the language lookup returns its fallback text,
            ' because that fallback is a fixed non-empty caption.
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' For this ID field the default with no user rule is True in every mode. This differs from
    ''' FromDate and ToDate, whose Modify branch hides an unset value.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get
            ' A user rule wins. With no rule, this field is shown in Modify mode and in every
            ' other mode.
            Select Case UserCodeCheckVisibility(NameOf(ConsultationEvent))
                ' A user Hide rule returns False before ViewMode is looked at, so it hides the
                ' field in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' A user Show rule likewise returns True without consulting ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read only when UserCodeCheckVisibility reports Notspecified, so
                    ' user rules always take precedence over the mode.
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for a CheckVisibilityEnum value other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the ConsultationEvent editor, resolved again on every read with no caching.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_ToolTip As String
        Get
            ' The user tooltip is looked up under the bare property name. The language fallback
            ' below uses the property name plus _ToolTip, so the two keys differ only by that
            ' suffix.
            Dim tTip As String = UserDefinedToolTip(NameOf(ConsultationEvent))
            ' An empty user tooltip falls back to the language string. VB compares Nothing as
            ' equal to "", so Nothing falls back as well.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("ConsultationEvent_ToolTip", "Enter Consultation Event")
            ' A user tooltip that is not empty is returned exactly as given, without the language
            ' lookup.
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' ConsultationEventSession is the record's own key. The GetItemAsync overload without an ID
    ''' reloads by it, and UpdateLKDataAsync deletes the sync copy by it.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
    Public Property ConsultationEventSession As Guid
        Get
            ' The designer gets a fixed placeholder ID and never reads a model or lookup copy.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With a model held, its key is returned even when the lookup copy's "ID" field holds
            ' another value.
            If ItemModel IsNot Nothing Then Return ItemModel.ConsultationEventSession
            ' The lookup copy stores this ID under "ID", not under the property name.
            If LKConsultationEventSessionViewModel IsNot Nothing Then Return LKConsultationEventSessionViewModel.GetValue(Of Guid)("ID")
            ' With neither source, the key is the default Guid. A GetItemAsync call without an ID
            ' would then ask the proxy for that value.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Without a model the new key is dropped, so an item built only on a lookup copy
            ' cannot be given a new key through this setter.
            If ItemModel IsNot Nothing Then
                ' The prior key is captured before ChangePropertyValue so that PropertyModified
                ' can be told what it was.
                Dim tOrig As Guid = ItemModel.ConsultationEventSession
                ' As with ConsultationEvent, the model and the item are marked modified below
                ' whether or not the value changed.
                If ChangePropertyValue(ItemModel.ConsultationEventSession, value, NameOf(ConsultationEventSession)) Then
                    ' Unlike ConsultationEvent and TeacherID, no companion lookup property is
                    ' raised when the key changes.
                    RaisePropertyChanged(NameOf(Me.ConsultationEventSession))
                End If
                ItemModel.MarkAsModified()
                ' The parent flag is set only for an attached item, and ParentCollection is read
                ' only when Attached is True.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified is called even when the key did not change, because it sits
                ' outside the ChangePropertyValue test.
                PropertyModified(NameOf(ConsultationEventSession), tOrig, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the key field, built by the same label rule as ConsultationEvent_Label.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is the bare property name, and the fallback caption separates the
            ' words with spaces.
            If Not UserGetLabelDsc(NameOf(ConsultationEventSession), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' With no user rule the key field is shown in every mode, even when it holds the default Guid.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get
            ' The rule key comes from NameOf, so renaming the property renames the key stored user
            ' rules are matched against.
            Select Case UserCodeCheckVisibility(NameOf(ConsultationEventSession))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases handles.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the key field, using the ConsultationEventSession_ToolTip language key when no
    ''' user tooltip is set.
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(ConsultationEventSession))
            ' Nothing and an empty user tooltip both fall through to the language text.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("ConsultationEventSession_ToolTip", "Enter Consultation Event Session")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' Read-only text form of FromDate. It calls the FromDate getter on each read, so it follows
    ''' the model, the lookup copy or the design placeholder, whichever that getter picks.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            ' The empty start value is kept only if a user formatter reports success with empty
            ' text. Otherwise the String.Format below replaces it.
            Dim tTxt As String = ""
            ' A user formatter wins. Otherwise the date is shown as dd-MMM-yy with month names
            ' from the UI culture; for example, 5 March 2024 gives "05-Mar-24" under an English UI
            ' culture. With no model and no lookup copy the getter yields the default Date, which
            ' shows as "01-Jan-01".
            If Not UserGetFormattedValue(NameOf(FromDate), tTxt) Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            ' The text always has the dd-MMM-yy shape unless a user formatter supplied its own.
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the FromDate column. FromDate is a plain Date, so it can never be
    ''' Nothing, unlike LastNotification.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "FromDate")>
    Public Property FromDate As Date
        Get
            ' CDate turns the placeholder string into a Date under the current culture. This runs
            ' only when IsDesignMode is True.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A held model always supplies the date, even when it is the default Date.
            If ItemModel IsNot Nothing Then Return ItemModel.FromDate
            ' GetValue(Of Date) reads the lookup copy's field named FromDate. The string must
            ' match the lookup field exactly.
            If LKConsultationEventSessionViewModel IsNot Nothing Then Return LKConsultationEventSessionViewModel.GetValue(Of Date)("FromDate")
            ' For a Date, Nothing is the default value (1 January of year 1). FromDate_Visible
            ' treats that value as unset.
            Return Nothing
        End Get
        Set(value As Date)
            ' Without a model, an assigned date is dropped and FromDate keeps reporting the lookup
            ' copy or the default.
            If ItemModel IsNot Nothing Then
                ' The prior date is kept for PropertyModified, captured before ChangePropertyValue
                ' can replace it.
                Dim tOrig As Date = ItemModel.FromDate
                ' A True result means the date changed, and only then are the value and its
                ' formatted text announced.
                If ChangePropertyValue(ItemModel.FromDate, value, NameOf(FromDate)) Then
                    RaisePropertyChanged(NameOf(Me.FromDate))
                    ' The formatted text is raised together with the value so bound text refreshes
                    ' at the same time.
                    RaisePropertyChanged(NameOf(Me.FromDate_Formatted))
                End If
                ' The model's own modified mark and this item's Modified flag are both set, so
                ' anything that checks the model or the view model sees unsaved work.
                ItemModel.MarkAsModified()
                ' A detached item skips the parent, which also avoids reading a Nothing
                ' ParentCollection.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The hook receives the name, the prior date and True, in the same order as every
                ' other session setter.
                PropertyModified(NameOf(FromDate), tOrig, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the FromDate editor, built by the same user-label-first rule as the other
    ''' captions.
    ''' </summary>
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback "From Date" is used only when both the user label and the language
            ' entry are absent.
            If Not UserGetLabelDsc(NameOf(FromDate), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' The field is shown by default, but in Modify mode it is hidden while FromDate is still the
    ''' default Date.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            ' The key is the property name itself, so user rules for the value and its visibility
            ' share one name.
            Select Case UserCodeCheckVisibility(NameOf(FromDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Modify mode the field stays hidden while FromDate still holds the
                        ' default Date.
                        Case Enums.ViewModeEnum.Modify : Return FromDate <> Nothing
                        ' Outside Modify mode the field is shown even while it holds the default
                        ' Date.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for FromDate, resolved user first, language text second.
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(FromDate))
            ' The language key is FromDate_ToolTip, and "Enter From Date" is the fallback text.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' Text form of LastNotification. Unlike FromDate_Formatted it can be empty, because the date
    ''' itself can be Nothing.
    ''' </summary>
    Public ReadOnly Property LastNotification_Formatted As String
        Get
            Dim tTxt As String = ""
            ' A user formatter is asked first. Only when it declines is the Nothing test below
            ' reached.
            If Not UserGetFormattedValue(NameOf(LastNotification), tTxt) Then
                ' Nothing gives an empty string. A Date? that holds a value is boxed as a plain
                ' Date, so the dd-MMM-yy pattern applies.
                If LastNotification IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastNotification)
            End If
            ' Empty text is returned when there is no date and no user formatter, so a bound text
            ' box shows nothing rather than a placeholder date.
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' LastNotification is the only nullable session date, and it backs the
    ''' LastNotification_IsChecked checkbox.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "LastNotification")>
    Public Property LastNotification As Date?
        Get
            ' The designer gets a fixed date, so LastNotification_IsChecked reads True in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' When a model is loaded, a Nothing in it is returned as Nothing and the lookup copy
            ' is not consulted.
            If ItemModel IsNot Nothing Then
                If ItemModel.LastNotification IsNot Nothing Then Return ItemModel.LastNotification
                ' A model that holds no notification date reports Nothing here, even if the lookup
                ' copy has one.
                Return Nothing
            End If
            ' The lookup copy is read only when no model is held at all.
            If LKConsultationEventSessionViewModel IsNot Nothing Then Return LKConsultationEventSessionViewModel.GetValue(Of Date?)("LastNotification")
            ' Nothing is returned when neither a model nor a lookup copy is held.
            Return Nothing
        End Get
        Set(value As Date?)
            ' Clearing the date to Nothing also goes through this setter, which is how
            ' LastNotification_IsChecked unchecks.
            If ItemModel IsNot Nothing Then
                ' The prior value may itself be Nothing, and it is passed to PropertyModified as
                ' it is.
                Dim tOrig As Date? = ItemModel.LastNotification
                ' ChangePropertyValue compares the nullable values. A change from Nothing to a
                ' date, or back, counts as a change and raises the notifications below.
                If ChangePropertyValue(ItemModel.LastNotification, value, NameOf(LastNotification)) Then
                    RaisePropertyChanged(NameOf(Me.LastNotification))
                    RaisePropertyChanged(NameOf(LastNotification_Formatted))
                    ' Visibility in Modify mode depends on whether the date is set, so it is
                    ' refreshed whenever the value changes.
                    RaisePropertyChanged(NameOf(LastNotification_Visible))
                End If
                ' These four steps run for every assignment, including one that sets Nothing over
                ' Nothing.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                ' Setting Modified here marks the item as unsaved, and only a successful
                ' GetItemAsync or SaveDataAsync clears it again.
                Modified = True
                PropertyModified(NameOf(LastNotification), tOrig, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for LastNotification, built by the same label rule as the other session fields.
    ''' </summary>
    Public ReadOnly Property LastNotification_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is the bare property name, and "Last Notification" is the fallback.
            If Not UserGetLabelDsc(NameOf(LastNotification), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of LastNotification: checked means a date is present.
    ''' </summary>
    Public Property LastNotification_IsChecked As Boolean
        Get
            ' The checked state is derived from the date on every read, so it has no field of its
            ' own and cannot drift from the date.
            Return LastNotification IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior state is captured before the date setter runs, because that setter changes
            ' what the getter reports.
            Dim tOrig As Boolean = Me.LastNotification IsNot Nothing
            ' Checking and unchecking both go through the LastNotification setter, so the model,
            ' the modified flags and the date notifications are all handled there.
            If value = True Then
                ' Checking stamps today's date with the time stripped. It replaces any earlier
                ' date, even when the box was already checked.
                Me.LastNotification = CDate(Now.Date)
            Else
                ' Unchecking clears the date entirely.
                Me.LastNotification = Nothing
            End If
            ' This notification is raised every time, even when the state did not change or no
            ' model was held, so bindings re-read the box after every assignment.
            RaisePropertyChanged(NameOf(LastNotification_IsChecked))
            ' LastNotification_Visible is also raised by the date setter when the date changes, so
            ' in that case it fires twice.
            RaisePropertyChanged(NameOf(LastNotification_Visible))
            ' PropertyModified receives the prior checked state as a Boolean, not the prior date.
            ' Without an ItemModel the date setter does nothing, yet these notifications still
            ' fire.
            PropertyModified(NameOf(LastNotification_IsChecked), tOrig, True)
        End Set
    End Property

    ''' <summary>
    ''' Default visibility depends on whether a notification date exists, and that is why both the
    ''' date setter and the checkbox setter raise this property.
    ''' </summary>
    Public ReadOnly Property LastNotification_Visible As Boolean
        Get
            ' A user rule decides first. The date test applies only when no rule is set.
            Select Case UserCodeCheckVisibility(NameOf(LastNotification))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Modify mode until a notification date exists.
                        Case Enums.ViewModeEnum.Modify : Return Not (LastNotification Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for a visibility value outside the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for LastNotification, resolved through the same two steps as the other tooltips.
    ''' </summary>
    Public ReadOnly Property LastNotification_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(LastNotification))
            ' The language key is LastNotification_ToolTip, and "Enter Last Notification" is the
            ' fallback.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("LastNotification_ToolTip", "Enter Last Notification")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' TeacherID is the session column tied to the teacher list. TeacherLK and AvailableTeacherLK
    ''' supply the choices a picker offers for it.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            ' The designer sees a fixed placeholder ID rather than a real teacher.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A held model always supplies the teacher ID, even when it is the default Guid.
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherID
            ' The lookup copy holds the teacher under its "TeacherID" field.
            If LKConsultationEventSessionViewModel IsNot Nothing Then Return LKConsultationEventSessionViewModel.GetValue(Of Guid)("TeacherID")
            ' With no model and no lookup copy, the default Guid is returned.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Without a model the chosen teacher is dropped, and neither the notifications nor the
            ' modified flags are touched.
            If ItemModel IsNot Nothing Then
                ' The prior teacher ID is captured for PropertyModified before the model can
                ' change.
                Dim tOrig As Guid = ItemModel.TeacherID
                ' Only a real change raises TeacherID and its companion lookup property, so
                ' picking the same teacher again refreshes nothing.
                If ChangePropertyValue(ItemModel.TeacherID, value, NameOf(TeacherID)) Then
                    RaisePropertyChanged(NameOf(Me.TeacherID))
                    ' This is a literal name for the companion teacher lookup property. The
                    ' compiler will not catch a rename.
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If
                ' The model is marked modified even when the same teacher is assigned again.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                ' The item is flagged as unsaved regardless of whether it is attached.
                Modified = True
                ' The prior teacher ID goes to PropertyModified after all flags are set.
                PropertyModified(NameOf(TeacherID), tOrig, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the teacher picker, built by the same label rule as the other fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is TeacherID, and the fallback caption is "Teacher ID".
            If Not UserGetLabelDsc(NameOf(TeacherID), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' With no user rule the teacher picker is shown in every mode, even when no teacher is set.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' The key is NameOf(TeacherID), the same name the TeacherID_ projections use as their
            ' prefix.
            Select Case UserCodeCheckVisibility(NameOf(TeacherID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for a visibility value outside the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the teacher picker.
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(TeacherID))
            ' The language key is TeacherID_ToolTip, and the fallback text is "Enter Teacher ID".
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' Text form of ToDate, rebuilt from the ToDate getter on each read.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim tTxt As String = ""
            ' Same rule as FromDate_Formatted. An unset ToDate shows as "01-Jan-01".
            If Not UserGetFormattedValue(NameOf(ToDate), tTxt) Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            ' Like FromDate_Formatted, this never returns empty text unless a user formatter
            ' supplies it.
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the ToDate column. Like FromDate it is a plain Date, so an unset value
    ''' is the default Date rather than Nothing.
    ''' </summary>
    <VSEditor("tblConsultationEventSession", "ToDate")>
    Public Property ToDate As Date
        Get
            ' CDate parses the placeholder under the current culture, and only when IsDesignMode
            ' is True.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A held model always supplies ToDate.
            If ItemModel IsNot Nothing Then Return ItemModel.ToDate
            ' The lookup copy is read under the field name ToDate.
            If LKConsultationEventSessionViewModel IsNot Nothing Then Return LKConsultationEventSessionViewModel.GetValue(Of Date)("ToDate")
            Return Nothing
        End Get
        Set(value As Date)
            ' Without a model the assignment is dropped, as in every other session setter.
            If ItemModel IsNot Nothing Then
                ' The prior ToDate is captured for PropertyModified.
                Dim tOrig As Date = ItemModel.ToDate
                ' A True result announces both the date and its formatted text.
                If ChangePropertyValue(ItemModel.ToDate, value, NameOf(ToDate)) Then
                    RaisePropertyChanged(NameOf(Me.ToDate))
                    RaisePropertyChanged(NameOf(Me.ToDate_Formatted))
                End If
                ' The model is marked modified whether or not the date changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                ' Modified on this item is set in both the attached and the detached case.
                Modified = True
                ' PropertyModified receives the prior ToDate and runs last.
                PropertyModified(NameOf(ToDate), tOrig, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ToDate, built by the same label rule.
    ''' </summary>
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is ToDate, and the fallback is "To Date".
            If Not UserGetLabelDsc(NameOf(ToDate), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' ToDate is hidden by default in Modify mode while it holds the default Date, and shown in
    ''' other modes.
    ''' </summary>
    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            ' A user rule on the ToDate key takes precedence over the date test.
            Select Case UserCodeCheckVisibility(NameOf(ToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Modify mode the field stays hidden while ToDate holds the default
                        ' Date.
                        Case Enums.ViewModeEnum.Modify : Return ToDate <> Nothing
                        ' Outside Modify mode the field is shown even when unset.
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for a visibility value outside the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ToDate.
    ''' </summary>
    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(ToDate))
            ' The language key is ToDate_ToolTip, and the fallback is "Enter To Date".
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' A typed view of LKViewModel. It is Nothing when no lookup copy is set, and the cast throws
    ''' InvalidCastException if LKViewModel holds a different type.
    ''' </summary>
    Public ReadOnly Property LKConsultationEventSessionViewModel As LKConsultationEventSessionViewModel
        Get
            ' Every getter with a lookup fallback reads through this cast, so it is evaluated on
            ' each such read.
            Return CType(LKViewModel, LKConsultationEventSessionViewModel)
        End Get
    End Property

    ''' <summary>
    ''' A standalone item has no root and returns Nothing. Otherwise the collection's root is used.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The test comes first, so a standalone item returns Nothing instead of dereferencing
            ' a Nothing collection.
            If ParentCollection Is Nothing Then Return Nothing
            ' An item inside a collection reports the collection's root, so every item in one
            ' collection shares it.
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Builds the item around an existing model, or around Nothing when values come only from the
    ''' lookup copy. Attach = True requires a parent that is not Nothing: the VmList add
    ''' dereferences ParentCollection directly, while ParentViewModel copes with Nothing through ?.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventSessionViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' The base constructor runs before any parent, model or lookup copy is assigned.
        MyBase.New()
        ' The parent is set first because the ParentViewModel line and the VmList add both read
        ' through it.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' ItemModel may be Nothing here. The getters then fall back to the lookup copy assigned
        ' next, and the setters drop assignments until a model arrives.
        Me.ItemModelBase = ItemModel
        ' An omitted lookup copy stays Nothing, and a getter with neither a model nor a lookup
        ' copy returns its type's default.
        Me.LKViewModel = LKViewModel
        ' Attached gates both the VmList add below and the parent Modified flag that every setter
        ' sets.
        Me.Attached = Attach
        ' The ComplexViewModel argument is stored as given and is not read elsewhere in this
        ' class.
        Me.ComplexViewModel = ComplexViewModel
        ' The item is already in the parent's list when InitialiseViewModel runs.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is set before InitialiseViewModel so it is in place during initialisation.
        ItemTypeDsc = "ConsultationEventSessions"
        ' InitialiseViewModel is the last step, so it runs with the parent, model, lookup copy,
        ' attachment, list membership and ItemTypeDsc already in place.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Creates an empty lookup copy with its own empty model. It becomes the source the getters
    ''' fall back to when no ItemModel is held.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' A new lookup copy is built on each call and replaces any earlier one in LKViewModel.
        Dim tLKViewModel As New LKConsultationEventSessionViewModel()
        ' The empty model is attached before LKViewModel is assigned, so the copy is never exposed
        ' without a model.
        tLKViewModel.LKConsultationEventSessionModel = New LKConsultationEventSessionModel()
        ' LKConsultationEventSessionViewModel reads this back through a cast of LKViewModel.
        LKViewModel = tLKViewModel
    End Sub
#End Region
#Region "LOOKUP TeacherID Definitions"
    ''' <summary>
    ''' Holds the teacher list only for a standalone item. Inside a collection, the TeacherLK getter
    ''' ignores it.
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    ''' <summary>
    ''' Holds a single teacher entry, unlike m_TeacherLK, which holds the whole list.
    ''' </summary>
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    ''' <summary>
    ''' Inside a collection the getter returns the collection's shared list and ignores the value
    ''' stored here. Only a standalone item reads m_TeacherLK.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            ' The parent's list is returned whenever a collection exists, even if LoadLookupsAsync
            ' stored a local list as well.
            If ParentCollection IsNot Nothing Then Return ParentCollection.TeacherLK
            ' For a standalone item this is Nothing until LoadLookupsAsync assigns a list.
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            ' The setter always writes the local field, even when the getter would return the
            ' parent's list.
            If ChangePropertyValue(m_TeacherLK, value, "") Then
                ' The notification is raised under the literal name "Teacher", not under
                ' "TeacherLK".
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the list a picker should offer. A result from GetAvailableLK wins; otherwise
    ''' TeacherLK is filtered under the "Teacher" key. The result is Nothing only when neither
    ''' source exists.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get

            ' GetAvailableLK is asked first on every read. A non-Nothing result bypasses TeacherLK
            ' and FilterLookup entirely.
            Dim tAvailableLKs As IEnumerable(Of LKTeacherViewModel) = GetAvailableLK(Of LKTeacherViewModel)()

            ' ToList builds a new list on every read, so callers never share the enumerable
            ' returned by GetAvailableLK.
            If tAvailableLKs IsNot Nothing Then Return tAvailableLKs.ToList()

            ' TeacherLK is read through its getter, so an item inside a collection filters the
            ' collection's list.
            If TeacherLK IsNot Nothing Then
                ' FilterLookup receives the "Teacher" key and the full list, and its result is
                ' what the picker shows.
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If

            ' Reached only when there is no override and no teacher list, so bindings must accept
            ' Nothing.
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblTeacher, not the session table. Every TeacherID_ property from here
    ''' on is read-only and has no setter, so these values change only when the teacher entry does.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            ' Teacher dates get the same fixed design-time placeholder as the session dates.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' All teacher fields below read from TeacherID_TeacherLK. When it is Nothing, ?.
            ' yields Nothing for nullable and reference values.
            Return TeacherID_TeacherLK?.DateStarted
        End Get
    End Property

    ''' <summary>
    ''' Text form of the teacher's start date, using the dd-MMM-yy pattern. For example, 1 September
    ''' 2015 gives "01-Sep-15" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            ' Stays empty when no user formatter applies and the date is Nothing.
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DateStarted), tTxt) Then
                ' A missing date gives an empty string instead of formatted text.
                If TeacherID_DateStarted IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
            End If
            ' Either the user's text, the formatted date, or empty text is returned.
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the teacher's start date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is the bare column name, without the TeacherID_ prefix.
            If Not UserGetLabelDsc(NameOf(TeacherID_DateStarted), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            ' Falls back to "Date Started" when neither a user label nor a language entry exists.
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the start date, with the Modify-mode Nothing test as its default.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            ' The key is NameOf(TeacherID_DateStarted), so user rules must be stored under the
            ' prefixed name, even though the language key is not prefixed.
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DateStarted))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Modify mode, a missing teacher entry and a missing date both hide the
                        ' field.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DateStarted Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for a visibility value outside the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DateFinished follows the same Date? pattern as DateStarted, giving Nothing when no teacher
    ''' entry is held or when the entry has no finish date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A Nothing teacher entry and a Nothing finish date give the same result here, so
            ' later code cannot tell them apart.
            Return TeacherID_TeacherLK?.DateFinished
        End Get
    End Property

    ''' <summary>
    ''' Text form of the finish date. For example, 31 July 2023 gives "31-Jul-23" under an English
    ''' UI culture.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DateFinished), tTxt) Then
                ' The Nothing test guards the format call, so an open-ended teacher record formats
                ' as empty text.
                If TeacherID_DateFinished IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the finish date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is DateFinished, and "Date Finished" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_DateFinished), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a teacher with no finish date is hidden in Modify mode and shown elsewhere.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DateFinished))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A user rule on TeacherID_DateFinished takes precedence over this Nothing
                        ' test.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DateFinished Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 is metadata on the attribute. The getter returns the entry's text as it is,
    ''' without trimming or cutting it.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            ' Designer placeholder text. The real value is read only at run time.
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            ' ?. returns Nothing when there is no teacher entry, and the Modify-mode test below
            ' treats that the same as blank text.
            Return TeacherID_TeacherLK?.PayReference
        End Get
    End Property

    ''' <summary>
    ''' Caption for the pay reference.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is PayReference, and the fallback is "Pay Reference".
            If Not UserGetLabelDsc(NameOf(TeacherID_PayReference), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the pay reference, defaulting to a blank-text test in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PayReference))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB compares Nothing as equal to "", so a missing teacher entry and a
                        ' blank reference both hide the field in Modify mode.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_PayReference = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The date of birth is a nullable teacher date, read the same way as the other Date? fields.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when no teacher entry is held or when the entry has no date of birth.
            Return TeacherID_TeacherLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Text form of the date of birth. The yy part keeps only the last two digits of the year, so
    ''' 12 May 1985 shows as "12-May-85".
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DOB), tTxt) Then
                ' The format call runs only when a date exists.
                If TeacherID_DOB IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the date of birth.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "DOB".
            If Not UserGetLabelDsc(NameOf(TeacherID_DOB), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the date of birth is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Not (… Is Nothing) is the same test the other nullable teacher dates
                        ' use.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DOB Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' QualifiedTeacher is a plain Boolean projection, so a binding always receives True or False.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            ' The designer always shows this flag unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            ' If falls back to False when no teacher is selected, so the value is never Nothing.
            Return If(TeacherID_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the qualified-teacher flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is QualifiedTeacher, and "Qualified Teacher" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_QualifiedTeacher), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, this flag is shown whatever its value or the mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_QualifiedTeacher))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Boolean has no empty state, so Modify mode shows this field whatever
                        ' its value.
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DfEENo carries MaxLength 12 on its attribute. The name is used as it stands for the
    ''' property, the language key and the placeholder text.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            ' The placeholder repeats the column name in brackets.
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            ' Nothing when there is no teacher entry, which the Modify test below counts as blank.
            Return TeacherID_TeacherLK?.DfEENo
        End Get
    End Property

    ''' <summary>
    ''' Caption for the DfEENo field.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption is "Df EENo", split exactly as written in the call.
            If Not UserGetLabelDsc(NameOf(TeacherID_DfEENo), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for DfEENo, whose default depends on whether the text is blank.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DfEENo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Nothing or blank DfEENo hides the field in Modify mode.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DfEENo = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' TravelBase carries MaxLength 30 on its attribute, and the getter does not apply that limit.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            ' ?. yields Nothing for a missing teacher entry.
            Return TeacherID_TeacherLK?.TravelBase
        End Get
    End Property

    ''' <summary>
    ''' Caption for the travel base.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is TravelBase, and "Travel Base" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_TravelBase), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank or missing travel base is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_TravelBase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB's "=" comparison with "" matches both Nothing and empty text here.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_TravelBase = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Area is a nullable Guid, shown raw rather than through any lookup of its own in this class.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            ' The placeholder Guid is parsed and returned wrapped as Guid?, so the designer sees a
            ' value rather than Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The Area ID is shown as a raw Guid?. In Modify mode it is hidden while Nothing.
            Return TeacherID_TeacherLK?.Area
        End Get
    End Property

    ''' <summary>
    ''' Caption for Area.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "Area".
            If Not UserGetLabelDsc(NameOf(TeacherID_Area), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Area", "Area")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default Area is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_Area Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Faculty is a nullable Guid read straight from the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no teacher entry or no faculty is set.
            Return TeacherID_TeacherLK?.Faculty
        End Get
    End Property

    ''' <summary>
    ''' Caption for Faculty.
    ''' </summary>
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "Faculty".
            If Not UserGetLabelDsc(NameOf(TeacherID_Faculty), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Faculty, with the same Nothing test as Area.
    ''' </summary>
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Faculty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_Faculty Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LineManager is another nullable Guid on the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no teacher entry or no line manager.
            Return TeacherID_TeacherLK?.LineManager
        End Get
    End Property

    ''' <summary>
    ''' Caption for the line manager.
    ''' </summary>
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is LineManager, and "Line Manager" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_LineManager), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the line manager is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LineManager))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_LineManager Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' TeacherQualification allows up to 1000 characters according to its attribute. This view
    ''' model does not check the length.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"
            ' The full text is returned as held by the teacher entry.
            Return TeacherID_TeacherLK?.TeacherQualification
        End Get
    End Property

    ''' <summary>
    ''' Caption for the qualification text.
    ''' </summary>
    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is TeacherQualification, and "Teacher Qualification" is the
            ' fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_TeacherQualification), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank qualification is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_TeacherQualification))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_TeacherQualification = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BioText allows up to 10000 characters according to its attribute, the largest MaxLength
    ''' among these teacher fields.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
            ' The text is returned whole, with no truncation for display.
            Return TeacherID_TeacherLK?.BioText
        End Get
    End Property

    ''' <summary>
    ''' Caption for the biography text.
    ''' </summary>
    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is BioText, and "Bio Text" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_BioText), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank biography is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_BioText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_BioText = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VisionModerator is a Boolean flag on the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            ' The designer shows this flag unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            ' Falls back to False when no teacher is selected.
            Return If(TeacherID_TeacherLK?.VisionModerator, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the VisionModerator flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is VisionModerator, and "Vision Moderator" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_VisionModerator), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' VisionModerator is shown in Modify mode whether it is True or False.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_VisionModerator))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VisionAdministrator is a Boolean flag handled exactly like VisionModerator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            ' The designer shows this flag unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            ' Falls back to False when no teacher is selected.
            Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the VisionAdministrator flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is VisionAdministrator, and "Vision Administrator" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_VisionAdministrator), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, the flag is shown in every mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_VisionAdministrator))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck is a nullable teacher date, read the same way as DateStarted.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or no DBSCheck date.
            Return TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' Text form of DBSCheck, empty when the date is Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DBSCheck), tTxt) Then
                ' For example, 3 February 2022 gives "03-Feb-22" under an English UI culture.
                If TeacherID_DBSCheck IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for DBSCheck.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "DBSCheck".
            If Not UserGetLabelDsc(NameOf(TeacherID_DBSCheck), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default DBSCheck is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DBSCheck))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DBSCheck Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckSubmit is a separate nullable date on the teacher entry, independent of DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or no submit date.
            Return TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' Text form of the submit date, built with the same pattern.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DBSCheckSubmit), tTxt) Then
                ' The format call is skipped for Nothing, so the text stays empty.
                If TeacherID_DBSCheckSubmit IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the submit date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption is "DBSCheck Submit", as written in the call.
            If Not UserGetLabelDsc(NameOf(TeacherID_DBSCheckSubmit), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the submit date is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckSubmit))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DBSCheckSubmit Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckRef carries MaxLength 30 on its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property

    ''' <summary>
    ''' Caption for the DBSCheck reference.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is DBSCheckRef, and "DBSCheck Ref" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_DBSCheckRef), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank reference is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DBSCheckRef = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSFormSentToContactDate is a nullable date read from the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or the date is unset.
            Return TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' Text form of the sent date, empty when it is Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DBSFormSentToContactDate), tTxt) Then
                ' Uses the UI culture for month names, like every formatted date in this class.
                If TeacherID_DBSFormSentToContactDate IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the sent date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption keeps "DBSForm" joined, exactly as written in the call.
            If Not UserGetLabelDsc(NameOf(TeacherID_DBSFormSentToContactDate), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the sent date is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DBSFormSentToContactDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DBSFormSentToContactDate Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSFormReturnedFromContactDate is the matching return date, read independently of the sent
    ''' date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or the date is unset.
            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' Text form of the return date, with the same empty-on-Nothing rule.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_DBSFormReturnedFromContactDate), tTxt) Then
                ' For example, 14 November 2021 gives "14-Nov-21" under an English UI culture.
                If TeacherID_DBSFormReturnedFromContactDate IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the return date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is the bare column name DBSFormReturnedFromContactDate.
            If Not UserGetLabelDsc(NameOf(TeacherID_DBSFormReturnedFromContactDate), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the return date is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DBSFormReturnedFromContactDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DBSFormReturnedFromContactDate Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckNotes carries MaxLength 255 on its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' The notes text is returned as held, or Nothing with no teacher entry.
            Return TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    ''' <summary>
    ''' Caption for the DBSCheck notes.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is DBSCheckNotes, and "DBSCheck Notes" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_DBSCheckNotes), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default blank notes are hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_DBSCheckNotes = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistrationExpires is a nullable date on the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or no expiry date.
            Return TeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

    ''' <summary>
    ''' Text form of the expiry date, empty when it is Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_EWCRegistrationExpires), tTxt) Then
                ' For example, 30 April 2026 gives "30-Apr-26" under an English UI culture.
                If TeacherID_EWCRegistrationExpires IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the expiry date.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption is "EWCRegistration Expires", as written in the call.
            If Not UserGetLabelDsc(NameOf(TeacherID_EWCRegistrationExpires), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the expiry date is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_EWCRegistrationExpires Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The category is an Integer bit set. The _Formatted property turns it into names, and the
    ''' per-flag _Visible properties below cover each name.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            ' The designer gets 0, the same value a missing teacher entry gives.
            If Bootstrapper.IsDesignMode Then Return 0
            ' No teacher gives 0. Zero hides the field in Modify mode and formats as an empty
            ' string.
            Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' Text form of the category bit set, built by testing one bit at a time.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            ' Text is only ever appended, so the order of the tests below fixes the order of the
            ' names.
            Dim tTxt As String = ""
            ' With no user formatter, each set bit adds one name, and the names are joined with "
            ' And ". Names come in the order of the checks below, not in bit order. For example,
            ' 130 (128 + 2) gives "Youth Worker And IndependantSchoolTeacher", and 3 (1 + 2) gives
            ' "SchoolTeacher And IndependantSchoolTeacher".
            If Not UserGetFormattedValue(NameOf(TeacherID_EWCRegistrationCategory), tTxt) Then
                If (TeacherID_EWCRegistrationCategory And 0) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "None"
                End If
                If (TeacherID_EWCRegistrationCategory And 1) <> 0 Then
                    ' The separator is added only after a name is already present, so a single set
                    ' bit gives just that name.
                    If tTxt <> "" Then tTxt += " And "
                    ' Bit 1 is tested before every other bit that can add text, so SchoolTeacher
                    ' leads whenever it is set.
                    tTxt += "SchoolTeacher"
                End If
                ' This bit is checked before 128 and 16, so it is listed ahead of them. For
                ' example, 1025 gives "SchoolTeacher And Independent Special Post-16 Institution
                ' Learning Support Worker".
                If (TeacherID_EWCRegistrationCategory And 1024) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    ' With only bit 1024 set, for example a value of 1024, the text is just this
                    ' one name, with no separator.
                    tTxt += "Independent Special Post-16 Institution Learning Support Worker"
                End If
                ' Bit 128 is tested after 1024 and before 16. For example, 144 (128 + 16) gives
                ' "Youth Worker And Principals and senior leaders in further education".
                If (TeacherID_EWCRegistrationCategory And 128) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Youth Worker"
                End If
                ' Bit 16 comes before bit 2. For example, 18 (16 + 2) gives "Principals and senior
                ' leaders in further education And IndependantSchoolTeacher".
                If (TeacherID_EWCRegistrationCategory And 16) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Principals and senior leaders in further education"
                End If
                ' The name is written as IndependantSchoolTeacher, and the per-flag visibility key
                ' below uses the same spelling.
                If (TeacherID_EWCRegistrationCategory And 2) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "IndependantSchoolTeacher"
                End If
                ' Bit 2048 follows bit 2. For example, 2050 (2048 + 2) gives
                ' "IndependantSchoolTeacher And FE Learning Support Worker".
                If (TeacherID_EWCRegistrationCategory And 2048) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "FE Learning Support Worker"
                End If
                ' Bit 256 is tested before 32 and 4. For example, 260 (256 + 4) gives "School
                ' Learning Support Worker And Independent Special Post-16 Institution Teacher".
                If (TeacherID_EWCRegistrationCategory And 256) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "School Learning Support Worker"
                End If
                ' Bit 32 follows 256. For example, 288 (256 + 32) gives "School Learning Support
                ' Worker And Adult learning practitioners".
                If (TeacherID_EWCRegistrationCategory And 32) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Adult learning practitioners"
                End If
                ' Bit 4 is tested after 32 and before 4096, so 36 (32 + 4) lists Adult learning
                ' practitioners first.
                If (TeacherID_EWCRegistrationCategory And 4) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Independent Special Post-16 Institution Teacher"
                End If
                ' Bit 4096 is the highest bit tested. For example, 4100 (4096 + 4) gives
                ' "Independent Special Post-16 Institution Teacher And Youth Support Worker".
                If (TeacherID_EWCRegistrationCategory And 4096) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Youth Support Worker"
                End If
                ' Bit 512 follows 4096 in the order. For example, 4608 (4096 + 512) gives "Youth
                ' Support Worker And Independent School Learning Support Worker".
                If (TeacherID_EWCRegistrationCategory And 512) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Independent School Learning Support Worker"
                End If
                ' Bit 64 is tested second to last. For example, 576 (512 + 64) gives "Independent
                ' School Learning Support Worker And Work Based Learning Practitioner".
                If (TeacherID_EWCRegistrationCategory And 64) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "Work Based Learning Practitioner"
                End If
                ' Bit 8 is tested last, so "FE Teacher" closes the text whenever it is set. For
                ' example, 9 (8 + 1) gives "SchoolTeacher And FE Teacher", and 8191 lists all
                ' thirteen names, ending with "FE Teacher".
                If (TeacherID_EWCRegistrationCategory And 8) <> 0 Then
                    If tTxt <> "" Then tTxt += " And "
                    tTxt += "FE Teacher"
                End If
            End If
            ' A category of 0 returns an empty string, and bits that have no check above add
            ' nothing to the text.
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the category.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption is "EWCRegistration Category", as written in the call.
            If Not UserGetLabelDsc(NameOf(TeacherID_EWCRegistrationCategory), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            Return tDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Any nonzero bit pattern shows the field in Modify mode, including bits
                        ' that have no name in the formatted text.
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_EWCRegistrationCategory = 0)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            ' The per-flag rules use a literal key, and unlike the other fields they ignore
            ' ViewMode.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
                ' A Hide rule on this literal key hides only this one flag, not the whole category
                ' field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, each flag is shown in every mode.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key is a literal string, so it must match the name the user rule is stored under, and
    ''' the compiler does not check it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, the SchoolTeacher flag is shown whatever the category value
                    ' is.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This key spells Post16 with no hyphen, while the formatted text writes Post-16. The key is
    ''' used as it stands.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Youth Worker flag, keyed by the literal YouthWorker name.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This key abbreviates to InFE, while the formatted text spells out "further education".
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key keeps the IndependantSchoolTeacher spelling used by the formatted text.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the FE Learning Support Worker flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the School Learning Support Worker flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Adult learning practitioners flag, keyed in PascalCase.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Independent Special Post-16 Institution Teacher flag, again keyed with
    ''' Post16.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Youth Support Worker flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This key spells Independent correctly, unlike the IndependantSchoolTeacher key above.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Work Based Learning Practitioner flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the FE Teacher flag, the last of the per-flag keys.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            ' Training dates follow the same rule as the other teacher dates: Nothing gives empty
            ' text and hides the field in Modify mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or no training date.
            Return TeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property

    ''' <summary>
    ''' Text form of the safeguarding training date.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_SafeguardingTraining), tTxt) Then
                ' For example, 2 October 2023 gives "02-Oct-23" under an English UI culture.
                If TeacherID_SafeguardingTraining IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the safeguarding training date.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is SafeguardingTraining, and "Safeguarding Training" is the
            ' fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_SafeguardingTraining), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the training date, with the Nothing test used only in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_SafeguardingTraining))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_SafeguardingTraining Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LastObservation is a nullable date on the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or no observation date.
            Return TeacherID_TeacherLK?.LastObservation
        End Get
    End Property

    ''' <summary>
    ''' Text form of the last observation date.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_LastObservation), tTxt) Then
                ' The Nothing test keeps an unobserved teacher's text empty.
                If TeacherID_LastObservation IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for the last observation date.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is LastObservation, and "Last Observation" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_LastObservation), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the observation date is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastObservation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_LastObservation Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' NINumber carries MaxLength 20 on its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.NINumber
        End Get
    End Property

    ''' <summary>
    ''' Caption for NINumber.
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "NINumber".
            If Not UserGetLabelDsc(NameOf(TeacherID_NINumber), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank NINumber is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_NINumber))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_NINumber = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' JobRole is a nullable Guid, shown raw like Area and Faculty.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no teacher entry or no job role.
            Return TeacherID_TeacherLK?.JobRole
        End Get
    End Property

    ''' <summary>
    ''' Caption for the job role.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is JobRole, and "Job Role" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_JobRole), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default the job role is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_JobRole))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_JobRole Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' LastObservation1 is a separate column from LastObservation and is read from its own
            ' field on the teacher entry.
            Return TeacherID_TeacherLK?.LastObservation1
        End Get
    End Property

    ''' <summary>
    ''' Text form of LastObservation1, formatted separately from LastObservation.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_LastObservation1), tTxt) Then
                ' The Nothing test applies to this column alone, whatever LastObservation holds.
                If TeacherID_LastObservation1 IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for LastObservation1.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption adds a space before the digit, giving "Last Observation 1".
            If Not UserGetLabelDsc(NameOf(TeacherID_LastObservation1), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for LastObservation1, using its own Nothing test.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastObservation1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_LastObservation1 Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SafeguardingNotes carries MaxLength 255 on its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            ' The notes are returned as held, or as Nothing with no teacher entry.
            Return TeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property

    ''' <summary>
    ''' Caption for the safeguarding notes.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is SafeguardingNotes, and "Safeguarding Notes" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_SafeguardingNotes), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default blank notes are hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_SafeguardingNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_SafeguardingNotes = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ObservationNotes allows up to 1000 characters according to its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property

    ''' <summary>
    ''' Caption for the observation notes.
    ''' </summary>
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is ObservationNotes, and "Observation Notes" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_ObservationNotes), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default blank observation notes are hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ObservationNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_ObservationNotes = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PLIExpires is a nullable date on the teacher entry.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when there is no teacher entry or no expiry date.
            Return TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property

    ''' <summary>
    ''' Text form of PLIExpires, empty when the date is Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            Dim tTxt As String = ""
            If Not UserGetFormattedValue(NameOf(TeacherID_PLIExpires), tTxt) Then
                ' For example, 1 January 2027 gives "01-Jan-27" under an English UI culture.
                If TeacherID_PLIExpires IsNot Nothing Then tTxt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
            End If
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Caption for PLIExpires.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "PLIExpires".
            If Not UserGetLabelDsc(NameOf(TeacherID_PLIExpires), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default PLIExpires is hidden in Modify mode while Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PLIExpires))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_PLIExpires Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PLINotes carries MaxLength 255 on its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.PLINotes
        End Get
    End Property

    ''' <summary>
    ''' Caption for PLINotes.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "PLINotes".
            If Not UserGetLabelDsc(NameOf(TeacherID_PLINotes), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default blank PLINotes are hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PLINotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_PLINotes = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EmergencyContactName carries MaxLength 100 on its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.EmergencyContactName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the emergency contact name.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is EmergencyContactName, and "Emergency Contact Name" is the
            ' fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_EmergencyContactName), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank contact name is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EmergencyContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_EmergencyContactName = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EmergencyContactTelNo carries MaxLength 20 on its attribute and is kept as text, not parsed
    ''' as a number.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property

    ''' <summary>
    ''' Caption for the emergency contact telephone number.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is EmergencyContactTelNo, and "Emergency Contact Tel No" is the
            ' fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_EmergencyContactTelNo), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank number is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EmergencyContactTelNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_EmergencyContactTelNo = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EmergencyContactEmail carries MaxLength 100 on its attribute, and no format check is made
    ''' here.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.EmergencyContactEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the emergency contact email.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is EmergencyContactEmail, and "Emergency Contact Email" is the
            ' fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_EmergencyContactEmail), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank email is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_EmergencyContactEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_EmergencyContactEmail = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Archive entry.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim tDsc As String = ""
            ' TeacherID_Archive uses a literal key for both its label and its visibility. No value
            ' property is read for it here.
            If Not UserGetLabelDsc("TeacherID_Archive", tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            ' Either the user label or the language text for "Archive" is returned.
            Return tDsc
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            ' With no user rule, the Archive entry is shown in every mode.
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Modify mode gives the same default as every other mode.
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' According to the attribute, the fields from here on belong to tblContact, but they are still
    ''' read from the same teacher lookup entry.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' The title is read from the same TeacherID_TeacherLK entry as the tblTeacher fields
            ' above.
            Return TeacherID_TeacherLK?.Title
        End Get
    End Property

    ''' <summary>
    ''' Caption for the title.
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "Title".
            If Not UserGetLabelDsc(NameOf(TeacherID_Title), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank title is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_Title = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FirstName carries MaxLength 30 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first name.
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is FirstName, and "First Name" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_FirstName), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank first name is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_FirstName = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LastName carries MaxLength 30 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.LastName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the last name.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is LastName, and "Last Name" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_LastName), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank last name is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_LastName = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email carries MaxLength 100 on its attribute and is separate from WorkEmail and
    ''' EmergencyContactEmail.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Caption for the email address.
    ''' </summary>
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "Email".
            If Not UserGetLabelDsc(NameOf(TeacherID_Email), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank email is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_Email = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail carries MaxLength 100 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the work email.
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is WorkEmail, and "Work Email" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_WorkEmail), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank work email is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_WorkEmail = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 carries MaxLength 20 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Caption for Mobile1.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim tDsc As String = ""
            ' The fallback caption adds a space before the digit, giving "Mobile 1".
            If Not UserGetLabelDsc(NameOf(TeacherID_Mobile1), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank mobile number is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_Mobile1 = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1 carries MaxLength 50 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first address line.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim tDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_AddressLine1), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank first address line is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_AddressLine1 = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine2 carries MaxLength 50 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second address line.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim tDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_AddressLine2), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' A blank second line is hidden in Modify mode, whatever the first line holds.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_AddressLine2 = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town carries MaxLength 50 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Caption for the town.
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "Town".
            If Not UserGetLabelDsc(NameOf(TeacherID_Town), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank town is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_Town = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' County carries MaxLength 50 on its attribute.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.County
        End Get
    End Property

    ''' <summary>
    ''' Caption for the county.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key and the fallback caption are both "County".
            If Not UserGetLabelDsc(NameOf(TeacherID_County), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("County", "County")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank county is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_County = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode carries MaxLength 10 on its attribute, and the text is not reformatted here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Nothing when no teacher entry is held.
            Return TeacherID_TeacherLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for the post code.
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is PostCode, and "Post Code" is the fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_PostCode), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' By default a blank post code is hidden in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_PostCode = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' The ID is shown as a raw Guid?. In Modify mode it is hidden while Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no teacher entry or the contact has no such ID.
            Return TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact ID.
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is the column name as it stands, and the fallback caption splits it
            ' into words.
            If Not UserGetLabelDsc(NameOf(TeacherID_ZendevioContactID), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact ID, using the Nothing test in Modify mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return Not (TeacherID_ZendevioContactID Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BlockAllCommunication is a Boolean read from the contact part of the teacher entry.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Falls back to False when no teacher is selected. Like the other Booleans, it is
            ' shown in every mode.
            Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the communication block flag.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim tDsc As String = ""
            ' The language key is BlockAllCommunication, and "Block All Communication" is the
            ' fallback.
            If Not UserGetLabelDsc(NameOf(TeacherID_BlockAllCommunication), tDsc) Then tDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, this flag is shown whatever its value.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewModeEnum.Modify : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " Overrides Functions "

    ''' <summary>
    ''' Loads the item only when no model is held yet.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' A model that is already present is kept as it is. This method never refreshes it from
        ' the server.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext()
        ' The argument 0 cannot convert to a Guid, so this call resolves to the overload without
        ' an ID and reloads by the current ConsultationEventSession key with a mask of 0.
        Return Await GetItemAsync(0)
    End Function

    ''' <summary>
    ''' The mask is forwarded unchanged, so this overload differs from the next only in where the ID
    ''' comes from.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the current ConsultationEventSession value. That value comes from the
        ' loaded model, or from the lookup copy's "ID" field when no model is held.
        Return Await GetItemAsync(ConsultationEventSession, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Every load path in this class ends here, and this is the only method here that assigns
    ''' ItemModel after construction.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Typed to the session model so that Model can be assigned to ItemModel without a cast.
        Dim tReplyContext As ServerModelReplyContext(Of ConsultationEventSessionModel)
        ' The mask is stored on the instance before anything else runs, so UpdateRequiredAsync and
        ' the hooks see this call's mask rather than an earlier one.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the method returns a fresh default reply without calling the
        ' proxy, and ItemModel is not touched.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()
        ' Only a standalone item loads its own teacher list. An item inside a collection reads
        ' TeacherLK from the collection instead.
        If ParentCollection Is Nothing Then
            ' LoadLookupsAsync always returns True, so this records that a load was attempted, not
            ' that the lookup succeeded.
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' BeforeGetItem runs after the lookups, so for a standalone item TeacherLK is already set
        ' (possibly to an empty list) when it is called.
        BeforeGetItem()
        ' A new proxy is created on every call and reads UseMaster at that moment.
        tReplyContext = Await New ConsultationEventSessionProxy(UseMaster, False).GetConsultationEventSessionModelAsync(ID)
        ' On a failed reply nothing is assigned, Modified is left as it was, and the reply is
        ' passed back unchanged.
        If tReplyContext.Success = True Then
            ' A successful call that brings back no model is turned into a not-found failure.
            ' ItemModel keeps whatever it held before.
            If tReplyContext.Model Is Nothing Then
                ' ResultInformation is cleared so that text from the proxy does not travel with
                ' the failure.
                tReplyContext.ResultInformation = ""
                ' Turning Success to False makes a missing record look like any other failed load
                ' to the caller.
                tReplyContext.Success = False
                ' The message carries the requested ID so the failing request can be identified.
                tReplyContext.ErrorContext = New ErrorContext($"ConsultationEventSession with ID {ID} not found", "", "")
                ' Returning here skips LoadLinkedTablesAsync, AfterGetItemAsync and the Modified
                ' reset, so the item's earlier state is untouched.
                Return tReplyContext.ToServerReplyContext()
            End If
            ' Assigning ItemModel switches every getter from the lookup copy to the loaded model.
            ' It must happen before the linked tables and the after hook run.
            ItemModel = tReplyContext.Model
            ' The reply from the linked-table load is not inspected, so a failure there does not
            ' stop the after hook or the Modified reset.
            Await LoadLinkedTablesAsync()
            ' AfterGetItemAsync runs before Modified is reset. Values it assigns through the
            ' property setters therefore do not leave the freshly loaded item marked as modified.
            Await AfterGetItemAsync()
            ' -- set item as unmodified
            Modified = False
        End If
        ' Both the success path and a failed proxy reply return the proxy's reply converted to a
        ' ServerReplyContext.
        Return tReplyContext.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Declared Shadows, so a call through a base-typed reference reaches the base member rather
    ''' than this one.
    ''' </summary>
    Protected Friend Shadows Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a fresh default reply without loading anything.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' As an override, this is the version GetItemAsync reaches through its call to
    ''' LoadLinkedTablesAsync.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Called by GetItemAsync after the model is assigned. Here it loads nothing and returns a
        ' fresh default reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' The order of steps matters. The before hook can stop the save before the server is called.
    ''' Modified is cleared only after both the update and the after hook succeed. The sync copy is
    ''' written last.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim tReplyContext As ServerReplyContext
        Dim tProxy As ConsultationEventSessionProxy
        ' The before hook runs before the proxy is created, so a veto costs no server call.
        tReplyContext = Await BeforeUpdateUserCodeAsync()
        ' A veto from the before hook returns that hook's reply and leaves ItemModel and Modified
        ' untouched.
        If tReplyContext.Success = False Then Return tReplyContext
        ' This proxy instance is reused for the sync step below.
        tProxy = New ConsultationEventSessionProxy(UseMaster, False)
        ' The whole ItemModel is sent, carrying every value the setters wrote since the last load
        ' or save.
        tReplyContext = Await tProxy.UpdateConsultationEventSessionModelAsync(ItemModel)

        ' A failed update returns before the after hook runs, so Modified stays True and the item
        ' can be saved again.
        If tReplyContext.Success = False Then Return tReplyContext
        ' The after hook runs only after a successful update, and its reply replaces the proxy's.
        tReplyContext = Await AfterUpdateUserCodeAsync()
        ' On success the reply returned to the caller is the after hook's reply, not the proxy's.
        If tReplyContext.Success = False Then Return tReplyContext
        ' -- set as unmodified
        Modified = False
        ' The sync step runs after Modified is cleared and returns no reply. Its outcome changes
        ' neither the Modified flag nor the value returned.
        Await UpdateLKDataAsync(tProxy)
        ' Reaching this point means the before hook, the update and the after hook all succeeded.
        Return tReplyContext
    End Function

    ''' <summary>
    ''' Keeps the sync copy in step with the item's state. ItemModel must not be Nothing, because
    ''' the first check calls into it directly. Deleted items are removed from the sync copy, and
    ''' items that are neither added, modified nor deleted are left alone.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ConsultationEventSessionProxy As ConsultationEventSessionProxy) As Task
        ' The test asks the model itself, and every session setter marks the model through
        ' MarkAsModified.
        If Not ItemModel.WasAddedOrModified() Then
            ' Deletion is keyed only by the ConsultationEventSession ID.
            If ItemModel.WasDeleted() = True Then Await ConsultationEventSessionProxy.DeleteConsultationEventSessionToSyncAsync(True, ConsultationEventSession)
            ' An item that was neither added, modified nor deleted sends nothing to the sync copy.
            Exit Function
        End If
        ' The sync model carries only these six columns, read through this view model's getters.
        ' Any other state on ItemModel is not passed on.
        Dim tModel As ConsultationEventSessionModel = New ConsultationEventSessionModel() With {.ConsultationEventSession = Me.ConsultationEventSession, .ConsultationEvent = Me.ConsultationEvent, .TeacherID = Me.TeacherID, .FromDate = Me.FromDate, .ToDate = Me.ToDate, .LastNotification = Me.LastNotification}
        ' The same True argument is passed as in the delete call above, followed by the six-column
        ' model.
        Await ConsultationEventSessionProxy.UpdateConsultationEventSessionToSyncAsync(True, tModel)
    End Function

    ''' <summary>
    ''' Loads the teacher list at most once per instance. Later calls only rerun
    ''' LoadLookupsCompletedAsync.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded is also written by GetItemAsync from this method's result, so for a
        ' standalone item it ends True either way.
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while the lookup is in
            ' flight skips the load instead of starting another one. The flag also stays True when
            ' the lookup fails, so no retry happens here.
            LookupsLoaded = True
            ' A fresh teacher proxy is built for each load and reads UseMaster at that moment.
            Dim tProxy As TeacherProxy = New TeacherProxy(UseMaster, False)
            ' ConfigureAwait(False) lets the rest of this method resume on a thread-pool thread.
            ' TeacherLK and the change notifications below may therefore be raised off the UI
            ' thread.
            Dim tTeacherReplyContext As ServerLKModelListReplyContext(Of LKTeacherModel) = Await tProxy.TeacherLookupAsync("").ConfigureAwait(False)
            ' The list is built locally and assigned once, so TeacherLK never exposes a partly
            ' filled list.
            Dim tListTeacherLK As New List(Of LKTeacherViewModel)
            If tTeacherReplyContext.Success = True Then
                ' Each lookup model is wrapped in its own LKTeacherViewModel, in the order the
                ' reply's ModelList gives them.
                For Each tModel As LKTeacherModel In tTeacherReplyContext.ModelList
                    tListTeacherLK.Add(New LKTeacherViewModel() With {.LKTeacherModel = tModel})
                Next
                ' On a standalone item this list becomes what TeacherLK returns. Inside a
                ' collection, the getter keeps returning the collection's list.
                TeacherLK = tListTeacherLK
            Else
                ' A failed lookup still sets an empty list, so AvailableTeacherLK filters an empty
                ' list rather than returning Nothing.
                TeacherLK = New List(Of LKTeacherViewModel)
            End If
            ' Raised on both the success and the failure path, so pickers re-read their choices
            ' after the first load.
            RaisePropertyChanged(NameOf(AvailableTeacherLK))
            ' This is a literal property name, so the compiler will not flag it if that property
            ' is renamed.
            RaisePropertyChanged("TeacherID_DisplayName")
        End If
        ' Runs on every call, including calls made after the list was already loaded.
        Await LoadLookupsCompletedAsync()
        ' The returned value does not reflect whether the lookup succeeded, failed or was skipped.
        Return True
    End Function
#End Region
End Class
