' Wraps one VisionAssignment_Select_VisionAssignmentByModeratorModel as a row of bindable
' properties, each field reading from and writing to that model through ItemModel. Every field
' setter runs the same sequence: capture the old value, call ChangePropertyValue, and raise
' notifications only if it reports a change. It then marks the model, the row and, for an attached
' row, the parent collection as modified, and calls PropertyModified last. The companion label,
' visibility and tooltip properties ask a user hook first and fall back to XperiosLanguage,
' view-mode rules or fixed text. While Bootstrapper.IsDesignMode is set, getters return fixed
' placeholders and the constructor skips the collection link.
Option Explicit On
Option Strict On
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of the list of assignments awaiting moderator or partner review. Each field offers its
''' value plus _Label, _Visible and _ToolTip. Date fields also offer _Formatted and _IsChecked.
''' </summary>
Public Class VisionAssignment_Select_VisionAssignmentByModeratorViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' This reads through the ParentCollection property, so it inherits that property's cast. If
    ''' ParentListCollection holds some other collection type, InvalidCastException is thrown here
    ''' rather than Nothing being returned. A row built with Attach False still has
    ''' ParentListCollection set by the constructor, so it can reach its parent view models even
    ''' though it is not in VmList.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A row with no parent collection has no parent view models. Callers must handle
            ' Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' This mirrors ParentUpdateableViewModel. ParentCollection is evaluated twice, once for the
    ''' Nothing test and once for the member access, and each evaluation repeats the CType on
    ''' ParentListCollection. Both results therefore depend only on what the constructor, or later
    ''' code, stored in ParentListCollection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' CType raises InvalidCastException if ParentListCollection holds a different collection type.
    ''' A Nothing value passes through as Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection As VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection
        Get
            ' Nothing is cached. Every access to ParentCollection repeats the conversion,
            ' including the "If Attached Then ParentCollection.Modified = True" step in each field
            ' setter, so one field assignment on an attached row performs at least one cast.
            Return CType(ParentListCollection, VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. Every field reads and writes through it, so while it is
    ''' Nothing getters return Nothing (0 for ModeratorResponse) and setters change nothing.
    ''' </summary>
    Public Property ItemModel() As VisionAssignment_Select_VisionAssignmentByModeratorModel
        Get
            ' ItemModel is recomputed on every access, and a single getter such as Moderator may
            ' read it up to three times. Each read casts ItemModelBase again, so a model of
            ' another type fails with InvalidCastException from any field, not only when ItemModel
            ' is first assigned.
            Return CType(ItemModelBase, VisionAssignment_Select_VisionAssignmentByModeratorModel)
        End Get
        Set(value As VisionAssignment_Select_VisionAssignmentByModeratorModel)
            ' This setter itself raises no PropertyChanged for the field properties. After a model
            ' is swapped in here, bound field values, the _Formatted texts and the _Visible flags
            ' are refreshed only by whatever raises notifications elsewhere. The design-mode
            ' factory at the end of the class assigns ItemModelBase directly rather than going
            ' through this setter.
            ItemModelBase = value
        End Set
    End Property

#Region "Moderator"

    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator As Guid?
        Get
            ' The design-mode placeholders let the designer render the field without any model.
            ' They apply only while Bootstrapper.IsDesignMode is set.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches hand back the model's own value, so outside design mode this
                ' getter returns exactly ItemModel.Moderator, including Nothing. The HasValue test
                ' does not change the result.
                If ItemModel.Moderator.HasValue Then
                    Return ItemModel.Moderator
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without a model the assignment is dropped silently. There is no notification, no
            ' modified flag and no PropertyModified call. The _IsChecked setters behave
            ' differently: they call this setter and then raise their own notifications
            ' regardless.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue so that PropertyModified
                ' receives what was there before the change.
                Dim oldValue As Guid? = ItemModel.Moderator
                ' Change notifications are raised only when ChangePropertyValue returns True. The
                ' steps after the If run regardless, so assigning the same value again still marks
                ' the model, the row and, when attached, the collection as modified.
                If ChangePropertyValue(ItemModel.Moderator, value, "Moderator") Then
                    RaisePropertyChanged("Moderator")
                    ' In View mode, Moderator_Visible depends on whether Moderator has a value, so
                    ' it has to be refreshed with the value itself.
                    RaisePropertyChanged("Moderator_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached row flags its collection. A row built with Attach False records
                ' its own change but leaves the collection's Modified flag as it was.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified is the last step. By the time it runs, ItemModel.Moderator
                ' already holds the new value and the model, the row and any attached collection
                ' already report modified. The value captured before the change is passed
                ' alongside, so a handler sees both the old value and the current state.
                PropertyModified("Moderator", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, labelText is returned exactly as it stands after that
    ''' call, even if it is empty, and the language lookup is skipped. Only a False result reaches
    ''' XperiosLanguage. The same literal "Moderator" is used as the hook key and the language key,
    ''' so renaming the property does not rename either key.
    ''' </summary>
    Public ReadOnly Property Moderator_Label As String
        Get
            Dim labelText As String = ""
            ' A user-supplied label wins. Otherwise the text comes from XperiosLanguage, keyed by
            ' the property name.
            If Not UserGetLabelDsc("Moderator", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
            Return labelText
        End Get
    End Property

    Public Property Moderator_IsChecked As Boolean
        Get
            ' This reads through the Moderator property rather than the model. In design mode it
            ' is therefore True, because the design getter returns a value, and with no model it
            ' is False.
            Return Moderator.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Moderator.HasValue
            If Not value Then
                Moderator = Nothing
            Else
                Moderator = Nothing
            End If
            ' These two notifications and the PropertyModified call run even when there is no
            ' model. In that case the assignment above was ignored, so the checked state a binding
            ' reads back is the same as before.
            RaisePropertyChanged("Moderator_IsChecked")
            RaisePropertyChanged("Moderator_Visible")
            PropertyModified("Moderator_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            ' A user-code result of Hidden or Visible overrides everything. With Default, View
            ' mode hides a field that has no value, and every other mode shows it.
            Select Case UserCodeCheckVisibility("Moderator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Moderator.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The override for this tooltip is keyed by the property name itself. The name fields further
    ''' down share generic keys instead. The fallback text is fixed English and is not passed
    ''' through XperiosLanguage, so it reads the same under every display language.
    ''' </summary>
    Public ReadOnly Property Moderator_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("Moderator")
            ' A check against "" also catches Nothing, so a missing override and an empty override
            ' both fall back to the default text.
            If tip = "" Then tip = "Enter Moderator"
            Return tip
        End Get
    End Property

#End Region

#Region "ModeratorFirstName"

    <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName As String
        Get
            ' The three first-name fields (ModeratorFirstName, PartnerFirstName and
            ' TeacherFirstName) all return the same placeholder text in design mode, so the
            ' designer cannot tell them apart by value.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Strings are returned without a HasValue-style test. A Nothing stored in the
                ' model arrives as Nothing, and ModeratorFirstName_Visible treats that the same as
                ' an empty name.
                Return ItemModel.ModeratorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the stored name, the modified flags and
            ' change tracking all stay as they were. Assign "" to clear the field.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ModeratorFirstName
                ' This setter does not compare the string against the MaxLength of 30 in the
                ' attribute. Whatever the caller passes is handed to ChangePropertyValue
                ' unchanged, so any length limit has to be enforced wherever that attribute is
                ' read.
                If ChangePropertyValue(ItemModel.ModeratorFirstName, value, "ModeratorFirstName") Then
                    RaisePropertyChanged("ModeratorFirstName")
                    ' The _Visible notification matters because, in View mode under Default, the
                    ' field is shown only when the name is not empty. An edit from "" to "A" turns
                    ' the field on, and an edit back to "" turns it off again.
                    RaisePropertyChanged("ModeratorFirstName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ModeratorFirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorFirstName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ModeratorFirstName", labelText) Then
                ' The key "ModeratorFirstName" is a literal in three places: the label hook, the
                ' language lookup and the visibility hook. The PropertyChanged and
                ' PropertyModified names in the setter are literals too, so renaming the property
                ' requires changing every one of these strings by hand.
                labelText = XperiosLanguage.GetLanguageString("ModeratorFirstName", "Moderator First Name")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ModeratorFirstName_Visible As Boolean
        Get
            ' Visibility is asked for by the property's own name, but the tooltip override below
            ' uses the shared key "FirstName". Visibility rules can therefore differ per field,
            ' while a tooltip override applies to all three first-name fields at once.
            Select Case UserCodeCheckVisibility("ModeratorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats a Nothing string as equal to "", so in View mode the field
                        ' is hidden whether the name is missing or empty.
                        If ModeratorFirstName = "" Then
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

    Public ReadOnly Property ModeratorFirstName_ToolTip As String
        Get
            ' The tooltip override is looked up under "FirstName", not the property name. One
            ' user-defined tooltip therefore serves ModeratorFirstName, PartnerFirstName and
            ' TeacherFirstName alike.
            Dim tip As String = Me.UserDefinedToolTip("FirstName")
            If tip = "" Then tip = "Enter FirstName"
            Return tip
        End Get
    End Property

#End Region

#Region "ModeratorLastName"

    <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is shared with PartnerLastname and TeacherLastName, in the same
                ' way the first-name placeholder is shared.
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ModeratorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' This has the same shape as ModeratorFirstName's setter: Nothing is ignored, the
            ' steps run in the same order, and both the value and its _Visible flag are notified.
            ' PartnerFirstName and PartnerLastname follow the same shape, so a change to this
            ' sequence usually needs repeating in each of them.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ModeratorLastName
                If ChangePropertyValue(ItemModel.ModeratorLastName, value, "ModeratorLastName") Then
                    RaisePropertyChanged("ModeratorLastName")
                    RaisePropertyChanged("ModeratorLastName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ModeratorLastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorLastName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ModeratorLastName", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ModeratorLastName", "Moderator Last Name")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ModeratorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case for View mode under Default. A last name of a single space "
                        ' " is not equal to "", so the field stays visible. Only Nothing or a
                        ' zero-length string hides it.
                        If ModeratorLastName = "" Then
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

    Public ReadOnly Property ModeratorLastName_ToolTip As String
        Get
            ' Looked up under "LastName", the same key PartnerLastname and TeacherLastName use.
            Dim tip As String = Me.UserDefinedToolTip("LastName")
            If tip = "" Then tip = "Enter LastName"
            Return tip
        End Get
    End Property

#End Region

#Region "ModeratorRequested"

    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim formatted As String = ""
            ' An override from UserGetFormattedValue wins outright, even if it supplies an empty
            ' string. Otherwise the string stays empty while the date is Nothing.
            If Not UserGetFormattedValue("ModeratorRequested", formatted) Then
                ' When HasValue is True, passing the Date? boxes the underlying Date, so the
                ' dd-MMM-yy specifier formats it as a plain date. The yy part keeps only the last
                ' two digits of the year, so years 1999 and 2099 both print as 99.
                If ModeratorRequested.HasValue Then
                    ' Uses the UI culture, not the formatting culture, so the month abbreviation
                    ' follows the display language. Days and years are zero-padded to two digits
                    ' each, for example day 7 prints as "07".
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Because design mode yields a fixed date, ModeratorRequested_IsChecked reads True
                ' in the designer. ModeratorRequested_Formatted also shows a formatted date there
                ' unless UserGetFormattedValue supplies its own text.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ModeratorRequested.HasValue Then
                    Return ItemModel.ModeratorRequested
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' With no model the whole assignment is ignored. That also turns the _IsChecked
            ' setter's stamping of today's date into a no-op, although its own notifications and
            ' PropertyModified call still run.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.ModeratorRequested
                If ChangePropertyValue(ItemModel.ModeratorRequested, value, "ModeratorRequested") Then
                    RaisePropertyChanged("ModeratorRequested")
                    ' The formatted text is derived from this value, so bindings to it must be
                    ' told when the value changes.
                    RaisePropertyChanged("ModeratorRequested_Formatted")
                    ' The visibility flag is refreshed here because in View mode under Default, a
                    ' date that becomes Nothing hides the field and a newly set date shows it.
                    RaisePropertyChanged("ModeratorRequested_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ModeratorRequested", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ModeratorRequested", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Backs a checkbox that adds or removes the date.
    ''' </summary>
    Public Property ModeratorRequested_IsChecked As Boolean
        Get
            Return ModeratorRequested.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is read before the date is changed, so PropertyModified receives
            ' the state from before the click.
            Dim oldValue As Boolean = ModeratorRequested.HasValue
            ' Unchecking clears the date. Checking stamps today's local date with the time cut to
            ' midnight, and overwrites any earlier date.
            If Not value Then
                ' Unchecking goes through the full ModeratorRequested setter. Even unchecking a
                ' box whose date was already Nothing still reaches MarkAsModified, sets
                ' Me.Modified and flags an attached collection, because those steps run whether or
                ' not ChangePropertyValue reported a change.
                ModeratorRequested = Nothing
            Else
                ' Worked case: a click at 15:42 local time stores today's date at 00:00:00.
                ' Date.Now uses the machine's local clock and time zone, not UTC, so machines in
                ' different zones can stamp different days at the same instant.
                ModeratorRequested = Date.Now.Date
            End If
            ' These notifications are raised on every assignment, even when the checked state did
            ' not change.
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            RaisePropertyChanged("ModeratorRequested_Visible")
            PropertyModified("ModeratorRequested_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ModeratorRequested.HasValue Then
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
    ''' The fallback is built from the raw property name with no spaces, unlike the spaced label
    ''' fallback "Moderator Requested". It is not passed through XperiosLanguage, so only a
    ''' user-defined tooltip can localise it.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("ModeratorRequested")
            If tip = "" Then tip = "Enter ModeratorRequested"
            Return tip
        End Get
    End Property

#End Region

#Region "ModeratorResponse"

    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The literal 1 is a constant that fits in a Byte, so Option Strict accepts it as
                ' a constant narrowing conversion without a CByte.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ModeratorResponse
            Else
                ' ModeratorResponse is a plain Byte. A row with no model therefore reads 0, which
                ' cannot be told apart from a stored 0. PartnerResponse is a Byte? and can be
                ' Nothing instead.
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                ' Any Byte from 0 to 255 is passed on to ChangePropertyValue. Nothing in this
                ' setter checks which response values are meaningful.
                Dim oldValue As Byte = ItemModel.ModeratorResponse
                If ChangePropertyValue(ItemModel.ModeratorResponse, value, "ModeratorResponse") Then
                    ' No Visible notification is raised here. ModeratorResponse_Visible does not
                    ' depend on the value.
                    RaisePropertyChanged("ModeratorResponse")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ModeratorResponse", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ModeratorResponse", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Shown in both View and edit modes under Default, because a Byte always holds
                    ' a value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("ModeratorResponse")
            If tip = "" Then tip = "Enter ModeratorResponse"
            Return tip
        End Get
    End Property

#End Region

#Region "ModeratorResponseDate"

    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' This uses the same culture and format as ModeratorRequested_Formatted. The override
            ' hook is keyed by "ModeratorResponseDate", so an override supplied for one date field
            ' has no effect on the others.
            If Not UserGetFormattedValue("ModeratorResponseDate", formatted) Then
                If ModeratorResponseDate.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ModeratorResponseDate.HasValue Then
                    Return ItemModel.ModeratorResponseDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing in this class stamps this date when ModeratorResponse changes. It changes
            ' only through direct assignment or through ModeratorResponseDate_IsChecked.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.ModeratorResponseDate
                If ChangePropertyValue(ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") Then
                    RaisePropertyChanged("ModeratorResponseDate")
                    RaisePropertyChanged("ModeratorResponseDate_Formatted")
                    RaisePropertyChanged("ModeratorResponseDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ModeratorResponseDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ModeratorResponseDate", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return labelText
        End Get
    End Property

    Public Property ModeratorResponseDate_IsChecked As Boolean
        Get
            Return ModeratorResponseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ModeratorResponseDate.HasValue
            If Not value Then
                ModeratorResponseDate = Nothing
            Else
                ' Worked case: unchecking clears the stored date. Checking again on a later day
                ' stores that later day, not the date that was cleared.
                ModeratorResponseDate = Date.Now.Date
            End If
            ' When the stored date actually changed, the ModeratorResponseDate setter has already
            ' raised ModeratorResponseDate_Visible, so a binding can receive that notification
            ' twice for a single click.
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            PropertyModified("ModeratorResponseDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ModeratorResponseDate.HasValue Then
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

    Public ReadOnly Property ModeratorResponseDate_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("ModeratorResponseDate")
            If tip = "" Then tip = "Enter ModeratorResponseDate"
            Return tip
        End Get
    End Property

#End Region

#Region "ModeratorResponseNote"

    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ModeratorResponseNote Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ModeratorResponseNote
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ModeratorResponseNote
                If ChangePropertyValue(ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") Then
                    RaisePropertyChanged("ModeratorResponseNote")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ModeratorResponseNote", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ModeratorResponseNote", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case for View mode under Default: a note consisting of a single
                        ' space is not equal to "", so the field stays visible. Only Nothing or an
                        ' empty string hides it.
                        If ModeratorResponseNote = "" Then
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

    Public ReadOnly Property ModeratorResponseNote_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("ModeratorResponseNote")
            If tip = "" Then tip = "Enter ModeratorResponseNote"
            Return tip
        End Get
    End Property

#End Region

#Region "Partner"

    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Partner.HasValue Then
                    Return ItemModel.Partner
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Apart from the names, this setter matches the Moderator setter step for step. Both
            ' raise _Visible because in View mode under Default each field is hidden while its
            ' value is Nothing.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Partner
                If ChangePropertyValue(ItemModel.Partner, value, "Partner") Then
                    RaisePropertyChanged("Partner")
                    RaisePropertyChanged("Partner_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Partner", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Partner_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("Partner", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
            Return labelText
        End Get
    End Property

    Public Property Partner_IsChecked As Boolean
        Get
            ' Reads through Partner, so the checked state is exactly whether a partner value is
            ' stored. It is True in design mode and False when there is no model.
            Return Partner.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Partner.HasValue
            If Not value Then
                Partner = Nothing
            Else
                Partner = Nothing
            End If
            RaisePropertyChanged("Partner_IsChecked")
            RaisePropertyChanged("Partner_Visible")
            PropertyModified("Partner_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Partner.HasValue Then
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

    Public ReadOnly Property Partner_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("Partner")
            If tip = "" Then tip = "Enter Partner"
            Return tip
        End Get
    End Property

#End Region

#Region "PartnerFirstName"

    <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PartnerFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PartnerFirstName
                If ChangePropertyValue(ItemModel.PartnerFirstName, value, "PartnerFirstName") Then
                    RaisePropertyChanged("PartnerFirstName")
                    RaisePropertyChanged("PartnerFirstName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PartnerFirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerFirstName_Label As String
        Get
            Dim labelText As String = ""
            ' The label key matches the property name, while the tooltip below uses the shared
            ' "FirstName" key, so the label and tooltip of this field are overridden under
            ' different names.
            If Not UserGetLabelDsc("PartnerFirstName", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PartnerFirstName", "Partner First Name")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property PartnerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PartnerFirstName = "" Then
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

    Public ReadOnly Property PartnerFirstName_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("FirstName")
            If tip = "" Then tip = "Enter FirstName"
            Return tip
        End Get
    End Property

#End Region

#Region "PartnerLastname"

    <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PartnerLastname
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PartnerLastname
                If ChangePropertyValue(ItemModel.PartnerLastname, value, "PartnerLastname") Then
                    ' Every literal for this field is spelled "PartnerLastname" with a lower-case
                    ' n: the attribute, the notifications, PropertyModified, the label key and the
                    ' visibility key. PropertyChanged names must match the property name exactly
                    ' for bindings to refresh, so these strings and the property name have to
                    ' change together.
                    RaisePropertyChanged("PartnerLastname")
                    RaisePropertyChanged("PartnerLastname_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PartnerLastname", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerLastname_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PartnerLastname", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PartnerLastname", "Partner Lastname")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property PartnerLastname_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerLastname")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PartnerLastname = "" Then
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

    Public ReadOnly Property PartnerLastname_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("LastName")
            If tip = "" Then tip = "Enter LastName"
            Return tip
        End Get
    End Property

#End Region

#Region "PartnerRequested"

    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim formatted As String = ""
            ' This is computed from the PartnerRequested getter on each read. In design mode it
            ' formats the fixed placeholder date rather than returning an empty string, unless the
            ' override hook answers first.
            If Not UserGetFormattedValue("PartnerRequested", formatted) Then
                If PartnerRequested.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PartnerRequested.HasValue Then
                    Return ItemModel.PartnerRequested
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.PartnerRequested
                If ChangePropertyValue(ItemModel.PartnerRequested, value, "PartnerRequested") Then
                    RaisePropertyChanged("PartnerRequested")
                    RaisePropertyChanged("PartnerRequested_Formatted")
                    RaisePropertyChanged("PartnerRequested_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PartnerRequested", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerRequested_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PartnerRequested", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return labelText
        End Get
    End Property

    Public Property PartnerRequested_IsChecked As Boolean
        Get
            Return PartnerRequested.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = PartnerRequested.HasValue
            If Not value Then
                PartnerRequested = Nothing
            Else
                ' This follows the same stamping rule as ModeratorRequested_IsChecked. The two
                ' request dates are independent: checking one never touches the other, and neither
                ' changes PartnerResponseDate.
                PartnerRequested = Date.Now.Date
            End If
            RaisePropertyChanged("PartnerRequested_IsChecked")
            RaisePropertyChanged("PartnerRequested_Visible")
            PropertyModified("PartnerRequested_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PartnerRequested.HasValue Then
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

    Public ReadOnly Property PartnerRequested_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("PartnerRequested")
            If tip = "" Then tip = "Enter PartnerRequested"
            Return tip
        End Get
    End Property

#End Region

#Region "PartnerResponse"

    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CByte makes the literal a Byte before it is returned as a Byte?, so the design
                ' value is a stored response rather than Nothing.
                Return CByte(1)
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PartnerResponse.HasValue Then
                    Return ItemModel.PartnerResponse
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte? = ItemModel.PartnerResponse
                ' Nothing and 0 are distinct here. Assigning 0 to an empty response stores 0,
                ' after which PartnerResponse_IsChecked reads True, whereas ModeratorResponse has
                ' no empty state at all.
                If ChangePropertyValue(ItemModel.PartnerResponse, value, "PartnerResponse") Then
                    RaisePropertyChanged("PartnerResponse")
                    RaisePropertyChanged("PartnerResponse_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PartnerResponse", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerResponse_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PartnerResponse", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return labelText
        End Get
    End Property

    Public Property PartnerResponse_IsChecked As Boolean
        Get
            Return PartnerResponse.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = PartnerResponse.HasValue
            ' Only False changes anything here: it clears the response. True leaves the current
            ' value as it is, because no default byte is filled in.
            If Not value Then
                ' Clearing goes through the PartnerResponse setter. The model, the row and an
                ' attached collection are therefore marked modified even when the response was
                ' already Nothing.
                PartnerResponse = Nothing
            End If
            RaisePropertyChanged("PartnerResponse_IsChecked")
            RaisePropertyChanged("PartnerResponse_Visible")
            PropertyModified("PartnerResponse_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default this stays visible in View mode even when PartnerResponse is
                    ' Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PartnerResponse_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("PartnerResponse")
            If tip = "" Then tip = "Enter PartnerResponse"
            Return tip
        End Get
    End Property

#End Region

#Region "PartnerResponseDate"

    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' An empty result arises both when PartnerResponseDate is Nothing and when the
            ' override hook supplies "". A caller cannot tell the two cases apart from this text,
            ' so use PartnerResponseDate or PartnerResponseDate_IsChecked to test for a value.
            If Not UserGetFormattedValue("PartnerResponseDate", formatted) Then
                If PartnerResponseDate.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PartnerResponseDate.HasValue Then
                    Return ItemModel.PartnerResponseDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Nothing in this class stamps this date when PartnerResponse changes. It is set only
            ' by direct assignment or by PartnerResponseDate_IsChecked.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.PartnerResponseDate
                If ChangePropertyValue(ItemModel.PartnerResponseDate, value, "PartnerResponseDate") Then
                    RaisePropertyChanged("PartnerResponseDate")
                    RaisePropertyChanged("PartnerResponseDate_Formatted")
                    RaisePropertyChanged("PartnerResponseDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PartnerResponseDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PartnerResponseDate", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
            Return labelText
        End Get
    End Property

    Public Property PartnerResponseDate_IsChecked As Boolean
        Get
            Return PartnerResponseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = PartnerResponseDate.HasValue
            If Not value Then
                PartnerResponseDate = Nothing
            Else
                ' Same stamping rule as the other date checkboxes: the current local date at
                ' midnight, replacing any date already stored.
                PartnerResponseDate = Date.Now.Date
            End If
            RaisePropertyChanged("PartnerResponseDate_IsChecked")
            RaisePropertyChanged("PartnerResponseDate_Visible")
            PropertyModified("PartnerResponseDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PartnerResponseDate.HasValue Then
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

    Public ReadOnly Property PartnerResponseDate_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("PartnerResponseDate")
            If tip = "" Then tip = "Enter PartnerResponseDate"
            Return tip
        End Get
    End Property

#End Region

#Region "PartnerResponseNote"

    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PartnerResponseNote Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PartnerResponseNote
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PartnerResponseNote
                If ChangePropertyValue(ItemModel.PartnerResponseNote, value, "PartnerResponseNote") Then
                    RaisePropertyChanged("PartnerResponseNote")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PartnerResponseNote", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PartnerResponseNote", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PartnerResponseNote = "" Then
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

    Public ReadOnly Property PartnerResponseNote_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("PartnerResponseNote")
            If tip = "" Then tip = "Enter PartnerResponseNote"
            Return tip
        End Get
    End Property

#End Region

#Region "TeacherFirstName"

    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Like the other string fields, Nothing is ignored and "" is stored. This setter
            ' notifies only the TeacherFirstName property itself.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.TeacherFirstName
                If ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
                    RaisePropertyChanged("TeacherFirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("TeacherFirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim labelText As String = ""
            ' The label has its own key, "TeacherFirstName", while the tooltip shares the
            ' "FirstName" key with the moderator and partner first names.
            If Not UserGetLabelDsc("TeacherFirstName", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("FirstName")
            If tip = "" Then tip = "Enter FirstName"
            Return tip
        End Get
    End Property

#End Region

#Region "TeacherID"

    <VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' TeacherID is a non-nullable Guid, so it has no _IsChecked companion and no empty
            ' state. Every assignment stores some Guid, and the old value is always a Guid as
            ' well.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("TeacherID", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' A Guid always has a value, so under Default this field shows in every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("TeacherID")
            If tip = "" Then tip = "Enter TeacherID"
            Return tip
        End Get
    End Property

#End Region

#Region "TeacherLastName"

    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.TeacherLastName
                If ChangePropertyValue(ItemModel.TeacherLastName, value, "TeacherLastName") Then
                    RaisePropertyChanged("TeacherLastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("TeacherLastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("TeacherLastName", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("LastName")
            If tip = "" Then tip = "Enter LastName"
            Return tip
        End Get
    End Property

#End Region

#Region "VisionAssignment"

    ''' <summary>
    ''' TeacherID, VisionAssignment, VisionPeriod and VisionWorkflow are the four non-nullable Guid
    ''' fields. Each one is shown in every view mode under Default and has no _IsChecked or
    ''' _Formatted companion.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionAssignment
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Assigning here updates only this model value and its own notification. No other
            ' field of the row is recalculated or notified as a result.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.VisionAssignment
                If ChangePropertyValue(ItemModel.VisionAssignment, value, "VisionAssignment") Then
                    RaisePropertyChanged("VisionAssignment")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("VisionAssignment", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("VisionAssignment", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VisionAssignment")
            If tip = "" Then tip = "Enter VisionAssignment"
            Return tip
        End Get
    End Property

#End Region

#Region "VisionPeriod"

    <VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionPeriod
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.VisionPeriod
                ' Changing VisionPeriod raises no notification for VisionPeriodDsc. The
                ' description shown alongside stays as it was until VisionPeriodDsc is assigned
                ' separately.
                If ChangePropertyValue(ItemModel.VisionPeriod, value, "VisionPeriod") Then
                    RaisePropertyChanged("VisionPeriod")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("VisionPeriod", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim labelText As String = ""
            ' The label and the visibility hook are both keyed by "VisionPeriod", the same literal
            ' that the setter uses for PropertyChanged and PropertyModified.
            If Not UserGetLabelDsc("VisionPeriod", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VisionPeriod")
            If tip = "" Then tip = "Enter VisionPeriod"
            Return tip
        End Get
    End Property

#End Region

#Region "VisionPeriodDsc"

    ''' <summary>
    ''' This is the only field whose attribute has an empty first argument; every other field's
    ''' attribute names a table.
    ''' </summary>
    <VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionPeriodDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionPeriodDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' VisionPeriodDsc and VisionPeriod are stored and notified separately. Setting one
            ' never changes or refreshes the other.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.VisionPeriodDsc
                If ChangePropertyValue(ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc") Then
                    RaisePropertyChanged("VisionPeriodDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("VisionPeriodDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("VisionPeriodDsc", labelText) Then
                ' Shares the fallback text "Vision Period" with VisionPeriod. The two are told
                ' apart only by their language key.
                labelText = XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VisionPeriodDsc = "" Then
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

    Public ReadOnly Property VisionPeriodDsc_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VisionPeriodDsc")
            If tip = "" Then tip = "Enter VisionPeriodDsc"
            Return tip
        End Get
    End Property

#End Region

#Region "VisionWorkflow"

    <VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflow
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' As with VisionPeriod, changing VisionWorkflow does not refresh VisionWorkflowDsc.
            ' The two are updated independently.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.VisionWorkflow
                If ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then
                    RaisePropertyChanged("VisionWorkflow")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("VisionWorkflow", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("VisionWorkflow", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VisionWorkflow")
            If tip = "" Then tip = "Enter VisionWorkflow"
            Return tip
        End Get
    End Property

#End Region

#Region "VisionWorkflowDsc"

    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionWorkflowDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionWorkflowDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The same Nothing guard as the other string setters applies. Assigning "" stores an
            ' empty description, which View mode under Default then hides.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.VisionWorkflowDsc
                If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") Then
                    RaisePropertyChanged("VisionWorkflowDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("VisionWorkflowDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("VisionWorkflowDsc", labelText) Then
                ' Shares the fallback text "Vision Workflow" with VisionWorkflow.
                labelText = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VisionWorkflowDsc = "" Then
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

    Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VisionWorkflowDsc")
            If tip = "" Then tip = "Enter VisionWorkflowDsc"
            Return tip
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Runs in both modes, but in design mode the collection link and attach step are skipped.
    ''' ParentCollection then stays Nothing, and setters never reach the "If Attached" branch, so
    ''' nothing is flagged on a collection.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then

            ' This must be set before the Add below, because the ParentCollection property only
            ' casts ParentListCollection. Reversing the two lines would call VmList on Nothing.
            ParentListCollection = ParentCollection
            ' ParentListCollection is set whether Attach is True or False. An unattached row can
            ' still reach ParentCollection and its parent view models; it just is not in VmList
            ' and does not flag the collection as modified.
            Attached = Attach
            ' Me. selects the property, since the parameter has the same name. After the line
            ' above, both refer to the same collection. With Attach False the row is never added
            ' to VmList and its edits never set ParentCollection.Modified.
            If Attach Then Me.ParentCollection.VmList.Add(Me)

        End If

        ' The value is the class name with an "s" appended. It is set after the collection link
        ' and before InitialiseViewModel and DefineMenuToolBar run, so both calls see it.
        Me.ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByModerators"
        ' No model is passed to the constructor, so both calls run while ItemModel is still
        ' Nothing. Any field they read at this point returns Nothing, 0 or a design placeholder,
        ' and any field they assign is ignored by the setters.
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub


    ''' <summary>
    ''' Sample row for the designer. While Bootstrapper.IsDesignMode is set, the constructor ignores
    ''' both arguments, so this row is not added to the new collection. Outside design mode the same
    ''' call would attach it.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByModeratorViewModel_DesignMode As VisionAssignment_Select_VisionAssignmentByModeratorViewModel
        Get
            ' Each read of this shared property builds a fresh row and a fresh collection. Nothing
            ' is cached, so two reads return different objects.
            Dim vm As New VisionAssignment_Select_VisionAssignmentByModeratorViewModel(New VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection, True)

            ' The new model is only there so that ItemModel is not Nothing. While IsDesignMode is
            ' set, every field getter returns its placeholder before consulting the model, so the
            ' designer does not show the model's values.
            Dim model As New VisionAssignment_Select_VisionAssignmentByModeratorModel
            ' The model is assigned after construction, so InitialiseViewModel and
            ' DefineMenuToolBar have already run with no ItemModel.
            vm.ItemModelBase = model

            Return vm
        End Get
    End Property

End Class
