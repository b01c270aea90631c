' Presents one row of the tuition applicant register as a bindable view model over a
' Diary_SelectRegister_TuitionApplicantModel record. The constructor links the row to its parent
' collection and can list it there, sets the item type, and then runs initialisation and toolbar
' setup in that order. Each data property reads and writes the record through ItemModel and
' returns fixed values in design mode. Without a record, reads give Nothing and writes are
' dropped. A change is announced only when ChangePropertyValue reports one. Each field also has
' Label, Visible and ToolTip companions that first ask the base class for a user-defined answer
' before falling back to a language string, a view-mode rule or fixed text, and the two dates add
' a Formatted companion.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Diary_SelectRegister_TuitionApplicantViewModel
       Inherits ListItemBaseViewModel


       ''' <summary>
       ''' Builds one row of the tuition applicant register. Outside design mode it links the row to
       ''' ParentCollection. When Attach is True it also adds the row to that collection's VmList;
       ''' when Attach is False the row knows its parent but is not listed in it. In design mode
       ''' neither step runs, and the parent link keeps whatever value the base class starts with.
       ''' </summary>
       Public Sub New(ByVal ParentCollection As Diary_SelectRegister_TuitionApplicantViewModelCollection, ByVal Attach As Boolean)
              ' In design mode the Then branch does nothing, so Attach is ignored, Attached is not
              ' assigned by this constructor and no parent link is made; control goes straight to
              ' ItemTypeDsc.
              If Bootstrapper.IsDesignMode Then
              Else
                     ' This assignment must come before the Add below, because ParentCollection
                     ' reads ParentListCollection. If the order were swapped, VmList would be
                     ' reached through a collection that had not been set yet.
                     MyBase.ParentListCollection = ParentCollection

                     ' Attached is assigned before the Add below, so it already matches Attach
                     ' when the row appears in VmList. A row built with Attach False still has
                     ' ParentListCollection set, so ParentCollection returns the same collection
                     ' for listed and unlisted rows.
                     Me.Attached = Attach

                     ' Outside design mode a ParentCollection of Nothing gets past the assignment
                     ' above, but with Attach True the VmList access below then throws a
                     ' NullReferenceException. Callers must therefore pass a real collection
                     ' whenever they attach the row.
                     If Attach Then
                            ' The row joins VmList before InitialiseViewModel and
                            ' DefineMenuToolBar run, so anything enumerating or observing VmList
                            ' can see it before those steps have finished.
                            Me.ParentCollection.VmList.Add(Me)
                     End If
              End If
              ' Assigned on every path, design mode included, and before InitialiseViewModel. The
              ' item type is therefore already in place when initialisation starts.
              Me.ItemTypeDsc = "Diary_SelectRegister_TuitionApplicants"

              ' Runs on both paths. Outside design mode it can already reach the parent through
              ' ParentCollection, while in design mode this constructor has set up no parent link
              ' for it to use.
              Call InitialiseViewModel()

              ' Runs last, after InitialiseViewModel has completed.
              Call DefineMenuToolBar()
       End Sub


       ''' <summary>
       ''' Typed view of the base class's ParentListCollection. The base value has to be a
       ''' Diary_SelectRegister_TuitionApplicantViewModelCollection or Nothing, or the implicit
       ''' conversion fails when this property is read.
       ''' </summary>
       Public ReadOnly Property ParentCollection As Diary_SelectRegister_TuitionApplicantViewModelCollection
              Get
                     ' The base value is read on every call and nothing is cached, so a later
                     ' change to ParentListCollection is seen on the next read.
                     Return MyBase.ParentListCollection
              End Get
       End Property


       ''' <summary>
       ''' Typed view of ItemModelBase, and the record every field below reads and writes. Nothing
       ''' here means there is no record: getters return Nothing and setters drop the assignment.
       ''' </summary>
       Public Property ItemModel As Diary_SelectRegister_TuitionApplicantModel
              Get
                     ' Every field getter below goes through this property on each call, so
                     ' replacing the record switches all fields to the new one from their next
                     ' read.
                     Return MyBase.ItemModelBase
              End Get

              Set(value As Diary_SelectRegister_TuitionApplicantModel)
                     ' This setter raises no notification of its own. Nothing is accepted and puts
                     ' every field into the no-record state, where getters return Nothing and
                     ' setters return early.
                     MyBase.ItemModelBase = value
              End Set
       End Property

#Region "    Public Properties"

       ''' <summary>
       ''' Optional link to an activity plan year on the diary record. In design mode the getter
       ''' returns a fixed Guid and never touches ItemModel.
       ''' </summary>
       <VSEditor("tblDiary", "ActivityPlanYear")>
       Public Property ActivityPlanYear As Guid?
              Get
                     ' Design mode is tested before ItemModel, so a designer surface with no
                     ' record still gets a non-Nothing value, and that keeps
                     ' ActivityPlanYear_Visible True in View mode.
                     If Bootstrapper.IsDesignMode Then
                            ' Guid.Parse runs on every design-mode read, and because the literal
                            ' is fixed, each read gives an equal Guid.
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record and an unset field both read as Nothing, so callers cannot
                     ' tell them apart from this property.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' Both branches give exactly what the model field holds: a set value
                            ' is passed on unchanged and an unset one becomes Nothing. The getter
                            ' never alters a stored Guid.
                            If Me.ItemModel.ActivityPlanYear.HasValue Then
                                   Return Me.ItemModel.ActivityPlanYear
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' With no record the new value is discarded and no change notification is
                     ' raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.ActivityPlanYear

                     ' The change notification is raised only when ChangePropertyValue returns
                     ' True. Code that needs a notification on every assignment cannot rely on
                     ' this setter for it.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                            ' Only the name ActivityPlanYear is raised. ActivityPlanYear_Visible
                            ' reads this value in View mode but is not named here, so this setter
                            ' sends no notification for it.
                            MyBase.RaisePropertyChanged("ActivityPlanYear")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string for the key
       ''' "ActivityPlanYear" is used, with "Activity Plan Year" as its fallback text.
       ''' </summary>
       Public ReadOnly Property ActivityPlanYear_Label As String
              Get
                     ' FldLabel is handed to UserGetLabelDsc. When that call returns False the
                     ' value is replaced on the next line, so only a True result lets the call's
                     ' text through.
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("ActivityPlanYear", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
                     End If

                     ' The label is worked out again on every read rather than cached, so a
                     ' changed user label or language shows the next time a binding reads it.
                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' No always hides the field and Yes always shows it. DefaultView shows it in every view
       ''' mode except View, where it is hidden while ActivityPlanYear is Nothing. Any other result
       ''' hides it.
       ''' </summary>
       Public ReadOnly Property ActivityPlanYear_Visible As Boolean
              Get
                     ' UserCodeCheckVisibility is asked once per read, under the field's own name,
                     ' and its result alone picks the branch. No and Yes win over both the view
                     ' mode and the field's value.
                     Select Case MyBase.UserCodeCheckVisibility("ActivityPlanYear")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            ' Worked case: the result is DefaultView, ViewMode is View and there
                            ' is no record, so ActivityPlanYear reads Nothing and the field is
                            ' hidden. With the same record in any other ViewMode the field is
                            ' shown.
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   ' Only View mode hides empty values. In every other mode an
                                   ' empty field stays visible so a value can be entered.
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' The test reads the ActivityPlanYear property rather
                                          ' than ItemModel. In design mode the fixed Guid
                                          ' therefore keeps the field visible, and a missing
                                          ' record counts as empty.
                                          If Me.ActivityPlanYear Is Nothing Then
                                                 Return False
                                          Else
                                                 Return True
                                          End If
                                   Else
                                          Return True
                                   End If
                            ' Covers any CheckVisibilityEnum value not handled above. Such a value
                            ' hides the field rather than showing it.
                            Case Else
                                   Return False
                     End Select
              End Get
       End Property

       ''' <summary>
       ''' A user-defined tooltip takes precedence. Otherwise the fixed text "Enter
       ''' ActivityPlanYear" is shown, and it is not passed through XperiosLanguage.
       ''' </summary>
       Public ReadOnly Property ActivityPlanYear_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("ActivityPlanYear")

                     ' Visual Basic's = also treats Nothing as equal to "". Both an absent and an
                     ' empty user tooltip fall back to the generic text.
                     If OutStr = "" Then
                            ' The fallback is built from the property name, not from
                            ' ActivityPlanYear_Label, so it stays the same when the label is
                            ' localised or overridden by the user.
                            OutStr = "Enter ActivityPlanYear"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Display text for FinishDate. A value supplied by UserGetFormattedValue takes precedence.
       ''' Without one, a set date is formatted with the current UI culture, and an unset date gives
       ''' an empty string.
       ''' </summary>
       Public ReadOnly Property FinishDate_Formatted() As String

              Get
                     Dim FldValue As String = ""

                     ' When UserGetFormattedValue returns True, FldValue is returned as that call
                     ' left it, even if it is empty.
                     If Not MyBase.UserGetFormattedValue("FinishDate", FldValue) Then
                            ' FinishDate is read through its property. In design mode the fixed
                            ' design date is formatted, and a missing record counts as unset.
                            ' CurrentUICulture is used, so month abbreviations follow the UI
                            ' language and not the thread's CurrentCulture. The design value
                            ' 01-Jan-2000 comes out as 01-Jan-00 under an English UI culture.
                            If Me.FinishDate.HasValue Then
                                   ' The pattern gives a two-digit day, the month abbreviation of
                                   ' the current UI culture and a two-digit year. Dates exactly a
                                   ' century apart therefore produce the same text.
                                   Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FinishDate)
                            Else
                            End If
                     End If

                     ' This return covers two cases. Either UserGetFormattedValue answered True,
                     ' or it answered False and the date was unset, in which case FldValue is
                     ' exactly as it was before the formatting branch.
                     Return FldValue
              End Get
       End Property

       ''' <summary>
       ''' Finish date of the tuition applicant. The editor attribute ties it to the FinishDate
       ''' column of tblTuitionApplicant.
       ''' </summary>
       <VSEditor("tblTuitionApplicant", "FinishDate")>
       Public Property FinishDate As Date?
              Get
                     ' Checked before ItemModel, so a design surface shows a date without any
                     ' record, and both FinishDate_Formatted and FinishDate_Visible see that date.
                     If Bootstrapper.IsDesignMode Then
                            ' The design-mode result is a string literal that Visual Basic's
                            ' implicit conversion turns into Date?. ItemModel is not consulted.
                            Return "01-Jan-2000"
                     End If

                     ' A missing record reads as Nothing. FinishDate_Formatted treats that as an
                     ' unset date, and FinishDate_Visible hides the field for it in View mode.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' Both branches return the stored value unchanged, including any
                            ' time-of-day part. Only FinishDate_Formatted drops the time, because
                            ' its pattern has no time fields.
                            If Me.ItemModel.FinishDate.HasValue Then
                                   Return Me.ItemModel.FinishDate
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Date?)
                     ' With no record the new date is discarded and neither notification is
                     ' raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.FinishDate

                     ' ChangePropertyValue is given the stored date, the new date and the name
                     ' FinishDate, and its True result is the only trigger for the two
                     ' notifications below. Assigning Nothing goes through the same call, so a
                     ' date can be cleared here.
                     If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.FinishDate, value, "FinishDate") Then
                            ' FinishDate_Formatted is built from FinishDate, so it needs its own
                            ' notification. Without it a bound display would keep showing the
                            ' previous text after an edit.
                            MyBase.RaisePropertyChanged("FinishDate")
                            ' FinishDate_Visible also reads FinishDate in View mode, but it is not
                            ' among the names raised by this setter.
                            MyBase.RaisePropertyChanged("FinishDate_Formatted")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string keyed "FinishDate"
       ''' is used, falling back to "Finish Date".
       ''' </summary>
       Public ReadOnly Property FinishDate_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("FinishDate", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' Same rule as the other fields. In View mode the field is hidden while FinishDate is
       ''' Nothing; in any other mode DefaultView shows it.
       ''' </summary>
       Public ReadOnly Property FinishDate_Visible As Boolean
              Get
                     ' The branches are tested in the same order as in ActivityPlanYear_Visible.
                     ' The user-code result is checked before the view mode, so No hides the field
                     ' even in View mode with a date present.
                     Select Case MyBase.UserCodeCheckVisibility("FinishDate")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through the FinishDate property, so in design
                                          ' mode there is always a date here and the field stays
                                          ' visible.
                                          If Me.FinishDate Is Nothing Then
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
       ''' A user-defined tooltip takes precedence over the fixed text "Enter FinishDate".
       ''' </summary>
       Public ReadOnly Property FinishDate_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("FinishDate")

                     If OutStr = "" Then
                            ' Fixed English text, not passed through XperiosLanguage and not taken
                            ' from FinishDate_Label.
                            OutStr = "Enter FinishDate"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' First name from tblContact. The 30-character limit is declared on the editor attribute;
       ''' this property passes values through as given.
       ''' </summary>
       <VSEditor("tblContact", "FirstName", MaxLength:=30)>
       Public Property FirstName As String
              Get
                     ' Design mode returns fixed text, so designers see a filled-in field that is
                     ' visible in View mode.
                     If Bootstrapper.IsDesignMode Then
                            Return "(FirstName Value)"
                     End If

                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' Unlike the Guid? and Date? fields there is no HasValue step. The
                            ' stored string is returned as it is, Nothing included, with no
                            ' trimming or length check.
                            Return Me.ItemModel.FirstName
                     End If
              End Get

              Set(value As String)
                     ' A Nothing value is ignored instead of being stored. The only way to blank
                     ' the first name through this property is to assign an empty string.
                     If Me.ItemModel Is Nothing OrElse value Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.FirstName

                     ' Reached only with a record and a non-Nothing value. For example, assigning
                     ' an empty string over a stored name reaches ChangePropertyValue, while
                     ' assigning Nothing stopped at the guard above and left the name unchanged.
                     If Me.ChangePropertyValue(Of String)(Me.ItemModel.FirstName, value, "FirstName") Then
                            ' Only FirstName is raised. FirstName_Visible depends on this value in
                            ' View mode but is not named here.
                            MyBase.RaisePropertyChanged("FirstName")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string keyed "FirstName" is
       ''' used, falling back to "First Name".
       ''' </summary>
       Public ReadOnly Property FirstName_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("FirstName", FldLabel) Then
                            ' The same key, FirstName, is used for the user label and for the
                            ' language lookup; only the fallback text contains a space.
                            FldLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' No hides the field and Yes shows it. Under DefaultView the field is hidden only in View
       ''' mode with a blank name. Any other result hides it.
       ''' </summary>
       Public ReadOnly Property FirstName_Visible As Boolean
              Get
                     ' Unlike the Guid? and Date? fields, the emptiness test under DefaultView is
                     ' a string comparison, not an Is Nothing check.
                     Select Case MyBase.UserCodeCheckVisibility("FirstName")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Visual Basic's = treats Nothing as equal to "". In
                                          ' View mode a missing first name and an empty one both
                                          ' hide the field.
                                          If Me.FirstName = "" Then
                                                 Return False
                                          Else
                                                 Return True
                                          End If
                                   Else
                                          ' Outside View mode a blank first name stays visible, so
                                          ' the user can type a value into it.
                                          Return True
                                   End If
                            Case Else
                                   Return False
                     End Select
              End Get
       End Property

       ''' <summary>
       ''' A user-defined tooltip takes precedence over "Enter FirstName".
       ''' </summary>
       Public ReadOnly Property FirstName_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("FirstName")

                     If OutStr = "" Then
                            ' Not localised and not taken from FirstName_Label, so a translated
                            ' label can sit next to this English tooltip.
                            OutStr = "Enter FirstName"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Last name from tblContact. As with FirstName, the 30-character limit sits on the editor
       ''' attribute, and this property passes values through as given.
       ''' </summary>
       <VSEditor("tblContact", "LastName", MaxLength:=30)>
       Public Property LastName As String
              Get
                     ' Design mode returns fixed placeholder text, so the designer shows a filled
                     ' field that is visible in every view mode under DefaultView.
                     If Bootstrapper.IsDesignMode Then
                            Return "(LastName Value)"
                     End If

                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' The stored string is returned unchanged, whether Nothing or of any
                            ' length. The MaxLength on the attribute is not enforced by this
                            ' getter.
                            Return Me.ItemModel.LastName
                     End If
              End Get

              Set(value As String)
                     ' A Nothing value is ignored instead of being stored. The last name can be
                     ' blanked only by assigning an empty string.
                     If Me.ItemModel Is Nothing OrElse value Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.LastName

                     ' ChangePropertyValue decides whether the stored last name differs, and only
                     ' then is LastName raised. Because of the guard above, Nothing never reaches
                     ' this call.
                     If Me.ChangePropertyValue(Of String)(Me.ItemModel.LastName, value, "LastName") Then
                            MyBase.RaisePropertyChanged("LastName")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string keyed "LastName" is
       ''' used, falling back to "Last Name".
       ''' </summary>
       Public ReadOnly Property LastName_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("LastName", FldLabel) Then
                            ' The key LastName serves both the user label and the language lookup;
                            ' Last Name is used only as the fallback text.
                            FldLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' Follows the same visibility rule as FirstName, using LastName.
       ''' </summary>
       Public ReadOnly Property LastName_Visible As Boolean
              Get
                     ' Worked case under DefaultView in View mode: a last name of Nothing or an
                     ' empty string hides the field, while a name made only of spaces is not equal
                     ' to an empty string, so it shows.
                     Select Case MyBase.UserCodeCheckVisibility("LastName")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Visual Basic's = treats Nothing as equal to "". In
                                          ' View mode a missing last name and an empty one both
                                          ' hide the field.
                                          If Me.LastName = "" Then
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
       ''' A user-defined tooltip takes precedence over "Enter LastName".
       ''' </summary>
       Public ReadOnly Property LastName_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("LastName")

                     If OutStr = "" Then
                            ' Fixed English text built from the property name; a user tooltip that
                            ' is Nothing or empty falls through to it.
                            OutStr = "Enter LastName"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Session slot 1 of twenty. Session1 to Session20 are independent optional Guid links with
       ''' identical rules, and nothing here requires them to be filled in order. Declarations
       ''' follow the string order of the names, so Session2 comes after Session19 in this file.
       ''' </summary>
       <VSEditor("", "Session1")>
       Public Property Session1 As Guid?
              Get
                     ' Design mode gives every slot the same fixed Guid. All twenty slots
                     ' therefore read as filled and stay visible in a designer, whatever the view
                     ' mode.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record makes every slot read Nothing. Under DefaultView in View
                     ' mode that hides every slot of this row.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session1.HasValue Then
                                   Return Me.ItemModel.Session1
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' With no record the slot assignment is discarded without notification.
                     ' Assigning Nothing clears the slot, unlike the name fields, which ignore
                     ' Nothing.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session1

                     ' For example, assigning Nothing to a filled slot passes Nothing to
                     ' ChangePropertyValue, and on a True result Session1 is raised and the slot
                     ' then reads Nothing.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session1, value, "Session1") Then
                            ' Only Session1 is announced. No other slot is named, and neither is
                            ' Session1_Visible.
                            MyBase.RaisePropertyChanged("Session1")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string keyed "Session1" is
       ''' used, falling back to "Session 1". The other slots follow the same pattern with their own
       ''' numbers.
       ''' </summary>
       Public ReadOnly Property Session1_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session1", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session1", "Session 1")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode an empty slot is hidden. A register with only a few sessions filled in
       ''' therefore shows only those slots.
       ''' </summary>
       Public ReadOnly Property Session1_Visible As Boolean
              Get
                     ' Each slot asks UserCodeCheckVisibility under its own name, so user code can
                     ' hide or force one slot without touching the others.
                     Select Case MyBase.UserCodeCheckVisibility("Session1")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Tests the Session1 property, so the design-mode value
                                          ' and the missing-record case both follow its getter.
                                          If Me.Session1 Is Nothing Then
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
       ''' Each slot has its own tooltip key. The fallback here is "Enter Session1".
       ''' </summary>
       Public ReadOnly Property Session1_ToolTip As String
              Get
                     Dim OutStr As String

                     ' The lookup key is the slot's own name, so a user tooltip defined for
                     ' Session1 does not apply to any other slot.
                     OutStr = Me.UserDefinedToolTip("Session1")

                     If OutStr = "" Then
                            OutStr = "Enter Session1"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 10. Reads Nothing when there is no record or no value, and a fixed Guid in design
       ''' mode.
       ''' </summary>
       <VSEditor("", "Session10")>
       Public Property Session10 As Guid?
              Get
                     ' The design-mode test comes first here as in every slot, so slot 10 renders
                     ' in a designer without a record.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Without a record slot 10 reads Nothing, whatever other rows hold, because
                     ' each row reads only its own ItemModel.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session10.HasValue Then
                                   Return Me.ItemModel.Session10
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record the assignment is dropped and Session10 is not raised, so
                     ' the caller gets no sign from this setter that nothing was stored.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session10

                     ' Slot 10 is written only through its own model field. Filling it leaves
                     ' Session1 to Session9 untouched, so slots can be filled in any order.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session10, value, "Session10") Then
                            MyBase.RaisePropertyChanged("Session10")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The same key, Session10, drives both the user label and the language lookup; only the
       ''' fallback text, Session 10, has a space.
       ''' </summary>
       Public ReadOnly Property Session10_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session10", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session10", "Session 10")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 10 is hidden while Session10 is Nothing. It does not depend on whether
       ''' slots 1 to 9 are filled.
       ''' </summary>
       Public ReadOnly Property Session10_Visible As Boolean
              Get
                     Select Case MyBase.UserCodeCheckVisibility("Session10")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through Session10, so in design mode the fixed
                                          ' Guid keeps slot 10 visible in View mode.
                                          If Me.Session10 Is Nothing Then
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
       ''' A non-empty user tooltip under the key Session10 wins; otherwise the fixed, untranslated
       ''' text Enter Session10 is returned.
       ''' </summary>
       Public ReadOnly Property Session10_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session10")

                     If OutStr = "" Then
                            OutStr = "Enter Session10"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 11. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session11")>
       Public Property Session11 As Guid?
              Get
                     ' Returns before ItemModel is touched, so in design mode slot 11 reads the
                     ' shared fixed Guid even when no record exists.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' With no record slot 11 reads Nothing, the same as a record whose Session11
                     ' is unset; callers cannot tell the two apart here.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session11.HasValue Then
                                   Return Me.ItemModel.Session11
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record, writes to slot 11 are discarded and no notification is
                     ' raised. Assigning Nothing with a record present goes on to clear the slot.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session11

                     ' ChangePropertyValue compares the stored Session11 with the new value under
                     ' the name Session11. Only its True result leads to the notification below.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session11, value, "Session11") Then
                            ' The name raised matches the property name exactly, so bindings to
                            ' Session11 refresh; Session11_Visible is not named.
                            MyBase.RaisePropertyChanged("Session11")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 11 is worked out again on each read. A user label under Session11
       ''' takes precedence; otherwise XperiosLanguage is asked with the key Session11 and the
       ''' fallback Session 11.
       ''' </summary>
       Public ReadOnly Property Session11_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session11", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session11", "Session 11")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 11 is hidden while Session11 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session11_Visible As Boolean
              Get
                     ' Worked case: user code returns Yes for Session11 in View mode while the
                     ' slot is empty. The field shows, because Yes is returned before the view
                     ' mode is looked at.
                     Select Case MyBase.UserCodeCheckVisibility("Session11")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Uses the Session11 property, so a missing record
                                          ' counts as an empty slot and hides slot 11 in View
                                          ' mode.
                                          If Me.Session11 Is Nothing Then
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
       ''' The tooltip for slot 11 falls back to the fixed text Enter Session11 when the user
       ''' tooltip is Nothing or empty.
       ''' </summary>
       Public ReadOnly Property Session11_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session11")

                     If OutStr = "" Then
                            OutStr = "Enter Session11"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 12. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session12")>
       Public Property Session12 As Guid?
              Get
                     ' In design mode slot 12 shows the same fixed Guid as every other slot,
                     ' independent of any record.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record ends the read here with Nothing, before the model's
                     ' Session12 is consulted.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session12.HasValue Then
                                   Return Me.ItemModel.Session12
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' The record check comes before any comparison, so with no record
                     ' ChangePropertyValue is never called for Session12.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session12

                     ' Example: with a record whose slot 12 is unset, assigning a Guid hands the
                     ' unset value, the new Guid and the name Session12 to ChangePropertyValue,
                     ' and a True result raises Session12.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session12, value, "Session12") Then
                            MyBase.RaisePropertyChanged("Session12")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 12: a user label under Session12 wins, and otherwise the language
       ''' string for the key Session12 is used, with Session 12 as its fallback.
       ''' </summary>
       Public ReadOnly Property Session12_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session12", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session12", "Session 12")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 12 is hidden while Session12 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session12_Visible As Boolean
              Get
                     ' Worked case: user code returns No for Session12 in Edit or any other mode
                     ' with the slot filled, and the slot is hidden regardless.
                     Select Case MyBase.UserCodeCheckVisibility("Session12")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' In View mode under DefaultView, slot 12 is hidden
                                          ' exactly when Session12 reads Nothing, that is, with no
                                          ' record or an unset value.
                                          If Me.Session12 Is Nothing Then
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
       ''' The tooltip key is Session12. When no usable user tooltip exists, the fixed text Enter
       ''' Session12 is returned without translation.
       ''' </summary>
       Public ReadOnly Property Session12_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session12")

                     If OutStr = "" Then
                            OutStr = "Enter Session12"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 13. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session13")>
       Public Property Session13 As Guid?
              Get
                     ' Design mode short-circuits the getter for slot 13, so ItemModel is never
                     ' read in a designer.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' A set Session13 is passed through unchanged and an unset one becomes
                            ' Nothing; the getter never substitutes a default Guid outside design
                            ' mode.
                            If Me.ItemModel.Session13.HasValue Then
                                   Return Me.ItemModel.Session13
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' With no record, assigning slot 13 has no effect and raises nothing.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session13

                     ' Only a True result from ChangePropertyValue for Session13 leads to a
                     ' notification. Assigning Nothing is not filtered out, so it can clear the
                     ' slot.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session13, value, "Session13") Then
                            MyBase.RaisePropertyChanged("Session13")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 13 uses the key Session13 for both lookups; Session 13 is only the
       ''' fallback text.
       ''' </summary>
       Public ReadOnly Property Session13_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session13", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session13", "Session 13")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 13 is hidden while Session13 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session13_Visible As Boolean
              Get
                     ' Slot 13's visibility depends only on Session13, the view mode and the
                     ' user-code result for Session13, not on any neighbouring slot.
                     Select Case MyBase.UserCodeCheckVisibility("Session13")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Worked case: ViewMode is View, the result is
                                          ' DefaultView and Session13 holds a Guid, so True is
                                          ' returned and slot 13 is shown.
                                          If Me.Session13 Is Nothing Then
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
       ''' The tooltip for slot 13 uses its own key, Session13, with the fixed fallback Enter
       ''' Session13.
       ''' </summary>
       Public ReadOnly Property Session13_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session13")

                     If OutStr = "" Then
                            OutStr = "Enter Session13"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 14. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session14")>
       Public Property Session14 As Guid?
              Get
                     ' The design-mode value for slot 14 comes from parsing the same fixed literal
                     ' as the other slots.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Slot 14 reads Nothing with no record. Under DefaultView in View mode that
                     ' hides the slot.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session14.HasValue Then
                                   Return Me.ItemModel.Session14
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Discards writes to slot 14 when the row has no record, so setting Session14
                     ' before a record is assigned is lost.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session14

                     ' Slot 14 is compared and stored under the name Session14; no other slot's
                     ' model field is read or written here.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session14, value, "Session14") Then
                            MyBase.RaisePropertyChanged("Session14")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 14 comes from the user label for Session14 if there is one, and
       ''' otherwise from XperiosLanguage with the fallback Session 14.
       ''' </summary>
       Public ReadOnly Property Session14_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session14", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session14", "Session 14")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 14 is hidden while Session14 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session14_Visible As Boolean
              Get
                     ' Worked case: user code returns a CheckVisibilityEnum value other than No,
                     ' Yes or DefaultView for Session14, and slot 14 is hidden in every view mode.
                     Select Case MyBase.UserCodeCheckVisibility("Session14")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through Session14, so in design mode the fixed
                                          ' Guid counts as a value and slot 14 stays visible.
                                          If Me.Session14 Is Nothing Then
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
       ''' The tooltip for slot 14 falls back to the untranslated text Enter Session14.
       ''' </summary>
       Public ReadOnly Property Session14_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session14")

                     If OutStr = "" Then
                            OutStr = "Enter Session14"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 15. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session15")>
       Public Property Session15 As Guid?
              Get
                     ' As in the other slots, design mode returns before any record is read, so
                     ' slot 15 needs no ItemModel in a designer.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record gives Nothing for slot 15 and, in View mode under
                     ' DefaultView, hides it.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session15.HasValue Then
                                   Return Me.ItemModel.Session15
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record slot 15 ignores the assignment, and Session15 is not
                     ' raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session15

                     ' Example: assigning to slot 15 the Guid it already holds still calls
                     ' ChangePropertyValue, and a notification follows only if that call returns
                     ' True.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session15, value, "Session15") Then
                            MyBase.RaisePropertyChanged("Session15")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 15 uses the key Session15 both for the user label and for the language
       ''' lookup, with Session 15 as the fallback.
       ''' </summary>
       Public ReadOnly Property Session15_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session15", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session15", "Session 15")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 15 is hidden while Session15 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session15_Visible As Boolean
              Get
                     ' The user-code result for Session15 is read once per evaluation, and Yes
                     ' shows slot 15 even in View mode with nothing stored.
                     Select Case MyBase.UserCodeCheckVisibility("Session15")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' In View mode under DefaultView, slot 15 is hidden
                                          ' while Session15 reads Nothing and shown once it holds
                                          ' a Guid.
                                          If Me.Session15 Is Nothing Then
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
       ''' The tooltip for slot 15: a non-empty user tooltip under Session15, or else the fixed text
       ''' Enter Session15.
       ''' </summary>
       Public ReadOnly Property Session15_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session15")

                     If OutStr = "" Then
                            OutStr = "Enter Session15"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 16. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session16")>
       Public Property Session16 As Guid?
              Get
                     ' In design mode slot 16 reads the fixed Guid, so a designer shows it as
                     ' filled.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' No record means slot 16 reads Nothing, whatever the model type's defaults
                     ' would be.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session16.HasValue Then
                                   Return Me.ItemModel.Session16
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Writes to slot 16 need a record; without one the value is lost and no
                     ' notification is raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session16

                     ' ChangePropertyValue is asked about Session16 alone; slots 1 to 15 and 17 to
                     ' 20 are untouched by this call.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session16, value, "Session16") Then
                            MyBase.RaisePropertyChanged("Session16")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 16 comes from the user label for Session16 if one exists, and
       ''' otherwise from the language string keyed Session16 with the fallback Session 16.
       ''' </summary>
       Public ReadOnly Property Session16_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session16", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session16", "Session 16")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 16 is hidden while Session16 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session16_Visible As Boolean
              Get
                     ' Worked case: user code returns DefaultView for Session16 in a mode other
                     ' than View, and slot 16 is shown even while empty, so it can be filled in.
                     Select Case MyBase.UserCodeCheckVisibility("Session16")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Tests the Session16 property, so the design-mode value
                                          ' and a missing record are treated as in its getter.
                                          If Me.Session16 Is Nothing Then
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
       ''' The tooltip for slot 16 falls back to Enter Session16, which is not translated.
       ''' </summary>
       Public ReadOnly Property Session16_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session16")

                     If OutStr = "" Then
                            OutStr = "Enter Session16"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 17. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session17")>
       Public Property Session17 As Guid?
              Get
                     ' Returns the shared design-mode Guid for slot 17 before any record is read.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Slot 17 reads Nothing without a record, the same as a record whose
                     ' Session17 is unset.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session17.HasValue Then
                                   Return Me.ItemModel.Session17
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record the assignment to slot 17 is dropped silently.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session17

                     ' Example: clearing slot 17 by assigning Nothing passes Nothing to
                     ' ChangePropertyValue under the name Session17, and a True result raises
                     ' Session17.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session17, value, "Session17") Then
                            MyBase.RaisePropertyChanged("Session17")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 17 is resolved again on every read, from the user label or else from
       ''' XperiosLanguage with the fallback Session 17.
       ''' </summary>
       Public ReadOnly Property Session17_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session17", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session17", "Session 17")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 17 is hidden while Session17 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session17_Visible As Boolean
              Get
                     ' For slot 17, No hides the field and Yes shows it in every view mode; only
                     ' DefaultView brings in the view mode and the value.
                     Select Case MyBase.UserCodeCheckVisibility("Session17")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Slot 17 is hidden in View mode only while Session17
                                          ' reads Nothing; a stored Guid of any value shows it.
                                          If Me.Session17 Is Nothing Then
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
       ''' The tooltip for slot 17 is the user tooltip for Session17 when it is neither Nothing nor
       ''' empty, and otherwise Enter Session17.
       ''' </summary>
       Public ReadOnly Property Session17_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session17")

                     If OutStr = "" Then
                            OutStr = "Enter Session17"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 18. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session18")>
       Public Property Session18 As Guid?
              Get
                     ' Design mode gives slot 18 the fixed Guid without consulting ItemModel.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record ends the read for slot 18 with Nothing.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session18.HasValue Then
                                   Return Me.ItemModel.Session18
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Slot 18 accepts writes only with a record present; otherwise nothing is
                     ' stored or raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session18

                     ' The stored Session18, the new value and the name Session18 go to
                     ' ChangePropertyValue, and only a True result is followed by a notification.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session18, value, "Session18") Then
                            ' Only Session18 is raised; Session18_Visible is not named, even
                            ' though its View-mode result depends on this value.
                            MyBase.RaisePropertyChanged("Session18")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 18 uses the key Session18 for both lookups, and Session 18 serves as
       ''' the fallback text.
       ''' </summary>
       Public ReadOnly Property Session18_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session18", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session18", "Session 18")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 18 is hidden while Session18 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session18_Visible As Boolean
              Get
                     ' Worked case: DefaultView in View mode with slot 18 empty hides it, and the
                     ' same row in any other mode shows it.
                     Select Case MyBase.UserCodeCheckVisibility("Session18")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through Session18, so design mode counts as
                                          ' filled and a missing record counts as empty.
                                          If Me.Session18 Is Nothing Then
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
       ''' The tooltip for slot 18 falls back to the fixed text Enter Session18.
       ''' </summary>
       Public ReadOnly Property Session18_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session18")

                     If OutStr = "" Then
                            OutStr = "Enter Session18"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 19. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session19")>
       Public Property Session19 As Guid?
              Get
                     ' Design mode returns the fixed Guid for slot 19, so it never reaches
                     ' ItemModel.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Without a record slot 19 reads Nothing, and in View mode under DefaultView
                     ' it is then hidden.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session19.HasValue Then
                                   Return Me.ItemModel.Session19
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Writes to slot 19 are dropped without a record, with no notification.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session19

                     ' Slot 19 is compared and stored on its own field only, so filling it does
                     ' not depend on slots 1 to 18.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session19, value, "Session19") Then
                            MyBase.RaisePropertyChanged("Session19")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 19: the user label for Session19 wins, and otherwise the language
       ''' string keyed Session19 with the fallback Session 19.
       ''' </summary>
       Public ReadOnly Property Session19_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session19", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session19", "Session 19")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 19 is hidden while Session19 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session19_Visible As Boolean
              Get
                     ' Worked case: the user-code result for Session19 is No and ViewMode is not
                     ' View, so slot 19 is still hidden, because No is tested first.
                     Select Case MyBase.UserCodeCheckVisibility("Session19")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' In View mode under DefaultView, slot 19 is shown only
                                          ' while Session19 holds a Guid.
                                          If Me.Session19 Is Nothing Then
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
       ''' The tooltip for slot 19 uses the key Session19, and the fallback Enter Session19 is not
       ''' translated.
       ''' </summary>
       Public ReadOnly Property Session19_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session19")

                     If OutStr = "" Then
                            OutStr = "Enter Session19"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 2. Declared here, after slot 19, because the slots are in string order.
       ''' </summary>
       <VSEditor("", "Session2")>
       Public Property Session2 As Guid?
              Get
                     ' Design mode returns the fixed Guid for slot 2 as for every other slot.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record makes slot 2 read Nothing, which in View mode under
                     ' DefaultView hides it.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session2.HasValue Then
                                   Return Me.ItemModel.Session2
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record, assignments to slot 2 are ignored and Session2 is not
                     ' raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session2

                     ' Example: assigning a Guid to an unset slot 2 passes the unset value, the
                     ' Guid and the name Session2 to ChangePropertyValue, and a True result raises
                     ' Session2.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session2, value, "Session2") Then
                            MyBase.RaisePropertyChanged("Session2")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 2 uses the key Session2, with the fallback text Session 2.
       ''' </summary>
       Public ReadOnly Property Session2_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session2", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session2", "Session 2")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 2 is hidden while Session2 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session2_Visible As Boolean
              Get
                     ' Slot 2's visibility depends only on its own user-code result, the view mode
                     ' and Session2, so slot 2 can be hidden while slot 1 shows.
                     Select Case MyBase.UserCodeCheckVisibility("Session2")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through the Session2 property, so in design mode
                                          ' the fixed Guid keeps slot 2 visible.
                                          If Me.Session2 Is Nothing Then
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
       ''' The tooltip for slot 2: a non-empty user tooltip under Session2, or the fixed text Enter
       ''' Session2.
       ''' </summary>
       Public ReadOnly Property Session2_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session2")

                     If OutStr = "" Then
                            OutStr = "Enter Session2"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 20, the last of the twenty slots this row exposes.
       ''' </summary>
       <VSEditor("", "Session20")>
       Public Property Session20 As Guid?
              Get
                     ' In design mode slot 20 reads the fixed Guid without touching ItemModel.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Without a record slot 20 reads Nothing.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session20.HasValue Then
                                   Return Me.ItemModel.Session20
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' With no record the assignment to slot 20 is discarded and no notification
                     ' is raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session20

                     ' ChangePropertyValue decides for Session20 alone, and only its True result
                     ' raises the notification below.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session20, value, "Session20") Then
                            MyBase.RaisePropertyChanged("Session20")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 20 uses the key Session20 for the user label and the language lookup,
       ''' with Session 20 as the fallback.
       ''' </summary>
       Public ReadOnly Property Session20_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session20", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session20", "Session 20")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 20 is hidden while Session20 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session20_Visible As Boolean
              Get
                     ' Worked case: DefaultView in View mode with Session20 set shows slot 20 even
                     ' if every other slot is empty.
                     Select Case MyBase.UserCodeCheckVisibility("Session20")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Hidden in View mode exactly while Session20 reads
                                          ' Nothing, which covers both a missing record and an
                                          ' unset value.
                                          If Me.Session20 Is Nothing Then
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
       ''' The tooltip for slot 20 falls back to the untranslated text Enter Session20.
       ''' </summary>
       Public ReadOnly Property Session20_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session20")

                     If OutStr = "" Then
                            OutStr = "Enter Session20"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 3. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session3")>
       Public Property Session3 As Guid?
              Get
                     ' Design mode returns the fixed Guid for slot 3 before any record check.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Slot 3 reads Nothing without a record, just as when the record's Session3
                     ' is unset.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session3.HasValue Then
                                   Return Me.ItemModel.Session3
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Writes to slot 3 need a record; without one nothing is stored and Session3
                     ' is not raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session3

                     ' Assigning Nothing to slot 3 goes through ChangePropertyValue like any other
                     ' value, so the slot can be cleared.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session3, value, "Session3") Then
                            MyBase.RaisePropertyChanged("Session3")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 3 comes from the user label for Session3, and otherwise from the
       ''' language string with the fallback Session 3.
       ''' </summary>
       Public ReadOnly Property Session3_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session3", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session3", "Session 3")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 3 is hidden while Session3 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session3_Visible As Boolean
              Get
                     ' For slot 3, a user-code result of Yes shows the field even in View mode
                     ' with no value stored.
                     Select Case MyBase.UserCodeCheckVisibility("Session3")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through Session3, so design mode shows slot 3 and
                                          ' a missing record hides it in View mode.
                                          If Me.Session3 Is Nothing Then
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
       ''' The tooltip for slot 3 falls back to the fixed text Enter Session3 when no usable user
       ''' tooltip exists.
       ''' </summary>
       Public ReadOnly Property Session3_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session3")

                     If OutStr = "" Then
                            OutStr = "Enter Session3"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 4. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session4")>
       Public Property Session4 As Guid?
              Get
                     ' In design mode slot 4 reads the fixed Guid without any record.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record gives Nothing for slot 4.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session4.HasValue Then
                                   Return Me.ItemModel.Session4
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record the write to slot 4 is lost and no notification is raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session4

                     ' Slot 4 is compared and stored on its own model field; the other slots are
                     ' not read here.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session4, value, "Session4") Then
                            MyBase.RaisePropertyChanged("Session4")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 4 uses the key Session4, with Session 4 as the fallback text.
       ''' </summary>
       Public ReadOnly Property Session4_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session4", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session4", "Session 4")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 4 is hidden while Session4 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session4_Visible As Boolean
              Get
                     ' Worked case: user code returns an unlisted CheckVisibilityEnum value for
                     ' Session4, and slot 4 falls to Case Else and is hidden.
                     Select Case MyBase.UserCodeCheckVisibility("Session4")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' In View mode under DefaultView, slot 4 shows only
                                          ' while Session4 holds a Guid.
                                          If Me.Session4 Is Nothing Then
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
       ''' The tooltip for slot 4: the user tooltip for Session4, or the fixed text Enter Session4.
       ''' </summary>
       Public ReadOnly Property Session4_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session4")

                     If OutStr = "" Then
                            OutStr = "Enter Session4"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 5. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session5")>
       Public Property Session5 As Guid?
              Get
                     ' Design mode returns the shared fixed Guid for slot 5.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Slot 5 reads Nothing when the row has no record.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session5.HasValue Then
                                   Return Me.ItemModel.Session5
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Assignments to slot 5 are ignored without a record, and Session5 is not
                     ' raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session5

                     ' Example: replacing the Guid in slot 5 with another passes both to
                     ' ChangePropertyValue under the name Session5, and a True result raises
                     ' Session5.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session5, value, "Session5") Then
                            MyBase.RaisePropertyChanged("Session5")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 5 uses the key Session5 for both lookups, and Session 5 is the
       ''' fallback.
       ''' </summary>
       Public ReadOnly Property Session5_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session5", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session5", "Session 5")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 5 is hidden while Session5 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session5_Visible As Boolean
              Get
                     ' Worked case: DefaultView outside View mode shows slot 5 whether Session5 is
                     ' set or not.
                     Select Case MyBase.UserCodeCheckVisibility("Session5")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through the Session5 property, so design mode and
                                          ' the missing-record case follow its getter.
                                          If Me.Session5 Is Nothing Then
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
       ''' The tooltip for slot 5 falls back to Enter Session5, which is not translated.
       ''' </summary>
       Public ReadOnly Property Session5_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session5")

                     If OutStr = "" Then
                            OutStr = "Enter Session5"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 6. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session6")>
       Public Property Session6 As Guid?
              Get
                     ' In design mode slot 6 reads the fixed Guid before ItemModel is consulted.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Without a record slot 6 reads Nothing and so counts as empty for
                     ' Session6_Visible.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session6.HasValue Then
                                   Return Me.ItemModel.Session6
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Slot 6 drops writes made while the row has no record.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session6

                     ' Only a True result from ChangePropertyValue for Session6 leads to the
                     ' notification. Assigning Nothing can clear slot 6.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session6, value, "Session6") Then
                            MyBase.RaisePropertyChanged("Session6")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 6 comes from the user label for Session6, and otherwise from the
       ''' language string keyed Session6 with the fallback Session 6.
       ''' </summary>
       Public ReadOnly Property Session6_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session6", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session6", "Session 6")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 6 is hidden while Session6 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session6_Visible As Boolean
              Get
                     ' For slot 6, No hides the field in every view mode, even when Session6 holds
                     ' a Guid.
                     Select Case MyBase.UserCodeCheckVisibility("Session6")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' In View mode under DefaultView, slot 6 is hidden while
                                          ' Session6 reads Nothing.
                                          If Me.Session6 Is Nothing Then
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
       ''' The tooltip for slot 6 uses the key Session6 and falls back to the fixed text Enter
       ''' Session6.
       ''' </summary>
       Public ReadOnly Property Session6_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session6")

                     If OutStr = "" Then
                            OutStr = "Enter Session6"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 7. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session7")>
       Public Property Session7 As Guid?
              Get
                     ' Design mode returns the fixed Guid for slot 7, so a designer shows it
                     ' filled.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' With no record slot 7 reads Nothing.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session7.HasValue Then
                                   Return Me.ItemModel.Session7
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record the assignment to slot 7 does nothing.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session7

                     ' ChangePropertyValue handles Session7 alone; slots 1 to 6 need not be filled
                     ' first.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session7, value, "Session7") Then
                            MyBase.RaisePropertyChanged("Session7")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 7 uses the key Session7, with the fallback Session 7.
       ''' </summary>
       Public ReadOnly Property Session7_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session7", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session7", "Session 7")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 7 is hidden while Session7 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session7_Visible As Boolean
              Get
                     ' Worked case: user code returns Yes for Session7 in View mode with the slot
                     ' empty, and slot 7 shows.
                     Select Case MyBase.UserCodeCheckVisibility("Session7")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through the Session7 property, so the fixed
                                          ' design-mode Guid keeps slot 7 visible.
                                          If Me.Session7 Is Nothing Then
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
       ''' The tooltip for slot 7 falls back to the untranslated text Enter Session7.
       ''' </summary>
       Public ReadOnly Property Session7_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session7")

                     If OutStr = "" Then
                            OutStr = "Enter Session7"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 8. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session8")>
       Public Property Session8 As Guid?
              Get
                     ' In design mode slot 8 reads the fixed Guid without a record.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' Slot 8 reads Nothing when the row has no record.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session8.HasValue Then
                                   Return Me.ItemModel.Session8
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' Without a record the write to slot 8 is lost and Session8 is not raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session8

                     ' Example: clearing slot 8 by assigning Nothing passes the stored Guid,
                     ' Nothing and the name Session8 to ChangePropertyValue, and a True result
                     ' raises Session8.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session8, value, "Session8") Then
                            MyBase.RaisePropertyChanged("Session8")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 8 uses the key Session8 for both lookups, and Session 8 is the
       ''' fallback text.
       ''' </summary>
       Public ReadOnly Property Session8_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session8", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session8", "Session 8")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 8 is hidden while Session8 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session8_Visible As Boolean
              Get
                     ' For slot 8, DefaultView brings in the view mode, while No and Yes ignore
                     ' both the mode and the value.
                     Select Case MyBase.UserCodeCheckVisibility("Session8")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' In View mode under DefaultView, slot 8 shows only
                                          ' while Session8 holds a Guid.
                                          If Me.Session8 Is Nothing Then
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
       ''' The tooltip for slot 8: a non-empty user tooltip under Session8, or the fixed text Enter
       ''' Session8.
       ''' </summary>
       Public ReadOnly Property Session8_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session8")

                     If OutStr = "" Then
                            OutStr = "Enter Session8"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Slot 9. Same read and write rules as Session1.
       ''' </summary>
       <VSEditor("", "Session9")>
       Public Property Session9 As Guid?
              Get
                     ' Design mode returns the fixed Guid for slot 9.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record makes slot 9 read Nothing.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            If Me.ItemModel.Session9.HasValue Then
                                   Return Me.ItemModel.Session9
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' With no record, assignments to slot 9 are ignored without notification.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.Session9

                     ' Slot 9 is compared and stored on its own field under the name Session9.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Session9, value, "Session9") Then
                            MyBase.RaisePropertyChanged("Session9")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' The label for slot 9 comes from the user label for Session9, and otherwise from
       ''' XperiosLanguage with the fallback Session 9.
       ''' </summary>
       Public ReadOnly Property Session9_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("Session9", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("Session9", "Session 9")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode slot 9 is hidden while Session9 is Nothing.
       ''' </summary>
       Public ReadOnly Property Session9_Visible As Boolean
              Get
                     ' Worked case: DefaultView in View mode with no record hides slot 9, as it
                     ' does every other slot of the row.
                     Select Case MyBase.UserCodeCheckVisibility("Session9")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through Session9, so design mode counts as filled
                                          ' and a missing record counts as empty.
                                          If Me.Session9 Is Nothing Then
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
       ''' The tooltip for slot 9 falls back to the untranslated text Enter Session9.
       ''' </summary>
       Public ReadOnly Property Session9_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("Session9")

                     If OutStr = "" Then
                            OutStr = "Enter Session9"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Display text for StartDate, following the same precedence as FinishDate_Formatted. A
       ''' value from UserGetFormattedValue wins. Otherwise a set date is formatted with the current
       ''' UI culture, and an unset one gives an empty string.
       ''' </summary>
       Public ReadOnly Property StartDate_Formatted() As String

              Get
                     ' FldValue is handed to UserGetFormattedValue. If that call returns True,
                     ' whatever it left in FldValue is returned unchanged.
                     Dim FldValue As String = ""

                     If Not MyBase.UserGetFormattedValue("StartDate", FldValue) Then
                            ' StartDate is read through its property, so design mode formats the
                            ' fixed design date, giving 01-Jan-00 under an English UI culture, and
                            ' a missing record counts as unset. Month names follow
                            ' CurrentUICulture, not CurrentCulture.
                            If Me.StartDate.HasValue Then
                                   ' Two-digit day, the culture's month abbreviation and a
                                   ' two-digit year. The century is not shown.
                                   Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
                            Else
                            End If
                     End If

                     ' Reached when the user hook answered True, or when it answered False and
                     ' StartDate was unset; in the second case FldValue is as it was before the
                     ' formatting branch.
                     Return FldValue
              End Get
       End Property

       ''' <summary>
       ''' Start date of the tuition applicant, tied by the editor attribute to the StartDate column
       ''' of tblTuitionApplicant.
       ''' </summary>
       <VSEditor("tblTuitionApplicant", "StartDate")>
       Public Property StartDate As Date?
              Get
                     ' Design mode is tested before ItemModel, so StartDate_Formatted and
                     ' StartDate_Visible both see a date in a designer without a record.
                     If Bootstrapper.IsDesignMode Then
                            ' In design mode a string literal is returned and converted to Date?
                            ' by Visual Basic's implicit conversion.
                            Return "01-Jan-2000"
                     End If

                     ' A missing record reads as Nothing, which StartDate_Formatted treats as
                     ' unset and StartDate_Visible hides in View mode.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' Both branches pass on the stored date unchanged, including any
                            ' time-of-day part, which only StartDate_Formatted drops.
                            If Me.ItemModel.StartDate.HasValue Then
                                   Return Me.ItemModel.StartDate
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Date?)
                     ' With no record the new date is discarded and neither notification is
                     ' raised.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.StartDate

                     ' ChangePropertyValue is given the stored start date, the new one and the
                     ' name StartDate, and only a True result leads to the two notifications.
                     ' Nothing here checks StartDate against FinishDate, so a start after the
                     ' finish is accepted.
                     If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.StartDate, value, "StartDate") Then
                            ' StartDate_Visible also reads StartDate in View mode but is not named
                            ' among the notifications.
                            MyBase.RaisePropertyChanged("StartDate")
                            ' StartDate_Formatted is built from StartDate and has no setter of its
                            ' own. This is the only place that tells bindings it has changed.
                            MyBase.RaisePropertyChanged("StartDate_Formatted")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string keyed "StartDate" is
       ''' used, falling back to "Start Date".
       ''' </summary>
       Public ReadOnly Property StartDate_Label As String
              Get
                     Dim FldLabel As String = ""

                     ' The same key, StartDate, is used for the user label and the language
                     ' lookup; Start Date is only the fallback.
                     If Not MyBase.UserGetLabelDsc("StartDate", FldLabel) Then
                            FldLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode the field is hidden while StartDate is Nothing; in any other mode
       ''' DefaultView shows it.
       ''' </summary>
       Public ReadOnly Property StartDate_Visible As Boolean
              Get
                     ' The user-code result is checked before the view mode, so No hides the field
                     ' even in View mode with a date set.
                     Select Case MyBase.UserCodeCheckVisibility("StartDate")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through the StartDate property, so in design mode
                                          ' there is always a date and the field stays visible.
                                          If Me.StartDate Is Nothing Then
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
       ''' A user-defined tooltip takes precedence over "Enter StartDate".
       ''' </summary>
       Public ReadOnly Property StartDate_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("StartDate")

                     If OutStr = "" Then
                            ' Fixed English text, not passed through XperiosLanguage and not taken
                            ' from StartDate_Label.
                            OutStr = "Enter StartDate"
                     End If

                     Return OutStr
              End Get
       End Property

       ''' <summary>
       ''' Link from the diary record to the tuition applicant. The Guid? rules match
       ''' ActivityPlanYear: Nothing without a record, a fixed Guid in design mode.
       ''' </summary>
       <VSEditor("tblDiary", "TuitionApplicant")>
       Public Property TuitionApplicant As Guid?
              Get
                     ' Design mode returns before ItemModel is read, so the link shows as set in a
                     ' designer and the field stays visible.
                     If Bootstrapper.IsDesignMode Then
                            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                     End If

                     ' A missing record reads as Nothing, the same as a record with no linked
                     ' tuition applicant.
                     If Me.ItemModel Is Nothing Then
                            Return Nothing
                     Else
                            ' Both branches return what the model holds: a linked Guid unchanged,
                            ' an unset link as Nothing.
                            If Me.ItemModel.TuitionApplicant.HasValue Then
                                   Return Me.ItemModel.TuitionApplicant
                            Else
                                   Return Nothing
                            End If
                     End If
              End Get

              Set(value As Guid?)
                     ' With no record the assignment is discarded without notification. Assigning
                     ' Nothing clears the link.
                     If Me.ItemModel Is Nothing Then
                            Return
                     End If

                     Dim OldVal = Me.ItemModel.TuitionApplicant

                     ' The stored link, the new value and the name TuitionApplicant go to
                     ' ChangePropertyValue, and only a True result raises the notification below.
                     If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                            ' Only TuitionApplicant is raised; TuitionApplicant_Visible depends on
                            ' it in View mode but is not named.
                            MyBase.RaisePropertyChanged("TuitionApplicant")
                     End If
              End Set
       End Property

       ''' <summary>
       ''' A user-defined label takes precedence. Otherwise the language string keyed
       ''' "TuitionApplicant" is used, falling back to "Tuition Applicant".
       ''' </summary>
       Public ReadOnly Property TuitionApplicant_Label As String
              Get
                     Dim FldLabel As String = ""

                     If Not MyBase.UserGetLabelDsc("TuitionApplicant", FldLabel) Then
                            ' The key TuitionApplicant serves both the user label and the language
                            ' lookup; Tuition Applicant is only the fallback text.
                            FldLabel = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
                     End If

                     Return FldLabel
              End Get
       End Property

       ''' <summary>
       ''' In View mode the field is hidden while TuitionApplicant is Nothing, and shown in every
       ''' other mode under DefaultView.
       ''' </summary>
       Public ReadOnly Property TuitionApplicant_Visible As Boolean
              Get
                     ' No and Yes from user code decide alone. Only DefaultView brings in the view
                     ' mode and whether the link is set.
                     Select Case MyBase.UserCodeCheckVisibility("TuitionApplicant")
                            Case TortenixCoreEnums.CheckVisibilityEnum.No
                                   Return False
                            Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                                   Return True
                            Case TortenixCoreEnums.CheckVisibilityEnum.DefaultView
                                   If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                                          ' Read through the TuitionApplicant property, so in
                                          ' design mode the fixed Guid keeps the field visible and
                                          ' a missing record hides it in View mode.
                                          If Me.TuitionApplicant Is Nothing Then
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
       ''' A user-defined tooltip takes precedence over "Enter TuitionApplicant".
       ''' </summary>
       Public ReadOnly Property TuitionApplicant_ToolTip As String
              Get
                     Dim OutStr As String

                     OutStr = Me.UserDefinedToolTip("TuitionApplicant")

                     If OutStr = "" Then
                            ' Fixed English text built from the property name, used when the user
                            ' tooltip for TuitionApplicant is Nothing or empty.
                            OutStr = "Enter TuitionApplicant"
                     End If

                     Return OutStr
              End Get
       End Property

#End Region
End Class
