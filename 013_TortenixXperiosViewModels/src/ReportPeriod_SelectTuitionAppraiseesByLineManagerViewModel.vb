' Wraps one appraisee row model so that a bound view can read and edit its fields, and tracks
' edits at the row and list levels. Each field gets a value property plus label, visibility and
' tooltip properties, and these draw on user overrides from the base class before falling back to
' defaults. A setter writes through ItemModel, raises PropertyChanged only when
' ChangePropertyValue reports a change, then flags the model, the row and, if the row is attached,
' the parent collection as modified. The constructor links the row to its collection and, when
' asked, adds it to the collection's VmList. In design mode the getters return fixed literals and
' the parent link is skipped.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of a ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection. Field values
''' live in the ItemModel, not in this class. Most members delegate to base-class helpers, such as
''' ChangePropertyValue, PropertyModified, UserGetLabelDsc, UserCodeCheckVisibility and
''' UserDefinedToolTip, keyed by the property name as a string. Renaming a property therefore also
''' means updating every string literal that names it.
''' </summary>
Public Class ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast fails with InvalidCastException if
    ''' the base holds a collection of another type. It yields Nothing when no parent was set, which
    ''' is the case for every instance built in design mode.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base ItemModelBase. Every value getter and setter below depends on it
    ''' and does nothing, or returns Nothing, while it is unset. The setter only stores the model.
    ''' It raises no change notification for the field properties.
    ''' </summary>
    Public Overloads Property ItemModel As ReportPeriod_SelectTuitionAppraiseesByLineManagerModel
        Get
            Return CType(MyBase.ItemModelBase, ReportPeriod_SelectTuitionAppraiseesByLineManagerModel)
        End Get
        Set(value As ReportPeriod_SelectTuitionAppraiseesByLineManagerModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    '**** Model Property Access Properties
    <VSEditor("tblActivityPlan", "ActivityPlan")>
    Public Property ActivityPlan() As System.Guid
        Get
            ' The design-mode check comes before the model check, so a designer sees a fixed GUID
            ' parsed from a literal even when a model is assigned.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ActivityPlan
            Else
                ' Nothing in a Guid-returning property converts to the default Guid value, so
                ' callers never receive a null reference here.
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            ' Guid is a value type, so unlike the string setters there is no Nothing guard. The
            ' only precondition is that ItemModel is assigned; without it, the assignment is
            ' silently dropped.
            If (Me.ItemModel IsNot Nothing) Then
                With Me.ItemModel
                    ' The previous value is captured before ChangePropertyValue runs, so that
                    ' PropertyModified receives the value as it was before this assignment.
                    Dim OldValue As System.Guid
                    OldValue = .ActivityPlan
                    ' PropertyChanged is raised only when ChangePropertyValue returns True. The
                    ' modified flags below are still set when it returns False, so assigning the
                    ' current value again still marks the row and model as modified.
                    If ChangePropertyValue(Of System.Guid)(.ActivityPlan, Value, "ActivityPlan") Then
                        MyBase.RaisePropertyChanged("ActivityPlan")
                    End If
                    ' The model is cast to BaseModel to reach MarkAsModified. This marks the model
                    ' as well as the view-model row, so that both layers record the edit.
                    CType(Me.ItemModel, BaseModel).MarkAsModified()
                    ' Only attached rows push the modified flag up to the collection. A detached
                    ' row records its own change and leaves the list's state untouched.
                    If (Me.Attached = True) Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    ' PropertyModified is called last, after all flags are set, with the property
                    ' name, the old value and True.
                    PropertyModified(Of System.Guid)("ActivityPlan", OldValue, True)
                End With
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is consulted first with RV passed in. Only when it returns False does the
    ''' language lookup run, keyed by the property name with the text "Activity Plan". Otherwise RV
    ''' is returned as it stands after that call.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("ActivityPlan", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two stages. An explicit Invisible or Visible from
    ''' UserCodeCheckVisibility wins outright, and only Default falls through to the view-mode
    ''' rules.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default, every view mode returns True, whether listed or handled by
                    ' Case Else. ActivityPlan is therefore visible by default in any mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query,
                             TortenixCoreEnums.ViewModeEnum.Update,
                             TortenixCoreEnums.ViewModeEnum.Add,
                             TortenixCoreEnums.ViewModeEnum.Load
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty user-defined tooltip is returned as is. An empty result is replaced by the fixed
    ''' text "Enter ActivityPlan".
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ActivityPlan")
            If S = "" Then
                S = "Enter ActivityPlan"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute records the table "tblActivityPlan", the name "ActivityPlanDsc" and
    ''' MaxLength 100. The setter below does not check the length itself.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityPlanDsc Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' Assigning Nothing is ignored entirely: the model keeps its value, no event is raised
            ' and no modified flag is set. An empty string, by contrast, is written through like
            ' any other value.
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .ActivityPlanDsc
                        If ChangePropertyValue(Of String)(.ActivityPlanDsc, Value, "ActivityPlanDsc") Then
                            MyBase.RaisePropertyChanged("ActivityPlanDsc")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("ActivityPlanDsc", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In Query mode an empty description hides the field, while every other mode
                    ' shows it. For example, a row whose ActivityPlanDsc is "" shows nothing in
                    ' Query mode but an empty box in Update mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            ' VB string equality treats Nothing as equal to "". A getter that
                            ' returns Nothing, because no ItemModel is assigned, therefore also
                            ' hides the field in Query mode.
                            If ActivityPlanDsc = "" Then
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

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ActivityPlanDsc")
            If S = "" Then
                S = "Enter ActivityPlanDsc"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the table "tblContact" and MaxLength 100. The getter, setter and
    ''' visibility rules follow the same pattern as ActivityPlanDsc, including the Nothing guard and
    ''' hiding in Query mode when the value is empty.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .ContactName
                        If ChangePropertyValue(Of String)(.ContactName, Value, "ContactName") Then
                            MyBase.RaisePropertyChanged("ContactName")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("ContactName", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback label text "Contact Name" is used only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("ContactName", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            ' Hides ContactName in Query mode when it is empty or Nothing, so
                            ' empty contact cells do not take space in query results.
                            If ContactName = "" Then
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

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ContactName")
            If S = "" Then
                S = "Enter ContactName"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other VSEditor attributes, this one passes an empty table name, with MaxLength
    ''' 30. The setter does not enforce the length.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing value is dropped here as well. Clearing the field requires assigning ""
            ' rather than Nothing.
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .FirstName
                        If ChangePropertyValue(Of String)(.FirstName, Value, "FirstName") Then
                            MyBase.RaisePropertyChanged("FirstName")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("FirstName", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("FirstName", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            ' Same Query-mode rule as the other string fields. A row with
                            ' FirstName "" or Nothing hides the field in Query mode and shows it
                            ' in all other modes.
                            If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("FirstName")
            If S = "" Then
                S = "Enter FirstName"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' LastName mirrors FirstName: an empty table name in the attribute, MaxLength 30, a Nothing
    ''' guard in the setter and hiding in Query mode when empty.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .LastName
                        If ChangePropertyValue(Of String)(.LastName, Value, "LastName") Then
                            MyBase.RaisePropertyChanged("LastName")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("LastName", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc takes precedence, and the language lookup with "Last Name" is only the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property LastName_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("LastName", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("LastName")
            If S = "" Then
                S = "Enter LastName"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives MaxLength 1, and nothing in this class enforces it. A longer string
    ''' passed to the setter is forwarded to ChangePropertyValue unchanged.
    ''' </summary>
    <VSEditor("", "ReportStatus", MaxLength:=1)>
    Public Property ReportStatus() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ReportStatus Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ReportStatus
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' As with the other string setters, Nothing is ignored while "" is accepted. Assigning
            ' "" writes the value and sets every modified flag.
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .ReportStatus
                        If ChangePropertyValue(Of String)(.ReportStatus, Value, "ReportStatus") Then
                            MyBase.RaisePropertyChanged("ReportStatus")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("ReportStatus", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ReportStatus_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("ReportStatus", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property ReportStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            ' Example: in Query mode, a ReportStatus of "" gives False and a
                            ' ReportStatus of "A" gives True. Outside Query mode the result is
                            ' True in both cases, unless the user code returns Invisible.
                            If ReportStatus = "" Then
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

    Public ReadOnly Property ReportStatus_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ReportStatus")
            If S = "" Then
                S = "Enter ReportStatus"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' In design mode the getter returns the same literal text as FirstName, "(FirstName Value)",
    ''' so a designer cannot tell the two fields apart by their sample values.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.TeacherFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .TeacherFirstName
                        ' Change detection, the notification and PropertyModified use the name
                        ' "TeacherFirstName", even though its tooltip lookup below uses a
                        ' different key.
                        If ChangePropertyValue(Of String)(.TeacherFirstName, Value, "TeacherFirstName") Then
                            MyBase.RaisePropertyChanged("TeacherFirstName")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("TeacherFirstName", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TeacherFirstName", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            If TeacherFirstName = "" Then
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

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            ' The tooltip is looked up under the key "FirstName", so any user-defined tooltip for
            ' FirstName also appears on TeacherFirstName. The fallback text is "Enter FirstName".
            Dim S As String = UserDefinedToolTip("FirstName")
            If S = "" Then
                S = "Enter FirstName"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the table "tblContact" and the name "TeacherID", with no MaxLength. The
    ''' Guid getter and setter follow the same pattern as ActivityPlan.
    ''' </summary>
    <VSEditor("tblContact", "TeacherID")>
    Public Property TeacherID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.TeacherID
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            ' There is no Nothing guard because Guid cannot be null. Only an unassigned ItemModel
            ' stops the write.
            If (Me.ItemModel IsNot Nothing) Then
                With Me.ItemModel
                    Dim OldValue As System.Guid
                    OldValue = .TeacherID
                    If ChangePropertyValue(Of System.Guid)(.TeacherID, Value, "TeacherID") Then
                        MyBase.RaisePropertyChanged("TeacherID")
                    End If
                    CType(Me.ItemModel, BaseModel).MarkAsModified()
                    If (Me.Attached = True) Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of System.Guid)("TeacherID", OldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TeacherID", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        ' The listed modes and Case Else both return True, so under Default
                        ' visibility TeacherID is shown in every view mode.
                        Case TortenixCoreEnums.ViewModeEnum.Query,
                             TortenixCoreEnums.ViewModeEnum.Update,
                             TortenixCoreEnums.ViewModeEnum.Add,
                             TortenixCoreEnums.ViewModeEnum.Load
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
            ' This tooltip reads the "ContactID" key, which VenueID_ToolTip also uses. One
            ' user-defined tooltip therefore covers both fields, with the fallback "Enter
            ' ContactID".
            Dim S As String = UserDefinedToolTip("ContactID")
            If S = "" Then
                S = "Enter ContactID"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' In design mode the getter returns "(LastName Value)", the same literal as LastName. The
    ''' attribute records "tblContact" and MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.TeacherLastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            If Value IsNot Nothing Then
                If (Me.ItemModel IsNot Nothing) Then
                    With Me.ItemModel
                        Dim OldValue As String
                        OldValue = .TeacherLastName
                        If ChangePropertyValue(Of String)(.TeacherLastName, Value, "TeacherLastName") Then
                            MyBase.RaisePropertyChanged("TeacherLastName")
                        End If
                        CType(Me.ItemModel, BaseModel).MarkAsModified()
                        If (Me.Attached = True) Then
                            Me.ParentCollection.Modified = True
                        End If
                        Me.Modified = True
                        PropertyModified(Of String)("TeacherLastName", OldValue, True)
                    End With
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherLastName_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TeacherLastName", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query
                            ' Hides TeacherLastName in Query mode when it is empty or Nothing, and
                            ' shows it otherwise.
                            If TeacherLastName = "" Then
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

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            ' The lookup key is "LastName", so TeacherLastName shows whatever tooltip the user
            ' defined for LastName.
            Dim S As String = UserDefinedToolTip("LastName")
            If S = "" Then
                S = "Enter LastName"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the table "tblTuitionApplicant". The setter follows the Guid pattern:
    ''' the old value is captured, ChangePropertyValue decides the notification, and the modified
    ''' flags are set unconditionally.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant() As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.TuitionApplicant
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            If (Me.ItemModel IsNot Nothing) Then
                With Me.ItemModel
                    Dim OldValue As System.Guid
                    OldValue = .TuitionApplicant
                    If ChangePropertyValue(Of System.Guid)(.TuitionApplicant, Value, "TuitionApplicant") Then
                        MyBase.RaisePropertyChanged("TuitionApplicant")
                    End If
                    CType(Me.ItemModel, BaseModel).MarkAsModified()
                    If (Me.Attached = True) Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of System.Guid)("TuitionApplicant", OldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("TuitionApplicant", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Returns True unless the user code says Invisible or returns a value outside the three
    ''' handled cases. Under Default the view mode does not change the result.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query,
                             TortenixCoreEnums.ViewModeEnum.Update,
                             TortenixCoreEnums.ViewModeEnum.Add,
                             TortenixCoreEnums.ViewModeEnum.Load
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip key matches the property name here, so the fallback is "Enter TuitionApplicant".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("TuitionApplicant")
            If S = "" Then
                S = "Enter TuitionApplicant"
            End If
            Return S
        End Get
    End Property
    ''' <summary>
    ''' The attribute records the table "tblContact" and the name "VenueID". The getter returns the
    ''' Guid default when no ItemModel is assigned.
    ''' </summary>
    <VSEditor("tblContact", "VenueID")>
    Public Property VenueID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.VenueID
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            If (Me.ItemModel IsNot Nothing) Then
                With Me.ItemModel
                    Dim OldValue As System.Guid
                    OldValue = .VenueID
                    If ChangePropertyValue(Of System.Guid)(.VenueID, Value, "VenueID") Then
                        MyBase.RaisePropertyChanged("VenueID")
                    End If
                    CType(Me.ItemModel, BaseModel).MarkAsModified()
                    ' The parent collection is marked as modified only for attached rows.
                    ' ParentCollection is dereferenced without a null check, so the row must have
                    ' a parent whenever Attached is True.
                    If (Me.Attached = True) Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of System.Guid)("VenueID", OldValue, True)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property VenueID_Label() As String
        Get
            Dim RV As String = ""
            If UserGetLabelDsc("VenueID", RV) = False Then
                RV = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return RV
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            ' Same two-stage rule: an explicit user setting first, then True for every view mode
            ' under Default.
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Query,
                             TortenixCoreEnums.ViewModeEnum.Update,
                             TortenixCoreEnums.ViewModeEnum.Add,
                             TortenixCoreEnums.ViewModeEnum.Load
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip As String
        Get
            ' Shares the "ContactID" tooltip key with TeacherID_ToolTip.
            Dim S As String = UserDefinedToolTip("ContactID")
            If S = "" Then
                S = "Enter ContactID"
            End If
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection, so the updateable owner is found through the list rather
    ''' than stored on the row. Without a parent, for example a row built in design mode, it returns
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Resolves the container the same way as ParentUpdateableViewModel, via the parent collection,
    ''' and returns Nothing when there is no parent.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' With Attach True the row adds itself to ParentCollection.VmList, so callers must not add it
    ''' to the list again. With Attach False it keeps a link to its parent but is not in the list
    ''' and does not push modified flags up to it.
    ''' </summary>
    Public Sub New(ParentCollection As ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection, Attach As Boolean)
        ' In design mode neither the parent link nor Attached is set here, so the collection
        ' passed in is left untouched and ParentCollection stays Nothing.
        If (Bootstrapper.IsDesignMode = False) Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If (Attach = True) Then
                ' ParentCollection is read back through the base property just assigned. Passing
                ' Nothing with Attach True therefore fails here with a NullReferenceException.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is assigned in both modes, before InitialiseViewModel and DefineMenuToolBar
        ' are called.
        Me.ItemTypeDsc = "ReportPeriod_SelectTuitionAppraiseesByLineManagers"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a throwaway row for designers. Because the constructor sees design mode, the new
    ''' collection is never linked and VmList is not changed, despite Attach being True.
    ''' </summary>
    Public Shared ReadOnly Property ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel_DesignMode() As ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel
        Get
            Dim ViewModel As New ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModel(New ReportPeriod_SelectTuitionAppraiseesByLineManagerViewModelCollection, True)
            Dim Model As New ReportPeriod_SelectTuitionAppraiseesByLineManagerModel
            ' The empty model is assigned through ItemModelBase so that ItemModel is not Nothing.
            ' In design mode, the value getters still return their literals without reading it.
            ViewModel.ItemModelBase = Model
            Return ViewModel
        End Get
    End Property

End Class
