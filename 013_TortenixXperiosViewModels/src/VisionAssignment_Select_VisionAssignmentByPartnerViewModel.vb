' Wraps one row model of the vision-assignment-by-partner selection as a bindable list item. Each
' field property reads and writes the strongly typed ItemModel held in the base class, while
' sibling _Label, _Visible, _ToolTip, _Formatted and _IsChecked properties derive display text,
' check state and visibility from the user hooks, the language table and the current view mode.
' Each field setter passes the new value through ChangePropertyValue and raises notifications for
' the field and its dependents when a change is reported. It then flags the model, the item and,
' when attached, the parent collection as modified, and calls PropertyModified with the value held
' before the edit. The constructor links the parent collection before attaching, because the item
' reaches that collection's VmList through the link it has just stored.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class VisionAssignment_Select_VisionAssignmentByPartnerViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Narrows the base ParentListCollection to the concrete collection type with CType. Nothing
    ''' passes through as Nothing, while a base collection of any other type throws an
    ''' InvalidCastException on access. The field setters read it only when Attached is True, and
    ''' the support properties near the end test it for Nothing before using it.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection
        Get
            ' The cast is repeated on every access rather than cached, so replacing
            ' ParentListCollection in the base class is seen at once by every setter and support
            ' property here.
            Return CType(MyBase.ParentListCollection, VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection)
        End Get
    End Property

#Region "Model Definitions"

    ''' <summary>
    ''' Typed view of the base ItemModelBase. Every field property below reads and writes through
    ''' this cast on each access, and each one tests it for Nothing before touching the model, so an
    ''' item without a model returns default values and drops edits without marking anything
    ''' modified.
    ''' </summary>
    Public Overloads Property ItemModel As Models.VisionAssignment_Select_VisionAssignmentByPartnerModel
        Get
            ' CType on a model of another type throws, while Nothing simply yields Nothing, which
            ' is the case the field properties guard against.
            Return CType(MyBase.ItemModelBase, Models.VisionAssignment_Select_VisionAssignmentByPartnerModel)
        End Get
        Set(value As Models.VisionAssignment_Select_VisionAssignmentByPartnerModel)
            ' The value is stored only in the base class; the design-mode factory at the end of
            ' the class writes ItemModelBase directly with the same effect.
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region


#Region "Properties"



#Region "tblVisionAssignment - Moderator USER"


    ''' <summary>
    ''' Core.VSEditor records the source table and column of the field. The same attribute decorates
    ''' each bound field below, and a MaxLength is given only on the string fields.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator As System.Nullable(Of Guid)

        Get

            ' In design mode the getter returns a fixed Guid without touching ItemModel, so a
            ' designer can bind the field when no model exists; every field getter in this class
            ' opens with such a design-mode branch.
            If IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing model yields Nothing, which for Nullable(Of Guid) means no value.
            ' Moderator_IsChecked then reads False, and a read-only view hides the field.
            If ItemModel Is Nothing Then Return Nothing

            ' Both branches hand back the model's nullable value unchanged: a Guid that is set is
            ' returned as it is, and an empty one comes back as Nothing.
            If ItemModel.Moderator.HasValue Then
                Return ItemModel.Moderator
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Guid))

            ' Without a model the edit is dropped before the old value is captured, so no
            ' notification is raised and no modified flag is set.
            If ItemModel Is Nothing Then Exit Property
            ' The previous value is captured before the change so that PropertyModified, at the
            ' end of the setter, receives what the field held before this assignment.
            Dim GuardModerator = ItemModel.Moderator
            ' ChangePropertyValue is given the model property, the new value and the field name,
            ' and notifications follow only when it returns True. Moderator_Visible is raised too
            ' because its read-only branch depends on whether Moderator has a value.
            If ChangePropertyValue(ItemModel.Moderator, value, NameOf(Moderator)) Then
                RaisePropertyChanged(NameOf(Moderator))
                RaisePropertyChanged(NameOf(Moderator_Visible))
            End If

            ' This and the two flags after it are set even when ChangePropertyValue returned
            ' False. Assigning the value the field already holds therefore still marks the model,
            ' the item and an attached parent collection as modified.
            ItemModel.MarkAsModified()
            ' Only an attached item touches the parent collection. An item built with Attach False
            ' keeps its ParentListCollection link but never flags that collection.
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            ' PropertyModified runs last, after every flag is set, and receives the field name
            ' together with the captured old value rather than the new one.
            PropertyModified(NameOf(Moderator), GuardModerator)

        End Set

    End Property


    ''' <summary>
    ''' The UserGetLabelDsc hook is asked first. When it returns True, DscValue as it stands after
    ''' that call is returned, starting from an empty string. When it returns False, the language
    ''' table is asked for the field's key with a built-in default text. Every _Label property below
    ''' follows this same order.
    ''' </summary>
    Public ReadOnly Property Moderator_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("Moderator", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Presents the optional Moderator value as a check box state. The getter reads through the
    ''' Moderator getter, so in design mode it reports True because that getter returns a fixed
    ''' Guid.
    ''' </summary>
    Public Property Moderator_IsChecked As Boolean

        Get

            Return Moderator.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = Moderator.HasValue
            If value = False Then
                Moderator = Nothing
            Else
                Moderator = Nothing
            End If
            ' Apart from whatever the Moderator setter raises itself, the check state and
            ' visibility are announced here on every assignment, and PropertyModified receives the
            ' earlier HasValue as the old value.
            RaisePropertyChanged(NameOf(Moderator_IsChecked))
            RaisePropertyChanged(NameOf(Moderator_Visible))
            PropertyModified(NameOf(Moderator_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' The UserCodeCheckVisibility hook decides first: Disabled hides the field and Enabled shows
    ''' it. With None, a read-only view shows Moderator only when it has a value, and any other view
    ''' mode always shows it. Any enum value outside these three cases hides the field.
    ''' </summary>
    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Moderator")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    ' Only the read-only view mode depends on the value. For example, a row with
                    ' no Moderator in read-only mode returns False, while the same row in any
                    ' other view mode returns True.
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        If Moderator.HasValue Then
                            Return True
                        Else
                            Return False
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
    ''' A user-defined tooltip takes precedence. An empty result falls back to a fixed prompt, and
    ''' Nothing does too, since VB's = operator treats Nothing as equal to an empty string.
    ''' </summary>
    Public ReadOnly Property Moderator_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("Moderator")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter Moderator"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblContact - ModeratorFirstName USER"


    ''' <summary>
    ''' The attribute ties this field to tblContact rather than tblVisionAssignment. MaxLength 30
    ''' travels with the attribute; the setter itself does not check the length.
    ''' </summary>
    <Core.VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName As String

        Get

            ' String fields show fixed text in design mode, in the same way the Guid fields return
            ' a fixed Guid.
            If IsDesignMode() Then Return "(FirstName Value)"

            ' With no model the getter returns Nothing. ModeratorFirstName_Visible still treats
            ' that as empty, because VB compares Nothing equal to an empty string.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ModeratorFirstName

        End Get

        Set(ByVal value As String)

            ' A Nothing value is rejected before anything else, so clearing the field takes an
            ' empty string. Assigning Nothing leaves the old text in place and sets no modified
            ' flag.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardModeratorFirstName = ItemModel.ModeratorFirstName
            ' The field and its visibility are notified only on a reported change, since a
            ' read-only view hides an empty name.
            If ChangePropertyValue(ItemModel.ModeratorFirstName, value, NameOf(ModeratorFirstName)) Then
                RaisePropertyChanged(NameOf(ModeratorFirstName))
                RaisePropertyChanged(NameOf(ModeratorFirstName_Visible))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(ModeratorFirstName), GuardModeratorFirstName)

        End Set

    End Property


    Public ReadOnly Property ModeratorFirstName_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("ModeratorFirstName", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("ModeratorFirstName", "Moderator First Name")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' The None branch hides the name in read-only mode when it is empty. An empty string and
    ''' Nothing both make ModeratorFirstName = "" True, so either returns False there, while any
    ''' other view mode shows the field regardless.
    ''' </summary>
    Public ReadOnly Property ModeratorFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorFirstName")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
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

    ''' <summary>
    ''' The tooltip hook is queried with the shared key FirstName, not ModeratorFirstName. A single
    ''' user-defined FirstName tooltip therefore applies alike to the moderator, partner and teacher
    ''' first-name fields, and the fallback prompt is shared too.
    ''' </summary>
    Public ReadOnly Property ModeratorFirstName_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("FirstName")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter FirstName"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblContact - ModeratorLastName USER"


    ''' <summary>
    ''' Like ModeratorFirstName, this is a tblContact string field with MaxLength 30, and its getter
    ''' and setter follow the same rules.
    ''' </summary>
    <Core.VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName As String

        Get

            If IsDesignMode() Then Return "(LastName Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ModeratorLastName

        End Get

        Set(ByVal value As String)

            ' Nothing is rejected first and a missing model second; both exits leave every
            ' modified flag untouched.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardModeratorLastName = ItemModel.ModeratorLastName
            ' On a reported change, both the field and ModeratorLastName_Visible are notified,
            ' because read-only visibility depends on the text being non-empty.
            If ChangePropertyValue(ItemModel.ModeratorLastName, value, NameOf(ModeratorLastName)) Then
                RaisePropertyChanged(NameOf(ModeratorLastName))
                RaisePropertyChanged(NameOf(ModeratorLastName_Visible))
            End If

            ' As with the other fields, the three flags below are set even when the text did not
            ' change.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(ModeratorLastName), GuardModeratorLastName)

        End Set

    End Property


    Public ReadOnly Property ModeratorLastName_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("ModeratorLastName", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("ModeratorLastName", "Moderator Last Name")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property ModeratorLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorLastName")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' Nothing and an empty string both count as empty here, so either one
                        ' hides the last name in a read-only view.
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

    ''' <summary>
    ''' The tooltip uses the shared LastName key, as PartnerLastname_ToolTip and
    ''' TeacherLastName_ToolTip do, so one user-defined LastName tooltip covers all three fields.
    ''' </summary>
    Public ReadOnly Property ModeratorLastName_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("LastName")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter LastName"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - ModeratorRequested USER"

    ''' <summary>
    ''' A user hook may supply the display text. Otherwise a date that is present is written as a
    ''' two-digit day, the month abbreviation and a two-digit year in the current UI culture, so the
    ''' month name follows the interface language; under an English culture a day 7 in the ninth
    ''' month becomes 07-Sep- followed by the year's last two digits. An empty date gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted As String

        Get

            Dim FormattedValue As String = ""
            ' UserGetFormattedValue takes precedence. Only when it returns False is the built-in
            ' date format used, and when it returns True the text it left in FormattedValue is
            ' returned as it is.
            If Not Me.UserGetFormattedValue("ModeratorRequested", FormattedValue) Then
                If ModeratorRequested.HasValue Then
                    ' HasValue has already been checked, so the nullable boxes as a plain Date and
                    ' the dd-MMM-yy custom format applies to it.
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return FormattedValue

        End Get

    End Property


    ''' <summary>
    ''' Nullable date column of tblVisionAssignment; an empty value is what drives both the
    ''' unchecked state and the hidden read-only state.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested As System.Nullable(Of Date)

        Get

            ' Design mode returns a date that CDate parses from fixed text, and that parse follows
            ' the current culture's rules.
            If IsDesignMode() Then Return CDate("01-Jan-2000")

            ' No model gives an empty date, so ModeratorRequested_Formatted renders as an empty
            ' string and ModeratorRequested_IsChecked as False.
            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.ModeratorRequested.HasValue Then
                Return ItemModel.ModeratorRequested
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Date))

            If ItemModel Is Nothing Then Exit Property
            Dim GuardModeratorRequested = ItemModel.ModeratorRequested
            ' A reported change raises three notifications: the raw date, the formatted text
            ' derived from it, and the visibility that depends on HasValue.
            If ChangePropertyValue(ItemModel.ModeratorRequested, value, NameOf(ModeratorRequested)) Then
                RaisePropertyChanged(NameOf(ModeratorRequested))
                RaisePropertyChanged(NameOf(ModeratorRequested_Formatted))
                RaisePropertyChanged(NameOf(ModeratorRequested_Visible))
            End If

            ' These flags are set even when the date did not change, for instance when the check
            ' box re-stores the same day.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(ModeratorRequested), GuardModeratorRequested)

        End Set

    End Property


    Public ReadOnly Property ModeratorRequested_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("ModeratorRequested", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Lets a check box switch the optional date on and off; it reads True exactly when
    ''' ModeratorRequested has a value.
    ''' </summary>
    Public Property ModeratorRequested_IsChecked As Boolean

        Get

            Return ModeratorRequested.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = ModeratorRequested.HasValue
            ' Unchecking clears the date through the ModeratorRequested setter, so that setter's
            ' own notifications and modified flags run as well.
            If value = False Then
                ModeratorRequested = Nothing
            Else
                ' Checking stores today's date at midnight, taken from Date.Now.Date. It replaces
                ' any date already held, so checking a box that already showed an earlier date
                ' overwrites that date with today's.
                ModeratorRequested = CDate(Date.Now.Date)
            End If
            ' The check state and visibility are announced after the date setter has run, so
            ' listeners see the new date by the time these arrive.
            RaisePropertyChanged(NameOf(ModeratorRequested_IsChecked))
            RaisePropertyChanged(NameOf(ModeratorRequested_Visible))
            ' PropertyModified for the check state receives the HasValue captured before the
            ' change, not the earlier date.
            PropertyModified(NameOf(ModeratorRequested_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' Same decision as Moderator_Visible, keyed on whether ModeratorRequested has a value.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorRequested")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        If ModeratorRequested.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorRequested_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("ModeratorRequested")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter ModeratorRequested"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - ModeratorResponse USER"


    ''' <summary>
    ''' Unlike PartnerResponse, this response is a plain Byte, so it can never be empty and has no
    ''' _IsChecked companion.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse As Byte

        Get

            ' Design mode returns 1.
            If IsDesignMode() Then Return 1

            ' Return Nothing on a Byte yields 0, so a missing model reads as zero rather than as
            ' an empty value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ModeratorResponse

        End Get

        Set(ByVal value As Byte)

            If ItemModel Is Nothing Then Exit Property
            Dim GuardModeratorResponse = ItemModel.ModeratorResponse
            ' Only the field itself is notified, since ModeratorResponse_Visible never depends on
            ' the value.
            If ChangePropertyValue(ItemModel.ModeratorResponse, value, NameOf(ModeratorResponse)) Then
                RaisePropertyChanged(NameOf(ModeratorResponse))
            End If

            ' The flags are set on every assignment that reaches this point, including one that
            ' stores the same byte.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(ModeratorResponse), GuardModeratorResponse)

        End Set

    End Property


    Public ReadOnly Property ModeratorResponse_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("ModeratorResponse", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' The hook still overrides, but with None the nested Select has only Case Else, so the field
    ''' shows in every view mode, read-only included, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorResponse")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("ModeratorResponse")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter ModeratorResponse"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - ModeratorResponseDate USER"

    ''' <summary>
    ''' Same formatting rule as ModeratorRequested_Formatted: the hook first, then dd-MMM-yy in the
    ''' current UI culture, and an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted As String

        Get

            Dim FormattedValue As String = ""
            If Not Me.UserGetFormattedValue("ModeratorResponseDate", FormattedValue) Then
                If ModeratorResponseDate.HasValue Then
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return FormattedValue

        End Get

    End Property


    ''' <summary>
    ''' Nullable date; an empty value leaves ModeratorResponseDate_IsChecked False and hides the
    ''' field in read-only views.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate As System.Nullable(Of Date)

        Get

            If IsDesignMode() Then Return CDate("01-Jan-2000")

            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.ModeratorResponseDate.HasValue Then
                Return ItemModel.ModeratorResponseDate
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Date))

            If ItemModel Is Nothing Then Exit Property
            Dim GuardModeratorResponseDate = ItemModel.ModeratorResponseDate
            ' A change raises notifications for the date, its formatted text and its visibility,
            ' in that order.
            If ChangePropertyValue(ItemModel.ModeratorResponseDate, value, NameOf(ModeratorResponseDate)) Then
                RaisePropertyChanged(NameOf(ModeratorResponseDate))
                RaisePropertyChanged(NameOf(ModeratorResponseDate_Formatted))
                RaisePropertyChanged(NameOf(ModeratorResponseDate_Visible))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(ModeratorResponseDate), GuardModeratorResponseDate)

        End Set

    End Property


    Public ReadOnly Property ModeratorResponseDate_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("ModeratorResponseDate", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Check box view of whether a response date is set; the setter clears the date or stamps
    ''' today's date.
    ''' </summary>
    Public Property ModeratorResponseDate_IsChecked As Boolean

        Get

            Return ModeratorResponseDate.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = ModeratorResponseDate.HasValue
            If value = False Then
                ModeratorResponseDate = Nothing
            Else
                ' Checking always writes today's date at midnight, overwriting any response date
                ' already present.
                ModeratorResponseDate = CDate(Date.Now.Date)
            End If
            RaisePropertyChanged(NameOf(ModeratorResponseDate_IsChecked))
            RaisePropertyChanged(NameOf(ModeratorResponseDate_Visible))
            ' The old value passed to PropertyModified is the earlier HasValue, so listeners learn
            ' whether a date was set before, not which one.
            PropertyModified(NameOf(ModeratorResponseDate_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' Read-only views show the response date only when it has a value; other view modes always
    ''' show it unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorResponseDate")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        If ModeratorResponseDate.HasValue Then
                            Return True
                        Else
                            Return False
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
            Dim DefinedToolTip = UserDefinedToolTip("ModeratorResponseDate")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter ModeratorResponseDate"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - ModeratorResponseNote USER"


    ''' <summary>
    ''' Free-text note with MaxLength 255 on the attribute; the setter itself does not check the
    ''' length.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote As String

        Get

            ' Design mode shows fixed note text instead of reading the model.
            If IsDesignMode() Then Return "(ModeratorResponseNote Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ModeratorResponseNote

        End Get

        Set(ByVal value As String)

            ' Nothing is ignored, as for the name fields; an empty string is the way to clear the
            ' note.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardModeratorResponseNote = ItemModel.ModeratorResponseNote
            If ChangePropertyValue(ItemModel.ModeratorResponseNote, value, NameOf(ModeratorResponseNote)) Then
                RaisePropertyChanged(NameOf(ModeratorResponseNote))
            End If

            ' Reaching this point always marks the item modified, even when ChangePropertyValue
            ' found the same text.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(ModeratorResponseNote), GuardModeratorResponseNote)

        End Set

    End Property


    Public ReadOnly Property ModeratorResponseNote_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("ModeratorResponseNote", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ModeratorResponseNote")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' An empty or Nothing note hides the field in read-only mode, because VB's
                        ' = treats the two alike.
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
            Dim DefinedToolTip = UserDefinedToolTip("ModeratorResponseNote")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter ModeratorResponseNote"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - Partner USER"


    ''' <summary>
    ''' Nullable Guid column of tblVisionAssignment, handled exactly like Moderator.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner As System.Nullable(Of Guid)

        Get

            ' Design mode returns a fixed Guid, so Partner_IsChecked reads True there.
            If IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.Partner.HasValue Then
                Return ItemModel.Partner
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Guid))

            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartner = ItemModel.Partner
            ' Partner_Visible is notified with the field because read-only visibility depends on
            ' whether Partner is set.
            If ChangePropertyValue(ItemModel.Partner, value, NameOf(Partner)) Then
                RaisePropertyChanged(NameOf(Partner))
                RaisePropertyChanged(NameOf(Partner_Visible))
            End If

            ' The flags below follow whether or not the Guid actually changed.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(Partner), GuardPartner)

        End Set

    End Property


    Public ReadOnly Property Partner_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("Partner", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Check box view of whether a partner Guid is present; the getter reads through Partner, so it
    ''' follows the design-mode and missing-model rules of that getter.
    ''' </summary>
    Public Property Partner_IsChecked As Boolean

        Get

            Return Partner.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = Partner.HasValue
            If value = False Then
                Partner = Nothing
            Else
                Partner = Nothing
            End If
            ' The check state and visibility are raised on every assignment, whatever the value,
            ' and the earlier HasValue goes to PropertyModified.
            RaisePropertyChanged(NameOf(Partner_IsChecked))
            RaisePropertyChanged(NameOf(Partner_Visible))
            PropertyModified(NameOf(Partner_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' A read-only view shows Partner only when it has a value; any other view mode shows it unless
    ''' the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        If Partner.HasValue Then
                            Return True
                        Else
                            Return False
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
            Dim DefinedToolTip = UserDefinedToolTip("Partner")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter Partner"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblContact - PartnerFirstName USER"


    ''' <summary>
    ''' tblContact string field with MaxLength 30, following the same rules as the moderator's name
    ''' fields.
    ''' </summary>
    <Core.VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName As String

        Get

            If IsDesignMode() Then Return "(FirstName Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PartnerFirstName

        End Get

        Set(ByVal value As String)

            ' Nothing leaves the first name untouched and sets no flag; use an empty string to
            ' clear it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartnerFirstName = ItemModel.PartnerFirstName
            ' Notifies the field and PartnerFirstName_Visible only when ChangePropertyValue
            ' reports a change.
            If ChangePropertyValue(ItemModel.PartnerFirstName, value, NameOf(PartnerFirstName)) Then
                RaisePropertyChanged(NameOf(PartnerFirstName))
                RaisePropertyChanged(NameOf(PartnerFirstName_Visible))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(PartnerFirstName), GuardPartnerFirstName)

        End Set

    End Property


    Public ReadOnly Property PartnerFirstName_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("PartnerFirstName", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("PartnerFirstName", "Partner First Name")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property PartnerFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerFirstName")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' An empty or Nothing first name hides the field in read-only mode.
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

    ''' <summary>
    ''' Shares the FirstName tooltip key and the fallback prompt with the moderator and teacher
    ''' first-name fields.
    ''' </summary>
    Public ReadOnly Property PartnerFirstName_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("FirstName")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter FirstName"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblContact - PartnerLastname USER"


    ''' <summary>
    ''' The name is spelled PartnerLastname, and its label key and default text follow that
    ''' spelling, while the tooltip below uses the shared LastName key.
    ''' </summary>
    <Core.VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname As String

        Get

            If IsDesignMode() Then Return "(LastName Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PartnerLastname

        End Get

        Set(ByVal value As String)

            ' Nothing is rejected before the model check, so it never reaches ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartnerLastname = ItemModel.PartnerLastname
            ' Notifies the field and PartnerLastname_Visible only on a reported change.
            If ChangePropertyValue(ItemModel.PartnerLastname, value, NameOf(PartnerLastname)) Then
                RaisePropertyChanged(NameOf(PartnerLastname))
                RaisePropertyChanged(NameOf(PartnerLastname_Visible))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(PartnerLastname), GuardPartnerLastname)

        End Set

    End Property


    Public ReadOnly Property PartnerLastname_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("PartnerLastname", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("PartnerLastname", "Partner Lastname")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property PartnerLastname_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerLastname")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' Nothing and an empty string are both treated as empty here.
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
            ' Because the key is LastName rather than PartnerLastname, a tooltip defined for the
            ' shared key shows here as well.
            Dim DefinedToolTip = UserDefinedToolTip("LastName")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter LastName"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - PartnerRequested USER"

    ''' <summary>
    ''' Hook first, otherwise dd-MMM-yy in the current UI culture; an empty date gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted As String

        Get

            Dim FormattedValue As String = ""
            If Not Me.UserGetFormattedValue("PartnerRequested", FormattedValue) Then
                If PartnerRequested.HasValue Then
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If
            Return FormattedValue

        End Get

    End Property


    ''' <summary>
    ''' Nullable request date for the partner, mirroring ModeratorRequested.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested As System.Nullable(Of Date)

        Get

            If IsDesignMode() Then Return CDate("01-Jan-2000")

            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.PartnerRequested.HasValue Then
                Return ItemModel.PartnerRequested
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Date))

            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartnerRequested = ItemModel.PartnerRequested
            ' The raw date, the formatted text and the visibility are all notified, because the
            ' latter two derive from the date.
            If ChangePropertyValue(ItemModel.PartnerRequested, value, NameOf(PartnerRequested)) Then
                RaisePropertyChanged(NameOf(PartnerRequested))
                RaisePropertyChanged(NameOf(PartnerRequested_Formatted))
                RaisePropertyChanged(NameOf(PartnerRequested_Visible))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(PartnerRequested), GuardPartnerRequested)

        End Set

    End Property


    Public ReadOnly Property PartnerRequested_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("PartnerRequested", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' True exactly when PartnerRequested has a value; the setter clears the date or stamps today's
    ''' date.
    ''' </summary>
    Public Property PartnerRequested_IsChecked As Boolean

        Get

            Return PartnerRequested.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = PartnerRequested.HasValue
            If value = False Then
                ' Unchecking goes through the PartnerRequested setter, so that setter's own
                ' notifications and flags also fire.
                PartnerRequested = Nothing
            Else
                ' Checking writes today's date at midnight, replacing any request date already
                ' stored.
                PartnerRequested = CDate(Date.Now.Date)
            End If
            RaisePropertyChanged(NameOf(PartnerRequested_IsChecked))
            RaisePropertyChanged(NameOf(PartnerRequested_Visible))
            ' PropertyModified receives the HasValue captured before the change as the old value.
            PropertyModified(NameOf(PartnerRequested_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' Same rule as the other date fields: in read-only mode the field is shown only when
    ''' PartnerRequested has a value.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerRequested")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        If PartnerRequested.HasValue Then
                            Return True
                        Else
                            Return False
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
            Dim DefinedToolTip = UserDefinedToolTip("PartnerRequested")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter PartnerRequested"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - PartnerResponse USER"


    ''' <summary>
    ''' Nullable here, so unlike ModeratorResponse the partner response can be empty and has an
    ''' _IsChecked companion.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse As System.Nullable(Of Byte)

        Get

            ' Design mode returns 1, widened to Nullable(Of Byte).
            If IsDesignMode() Then Return 1

            ' A missing model gives an empty nullable rather than 0, which is what separates this
            ' from ModeratorResponse.
            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.PartnerResponse.HasValue Then
                Return ItemModel.PartnerResponse
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Byte))

            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartnerResponse = ItemModel.PartnerResponse
            ' PartnerResponse_Visible is notified along with the field, although its None branch
            ' does not read the value.
            If ChangePropertyValue(ItemModel.PartnerResponse, value, NameOf(PartnerResponse)) Then
                RaisePropertyChanged(NameOf(PartnerResponse))
                RaisePropertyChanged(NameOf(PartnerResponse_Visible))
            End If

            ' As everywhere else, these flags are set even when ChangePropertyValue finds no
            ' change.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(PartnerResponse), GuardPartnerResponse)

        End Set

    End Property


    Public ReadOnly Property PartnerResponse_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("PartnerResponse", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Reads True exactly when a partner response byte is stored, including a stored 0.
    ''' </summary>
    Public Property PartnerResponse_IsChecked As Boolean

        Get

            Return PartnerResponse.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = PartnerResponse.HasValue
            If value = False Then
                ' Unchecking clears the response through the PartnerResponse setter, which runs
                ' that setter's notifications and flags.
                PartnerResponse = Nothing
            End If
            ' The check state and visibility are announced on every assignment, and
            ' PropertyModified receives the earlier HasValue.
            RaisePropertyChanged(NameOf(PartnerResponse_IsChecked))
            RaisePropertyChanged(NameOf(PartnerResponse_Visible))
            PropertyModified(NameOf(PartnerResponse_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' Although PartnerResponse can be empty, its None branch shows the field in every view mode,
    ''' so an empty response stays visible in read-only views.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerResponse")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PartnerResponse_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("PartnerResponse")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter PartnerResponse"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - PartnerResponseDate USER"

    ''' <summary>
    ''' Same formatting as the other dates: the hook first, then dd-MMM-yy in the current UI
    ''' culture, and empty text when no date is set.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted As String

        Get

            Dim FormattedValue As String = ""
            If Not Me.UserGetFormattedValue("PartnerResponseDate", FormattedValue) Then
                If PartnerResponseDate.HasValue Then
                    FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If
            Return FormattedValue

        End Get

    End Property


    ''' <summary>
    ''' Nullable partner response date, mirroring ModeratorResponseDate.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate As System.Nullable(Of Date)

        Get

            If IsDesignMode() Then Return CDate("01-Jan-2000")

            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.PartnerResponseDate.HasValue Then
                Return ItemModel.PartnerResponseDate
            Else
                Return Nothing
            End If

        End Get

        Set(ByVal value As System.Nullable(Of Date))

            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartnerResponseDate = ItemModel.PartnerResponseDate
            ' The date, its formatted text and its visibility are each notified when a change is
            ' reported.
            If ChangePropertyValue(ItemModel.PartnerResponseDate, value, NameOf(PartnerResponseDate)) Then
                RaisePropertyChanged(NameOf(PartnerResponseDate))
                RaisePropertyChanged(NameOf(PartnerResponseDate_Formatted))
                RaisePropertyChanged(NameOf(PartnerResponseDate_Visible))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(PartnerResponseDate), GuardPartnerResponseDate)

        End Set

    End Property


    Public ReadOnly Property PartnerResponseDate_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("PartnerResponseDate", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Check box view of whether a partner response date is set.
    ''' </summary>
    Public Property PartnerResponseDate_IsChecked As Boolean

        Get

            Return PartnerResponseDate.HasValue

        End Get

        Set(value As Boolean)

            Dim GuardIsChecked = PartnerResponseDate.HasValue
            If value = False Then
                PartnerResponseDate = Nothing
            Else
                ' Checking stamps today's date at midnight and overwrites any date already
                ' present.
                PartnerResponseDate = CDate(Date.Now.Date)
            End If
            RaisePropertyChanged(NameOf(PartnerResponseDate_IsChecked))
            RaisePropertyChanged(NameOf(PartnerResponseDate_Visible))
            ' The old value passed here is the earlier HasValue, not the earlier date.
            PropertyModified(NameOf(PartnerResponseDate_IsChecked), GuardIsChecked)
        End Set

    End Property

    ''' <summary>
    ''' In read-only mode the date shows only when set; other view modes show it unless the hook
    ''' decides otherwise.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerResponseDate")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        If PartnerResponseDate.HasValue Then
                            Return True
                        Else
                            Return False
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
            Dim DefinedToolTip = UserDefinedToolTip("PartnerResponseDate")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter PartnerResponseDate"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - PartnerResponseNote USER"


    ''' <summary>
    ''' Free-text partner note with MaxLength 255 on the attribute.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote As String

        Get

            If IsDesignMode() Then Return "(PartnerResponseNote Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PartnerResponseNote

        End Get

        Set(ByVal value As String)

            ' Nothing is ignored and an empty string clears the note, the same as for
            ' ModeratorResponseNote.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardPartnerResponseNote = ItemModel.PartnerResponseNote
            If ChangePropertyValue(ItemModel.PartnerResponseNote, value, NameOf(PartnerResponseNote)) Then
                RaisePropertyChanged(NameOf(PartnerResponseNote))
            End If

            ' The note is marked modified whether or not the text changed.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(PartnerResponseNote), GuardPartnerResponseNote)

        End Set

    End Property


    Public ReadOnly Property PartnerResponseNote_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("PartnerResponseNote", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartnerResponseNote")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' An empty or Nothing note hides the field in a read-only view.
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
            Dim DefinedToolTip = UserDefinedToolTip("PartnerResponseNote")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter PartnerResponseNote"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblContact - TeacherFirstName USER"


    ''' <summary>
    ''' tblContact string field for the teacher; the teacher name fields have no _IsChecked
    ''' companion.
    ''' </summary>
    <Core.VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String

        Get

            If IsDesignMode() Then Return "(FirstName Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherFirstName

        End Get

        Set(ByVal value As String)

            ' Nothing leaves the teacher's first name untouched and sets no modified flag.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardTeacherFirstName = ItemModel.TeacherFirstName
            ' Only the field itself is notified when a change is reported.
            If ChangePropertyValue(ItemModel.TeacherFirstName, value, NameOf(TeacherFirstName)) Then
                RaisePropertyChanged(NameOf(TeacherFirstName))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(TeacherFirstName), GuardTeacherFirstName)

        End Set

    End Property


    Public ReadOnly Property TeacherFirstName_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("TeacherFirstName", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherFirstName")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' Nothing and an empty string both count as empty, so either one hides the
                        ' name in read-only mode.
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
            ' Uses the shared FirstName tooltip key, so it shows the same user-defined tooltip as
            ' the other first-name fields.
            Dim DefinedToolTip = UserDefinedToolTip("FirstName")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter FirstName"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - TeacherID USER"


    ''' <summary>
    ''' Non-nullable Guid, so there is no _IsChecked companion, and visibility ignores the value.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID As Guid

        Get

            If IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Guid is a structure, so Return Nothing here yields the type's default value rather
            ' than a null.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherID

        End Get

        Set(ByVal value As Guid)

            If ItemModel Is Nothing Then Exit Property
            Dim GuardTeacherID = ItemModel.TeacherID
            ' Only TeacherID itself is notified on a reported change.
            If ChangePropertyValue(ItemModel.TeacherID, value, NameOf(TeacherID)) Then
                RaisePropertyChanged(NameOf(TeacherID))
            End If

            ' The modified flags follow on every assignment that reaches this point.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(TeacherID), GuardTeacherID)

        End Set

    End Property


    Public ReadOnly Property TeacherID_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("TeacherID", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' With None, the field shows in every view mode, because the nested Select has only Case Else.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    Select Case Me.ViewMode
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
            Dim DefinedToolTip = UserDefinedToolTip("TeacherID")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter TeacherID"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblContact - TeacherLastName USER"


    ''' <summary>
    ''' tblContact string field with MaxLength 30, following the same getter and setter rules as
    ''' TeacherFirstName.
    ''' </summary>
    <Core.VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String

        Get

            If IsDesignMode() Then Return "(LastName Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherLastName

        End Get

        Set(ByVal value As String)

            ' Nothing is dropped before the model check, so it neither changes the name nor sets a
            ' flag.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardTeacherLastName = ItemModel.TeacherLastName
            If ChangePropertyValue(ItemModel.TeacherLastName, value, NameOf(TeacherLastName)) Then
                RaisePropertyChanged(NameOf(TeacherLastName))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(TeacherLastName), GuardTeacherLastName)

        End Set

    End Property


    Public ReadOnly Property TeacherLastName_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("TeacherLastName", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherLastName")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' Nothing and an empty string both hide the last name in read-only mode.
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
            ' The shared LastName key is used here as well.
            Dim DefinedToolTip = UserDefinedToolTip("LastName")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter LastName"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - VisionAssignment USER"


    ''' <summary>
    ''' Non-nullable Guid column. A missing model returns the Guid default value, and visibility
    ''' does not depend on the value.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment As Guid

        Get

            If IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' As for TeacherID, Return Nothing on a Guid gives the structure's default value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VisionAssignment

        End Get

        Set(ByVal value As Guid)

            If ItemModel Is Nothing Then Exit Property
            Dim GuardVisionAssignment = ItemModel.VisionAssignment
            ' Only the field is notified, since its visibility never reads the value.
            If ChangePropertyValue(ItemModel.VisionAssignment, value, NameOf(VisionAssignment)) Then
                RaisePropertyChanged(NameOf(VisionAssignment))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(VisionAssignment), GuardVisionAssignment)

        End Set

    End Property


    Public ReadOnly Property VisionAssignment_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("VisionAssignment", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook says Disabled or returns a value outside the three
    ''' handled cases.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionAssignment")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("VisionAssignment")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter VisionAssignment"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - VisionPeriod USER"


    ''' <summary>
    ''' Non-nullable Guid of tblVisionAssignment, paired with the VisionPeriodDsc text field below.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod As Guid

        Get

            If IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing model yields the Guid default value, not an empty nullable.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VisionPeriod

        End Get

        Set(ByVal value As Guid)

            If ItemModel Is Nothing Then Exit Property
            Dim GuardVisionPeriod = ItemModel.VisionPeriod
            ' Only VisionPeriod is notified; VisionPeriodDsc is a separate model field and is not
            ' raised from here.
            If ChangePropertyValue(ItemModel.VisionPeriod, value, NameOf(VisionPeriod)) Then
                RaisePropertyChanged(NameOf(VisionPeriod))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(VisionPeriod), GuardVisionPeriod)

        End Set

    End Property


    Public ReadOnly Property VisionPeriod_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("VisionPeriod", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' The None branch shows the field in every view mode.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionPeriod")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("VisionPeriod")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter VisionPeriod"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region " - VisionPeriodDsc USER"


    ''' <summary>
    ''' The attribute names no table, only the column VisionPeriodDsc, and its MaxLength of 358 is
    ''' the largest of any field in this item.
    ''' </summary>
    <Core.VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc As String

        Get

            If IsDesignMode() Then Return "(VisionPeriodDsc Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VisionPeriodDsc

        End Get

        Set(ByVal value As String)

            ' As with the other strings, Nothing is ignored and an empty string clears the text.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardVisionPeriodDsc = ItemModel.VisionPeriodDsc
            If ChangePropertyValue(ItemModel.VisionPeriodDsc, value, NameOf(VisionPeriodDsc)) Then
                RaisePropertyChanged(NameOf(VisionPeriodDsc))
            End If

            ' The modified flags are set even if the description did not change.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(VisionPeriodDsc), GuardVisionPeriodDsc)

        End Set

    End Property


    Public ReadOnly Property VisionPeriodDsc_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("VisionPeriodDsc", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionPeriodDsc")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' Nothing and an empty string both hide the description in read-only mode.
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
            Dim DefinedToolTip = UserDefinedToolTip("VisionPeriodDsc")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter VisionPeriodDsc"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionAssignment - VisionWorkflow USER"


    ''' <summary>
    ''' Non-nullable Guid column, paired with the VisionWorkflowDsc text from tblVisionWorkflow.
    ''' </summary>
    <Core.VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow As Guid

        Get

            If IsDesignMode() Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing model returns the Guid default value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VisionWorkflow

        End Get

        Set(ByVal value As Guid)

            If ItemModel Is Nothing Then Exit Property
            Dim GuardVisionWorkflow = ItemModel.VisionWorkflow
            ' Only VisionWorkflow itself is notified on a reported change.
            If ChangePropertyValue(ItemModel.VisionWorkflow, value, NameOf(VisionWorkflow)) Then
                RaisePropertyChanged(NameOf(VisionWorkflow))
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(VisionWorkflow), GuardVisionWorkflow)

        End Set

    End Property


    Public ReadOnly Property VisionWorkflow_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("VisionWorkflow", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return DscValue

        End Get

    End Property

    ''' <summary>
    ''' Shown in every view mode under None, since the nested Select has only Case Else.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionWorkflow")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_ToolTip As String
        Get
            Dim DefinedToolTip = UserDefinedToolTip("VisionWorkflow")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter VisionWorkflow"
            Return DefinedToolTip
        End Get
    End Property


#End Region

#Region "tblVisionWorkflow - VisionWorkflowDsc USER"


    ''' <summary>
    ''' String field from tblVisionWorkflow with MaxLength 100.
    ''' </summary>
    <Core.VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc As String

        Get

            If IsDesignMode() Then Return "(VisionWorkflowDsc Value)"

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VisionWorkflowDsc

        End Get

        Set(ByVal value As String)

            ' Nothing is ignored; an empty string clears the description.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim GuardVisionWorkflowDsc = ItemModel.VisionWorkflowDsc
            If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, NameOf(VisionWorkflowDsc)) Then
                RaisePropertyChanged(NameOf(VisionWorkflowDsc))
            End If

            ' The flags are set on every assignment that gets past the two guards.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(VisionWorkflowDsc), GuardVisionWorkflowDsc)

        End Set

    End Property


    Public ReadOnly Property VisionWorkflowDsc_Label As String

        Get

            Dim DscValue As String = ""
            If Not Me.UserGetLabelDsc("VisionWorkflowDsc", DscValue) Then
                DscValue = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            End If
            Return DscValue

        End Get

    End Property

    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionWorkflowDsc")
                Case CheckVisibilityEnum.Disabled
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.None
                    If Me.ViewMode = ViewModeEnum.Readonly Then
                        ' Nothing and an empty string both count as empty, so either hides the
                        ' field in read-only mode.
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
            Dim DefinedToolTip = UserDefinedToolTip("VisionWorkflowDsc")
            If DefinedToolTip = "" Then DefinedToolTip = "Enter VisionWorkflowDsc"
            Return DefinedToolTip
        End Get
    End Property


#End Region


#End Region

#Region "Support Properties"


    ''' <summary>
    ''' Delegates to the parent collection's ParentUpdateableViewModel. An item with no parent
    ''' collection returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, returning Nothing when no parent collection is
    ''' linked.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region


#Region "Construtor"


    ''' <summary>
    ''' The parameter ParentCollection shadows the property of the same name. Inside the
    ''' constructor, Me.ParentCollection reads back the base ParentListCollection stored just
    ''' before, so that assignment has to precede the VmList.Add that reaches the collection through
    ''' it.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection, Attach As Boolean)

        ' In design mode no parent link is made and Attached is left unset, so the item is never
        ' added to a collection.
        If Not IsDesignMode() Then
            MyBase.ParentListCollection = ParentCollection

            ' Attached decides whether the field setters flag the parent collection as modified.
            Me.Attached = Attach

            'Add Reference to the collection
            If Attach = True Then
                ' The item is added to the collection's VmList only when attaching. A detached
                ' item still holds its parent link but is not listed in that collection.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is assigned in both design and runtime mode, before InitialiseViewModel and
        ' DefineMenuToolBar run, in that order.
        Me.ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByPartners"
        Me.InitialiseViewModel()
        DefineMenuToolBar()

    End Sub


    ''' <summary>
    ''' Builds a new item over a new empty collection and a new blank model on every access, with
    ''' nothing cached. Because the constructor skips parent linking in design mode, Attach True has
    ''' no effect there; outside design mode the item would be added to that new collection's
    ''' VmList.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByPartnerViewModel_DesignMode As VisionAssignment_Select_VisionAssignmentByPartnerViewModel
        Get
            Dim ItemViewModel As New VisionAssignment_Select_VisionAssignmentByPartnerViewModel(New VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection(), True)
            Dim ItemModel As New Models.VisionAssignment_Select_VisionAssignmentByPartnerModel
            ' The blank model is assigned through ItemModelBase directly; assigning the ItemModel
            ' property would store the same value in the same place.
            ItemViewModel.ItemModelBase = ItemModel
            Return ItemViewModel
        End Get
    End Property

#End Region


End Class
