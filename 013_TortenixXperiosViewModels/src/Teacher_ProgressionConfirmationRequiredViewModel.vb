' Wraps one teacher progression confirmation row model for a bound list, so that each field
' appears as a value property with matching _Label, _Visible and _ToolTip companions. Value
' properties read and write ItemModel, which is the base ItemModelBase cast to the row model type.
' Setters push change state upward: the model is marked modified, then the item, then the parent
' collection when the item is attached. Labels and tooltips try user-defined overrides first and
' fall back to language strings. Visibility asks UserCodeCheckVisibility first and applies its own
' rules only when that answers Notspecified. In design mode, getters return placeholders and the
' constructor skips all collection wiring.
Option Strict On 'Do *Not* Change
Option Explicit On

Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Attached, Modified, ViewMode, ParentListCollection and ItemModelBase are inherited state that
''' the members below read and set; this class adds typed access and per-field presentation on top
''' of them.
''' </summary>
Public Class Teacher_ProgressionConfirmationRequiredViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors"
    ''' <summary>
    ''' Attach chooses between joining the collection's VmList and only recording the collection. A
    ''' detached item can still reach RootViewModel through it, but its setters never flag the
    ''' collection as modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Teacher_ProgressionConfirmationRequiredViewModelCollection, ByVal Attach As Boolean)
        'Creates a Teacher_ProgressionConfirmationRequired View Model based on a collection of Teacher_ProgressionConfirmationRequiredViewModel and detmines if it should be attached to the collection list or not

        If Not IsDesignMode Then
            ' This must be assigned before the Attach line, because ParentCollection reads
            ' ParentListCollection; if the order were swapped, VmList would be reached through
            ' Nothing.
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Adding to VmList is what makes the item part of the collection's list. With Attach
            ' False the item stays outside it while still knowing its collection.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        'Then finally initialise the viewmodel
        ItemTypeDsc = "Teacher_ProgressionConfirmationRequireds"
        ' InitialiseViewModel is called last, so ItemTypeDsc and, outside design mode, the
        ' collection link and Attached flag are already set when it runs.
        InitialiseViewModel()
    End Sub 'New - POPULATED
#End Region

#Region "Base Class Properites and functions"
    ''' <summary>
    ''' Delegates up through the parent collection rather than storing a root. It yields Nothing
    ''' whenever no collection was assigned, which includes every instance built in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property 'RootViewModel
#End Region

#Region " Properties "

    ''' <summary>
    ''' Shadows the base member to give a typed view of ParentListCollection. CType turns a Nothing
    ''' link into Nothing, but throws InvalidCastException if the base holds a collection of another
    ''' type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As Teacher_ProgressionConfirmationRequiredViewModelCollection
        Get
            Return CType(ParentListCollection, Teacher_ProgressionConfirmationRequiredViewModelCollection)
        End Get
    End Property 'ParentCollection

    ''' <summary>
    ''' Shadows the base member with the row model type. Setting it replaces ItemModelBase, so every
    ''' value property below then reads and writes the new model. When the base holds Nothing,
    ''' getters fall back to their Nothing results and setters do nothing.
    ''' </summary>
    Public Shadows Property ItemModel() As Teacher_ProgressionConfirmationRequiredModel
        Get
            Return CType(ItemModelBase, Teacher_ProgressionConfirmationRequiredModel)
        End Get
        Set(ByVal value As Teacher_ProgressionConfirmationRequiredModel)
            ItemModelBase = value
        End Set
    End Property ' ItemModel

    ''' <summary>
    ''' The attribute carries a table name, a column name and a MaxLength of 100 for editor use. The
    ''' setter itself does not check length, so longer text reaches the model unchanged.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            ' Design mode is checked before the model, so designers see a fixed placeholder even
            ' when a model is present.
            If IsDesignMode Then
                Return "(ActivityDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            End If
            ' Reached only when no model is attached, so a missing model and a model holding
            ' Nothing look the same to callers.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so this setter cannot clear the field to Nothing;
            ' assigning an empty string is the way to blank it.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified
                ' receives what the field held before the assignment.
                Dim CurrentValue As String = ItemModel.ActivityDsc
                ' ChangePropertyValue receives the model property, the new value and the property
                ' name. PropertyChanged for ActivityDsc is raised only when it returns True.
                If (ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc")) Then RaisePropertyChanged("ActivityDsc")
                ' The modified flags below are set whether or not ChangePropertyValue reported a
                ' change. For example, assigning the same text again still marks the model, the
                ' item and an attached collection as modified.
                ItemModel.MarkAsModified()
                ' Detached items skip this, so their edits are never reflected in the collection's
                ' Modified flag.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Passes the name, the captured old value and True, which gives listeners both
                ' sides of the edit after the model already holds the new value.
                PropertyModified("ActivityDsc", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label when it returns True. Otherwise the language string
            ' keyed by the property name is used, with the English text as the default.
            If UserGetLabelDsc("ActivityDsc", label) = False Then label = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return label
        End Get
    End Property ' ActivityDsc_Label

    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Dim Visible As Boolean
                ' The user-code answer wins outright for Hide and Show. The built-in rule below
                ' runs only for Notspecified, and any other enum value hides the field.
                Select Case UserCodeCheckVisibility("ActivityDsc")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' In VB, Nothing compares equal to an empty string, so in Create mode
                            ' the field is hidden both when the text is empty and when no model is
                            ' attached. For example, a new row with ActivityDsc "Piano" shows it,
                            ' while one with Nothing hides it.
                            If ActivityDsc = "" Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    ' Covers any CheckVisibilityEnum value other than the three handled above, and
                    ' resolves it to hidden.
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' ActivityDsc_Visible

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("ActivityDsc")
            ' Because Nothing also equals an empty string here, a user tooltip source returning
            ' Nothing falls back to the language key built as the property name plus _ToolTip.
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            End If
            Return ToolTip
        End Get
    End Property 'ActivityDsc_ToolTip

    ''' <summary>
    ''' Unlike the string fields, the attribute gives no MaxLength because the value is a Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityID")>
    Public Property ActivityID() As Guid
        Get
            If IsDesignMode Then
                ' Design mode returns a fixed parsed GUID, so bindings get a well-formed Guid
                ' without a model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityID
            End If
            ' Nothing converts to the default Guid here, so callers cannot tell a missing model
            ' from a default ID.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' Guid is a structure, so there is no Nothing check on value. Any assignment proceeds
            ' once a model exists.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid = ItemModel.ActivityID
                If (ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID")) Then RaisePropertyChanged("ActivityID")
                    ' Despite the indentation, this line and the three after it are outside the
                    ' single-line If above, so they run on every assignment whether or not a
                    ' change was reported.
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("ActivityID", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityID_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityID", label) = False Then label = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            Return label
        End Get
    End Property ' ActivityID_Label

    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get
            Dim Visible As Boolean
                ' For Notspecified, both branches of the inner Select return True, so the ID is
                ' shown in every view mode. Only an explicit Hide or an unlisted enum value hides
                ' it.
                Select Case UserCodeCheckVisibility("ActivityID")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                        Case ViewModeEnum.Create
                            Visible = True
                        Case Else
                            Visible = True
                    End Select
                    Case Else
                        Visible = False
                End Select
            'base behaviour
            Return Visible

        End Get
    End Property ' ActivityID_Visible

    Public ReadOnly Property ActivityID_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("ActivityID")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
            End If
            Return ToolTip
        End Get
    End Property 'ActivityID_ToolTip

    ''' <summary>
    ''' MaxLength of 1 is metadata on the attribute only; the setter stores whatever non-Nothing
    ''' string it is given.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public Property ActivityPlanType() As String
        Get
            If IsDesignMode Then
                Return "(ActivityPlanType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanType
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Same guard as the other string setters: Nothing is dropped silently, and nothing
            ' happens without a model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.ActivityPlanType
                If (ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType")) Then RaisePropertyChanged("ActivityPlanType")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityPlanType", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityPlanType", label) = False Then label = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            Return label
        End Get
    End Property ' ActivityPlanType_Label

    Public ReadOnly Property ActivityPlanType_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("ActivityPlanType")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' Empty or Nothing hides the field in Create mode. For example, a plan
                            ' type of "M" keeps it visible, while an unset plan type hides it.
                            If ActivityPlanType = "" Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' ActivityPlanType_Visible

    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanType")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("ActivityPlanType_ToolTip", "Enter Activity Plan Type")
            End If
            Return ToolTip
        End Get
    End Property 'ActivityPlanType_ToolTip

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            If IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored and there is no length check against the attribute's 100, so
            ' over-long names reach the model unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.ContactName
                If (ChangePropertyValue(ItemModel.ContactName, value, "ContactName")) Then RaisePropertyChanged("ContactName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ContactName", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactName", label) = False Then label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return label
        End Get
    End Property ' ContactName_Label

    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("ContactName")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' As with the other strings, a Nothing ContactName compares equal to
                            ' an empty one, so a new row without a contact hides this field.
                            If ContactName = "" Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' ContactName_Visible

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("ContactName")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If
            Return ToolTip
        End Get
    End Property 'ContactName_ToolTip

    ''' <summary>
    ''' Integer field, so there is no Nothing guard in the setter, and a missing model reads as
    ''' zero.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public Property Duration() As Integer
        Get
            If IsDesignMode Then
                ' The design-time placeholder is 1 rather than 0, so in the designer the
                ' Create-mode rule in Duration_Visible keeps the field visible.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            End If
            ' Returning Nothing from an Integer getter yields 0, so a missing model reads the same
            ' as a zero duration.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer = ItemModel.Duration
                ' The old value is captured first. As with ActivityID, the four lines after the If
                ' run on every assignment despite their indentation.
                If (ChangePropertyValue(ItemModel.Duration, value, "Duration")) Then RaisePropertyChanged("Duration")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Duration", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Duration", label) = False Then label = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return label
        End Get
    End Property ' Duration_Label

    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("Duration")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' Zero stands for unset in Create mode. For example, Duration 0 hides
                            ' the field on a new row, while 45 shows it; outside Create mode it is
                            ' always shown for Notspecified.
                            If Duration = 0 Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' Duration_Visible

    Public ReadOnly Property Duration_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("Duration")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return ToolTip
        End Get
    End Property 'Duration_ToolTip

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Same pattern as ContactName: Nothing is ignored, and the modified flags are raised
            ' even when the text is unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.FirstName
                If (ChangePropertyValue(ItemModel.FirstName, value, "FirstName")) Then RaisePropertyChanged("FirstName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FirstName", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("FirstName", label) = False Then label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return label
        End Get
    End Property ' FirstName_Label

    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("FirstName")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' Create mode hides an empty or Nothing first name, so the field
                            ' appears only once the model holds text.
                            If FirstName = "" Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' FirstName_Visible

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return ToolTip
        End Get
    End Property 'FirstName_ToolTip

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' MaxLength 30 on the attribute is not enforced here; the model receives any
            ' non-Nothing string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.LastName
                If (ChangePropertyValue(ItemModel.LastName, value, "LastName")) Then RaisePropertyChanged("LastName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LastName", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LastName", label) = False Then label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return label
        End Get
    End Property ' LastName_Label

    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("LastName")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' Hidden in Create mode while empty or Nothing, and shown in every
                            ' other view mode when user code does not decide.
                            If LastName = "" Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' LastName_Visible

    Public ReadOnly Property LastName_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return ToolTip
        End Get
    End Property 'LastName_ToolTip

    ''' <summary>
    ''' The attribute gives an empty table name, unlike the other fields, and passes only the column
    ''' name.
    ''' </summary>
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear() As Integer
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolYear
            End If
            ' Nothing converts to 0 for Integer, so no model reads as school year 0.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer = ItemModel.PupilSchoolYear
                ' There is no range check, so any Integer, including negatives, is passed to
                ' ChangePropertyValue and the model.
                If (ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear")) Then RaisePropertyChanged("PupilSchoolYear")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("PupilSchoolYear", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilSchoolYear", label) = False Then label = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Return label
        End Get
    End Property ' PupilSchoolYear_Label

    Public ReadOnly Property PupilSchoolYear_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("PupilSchoolYear")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' Year 0 hides the field in Create mode. For example, PupilSchoolYear
                            ' 7 shows it, while a new row left at 0 hides it.
                            If PupilSchoolYear = 0 Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' PupilSchoolYear_Visible

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("PupilSchoolYear")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "Enter Pupil School Year")
            End If
            Return ToolTip
        End Get
    End Property 'PupilSchoolYear_ToolTip

    ''' <summary>
    ''' Like PupilSchoolYear, the attribute has an empty table name and only a column name.
    ''' </summary>
    <VSEditor("", "SchoolYearTo")>
    Public Property SchoolYearTo() As Integer
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SchoolYearTo
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer = ItemModel.SchoolYearTo
                ' The old value is read first. The flag-setting lines after the If run on every
                ' assignment, whatever ChangePropertyValue returns.
                If (ChangePropertyValue(ItemModel.SchoolYearTo, value, "SchoolYearTo")) Then RaisePropertyChanged("SchoolYearTo")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("SchoolYearTo", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYearTo_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("SchoolYearTo", label) = False Then label = XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            Return label
        End Get
    End Property ' SchoolYearTo_Label

    Public ReadOnly Property SchoolYearTo_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("SchoolYearTo")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        If ViewMode = ViewModeEnum.Create Then
                            ' Create mode treats 0 as unset and hides the field; any non-zero
                            ' value, negative ones included, shows it.
                            If SchoolYearTo = 0 Then
                                Visible = False
                            Else
                                Visible = True
                            End If
                        Else
                            Visible = True
                        End If
                    Case Else
                        Visible = False
                End Select
            'base behaviour
                Return Visible
        End Get
    End Property ' SchoolYearTo_Visible

    Public ReadOnly Property SchoolYearTo_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("SchoolYearTo")
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("SchoolYearTo_ToolTip", "Enter School Year To")
            End If
            Return ToolTip
        End Get
    End Property 'SchoolYearTo_ToolTip

    ''' <summary>
    ''' Byte field, limited by its type to values from 0 to 255. The design-time placeholder is 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Byte
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            End If
            ' Nothing converts to 0 for Byte, so a missing model reads as category 0.
            Return Nothing
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Byte = ItemModel.ServiceTypeCategory
                ' Unlike the Integer and Guid setters, the flag lines here are indented to match
                ' the code, but they still run after the If whether or not a change was reported.
                If (ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory")) Then RaisePropertyChanged("ServiceTypeCategory")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ServiceTypeCategory", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", label) = False Then label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return label
        End Get
    End Property ' ServiceTypeCategory_Label

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Dim Visible As Boolean
                Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                    Case CheckVisibilityEnum.Hide
                        Visible = False
                    Case CheckVisibilityEnum.Show
                        Visible = True
                    Case CheckVisibilityEnum.Notspecified
                        ' Both inner branches return True, so for Notspecified the category is
                        ' shown in every view mode, even when it is 0 on a new row.
                        Select Case ViewMode
                        Case ViewModeEnum.Create
                            Visible = True
                        Case Else
                            Visible = True
                    End Select
                    Case Else
                        Visible = False
                End Select
            'base behaviour
            Return Visible

        End Get
    End Property ' ServiceTypeCategory_Visible

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            'First get the User Define tooltip if any
            Dim ToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
            ' Falls back to the language key ServiceTypeCategory_ToolTip when the user tooltip is
            ' empty or Nothing.
            If ToolTip = "" Then 'No user defined label so get based on development logic
                ToolTip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return ToolTip
        End Get
    End Property 'ServiceTypeCategory_ToolTip

#End Region

End Class 'Teacher_ProgressionConfirmationRequiredViewModel
