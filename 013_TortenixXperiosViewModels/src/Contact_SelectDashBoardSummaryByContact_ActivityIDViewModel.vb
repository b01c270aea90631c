' Presents one row of a contact activity summary to bound views by wrapping a
' Contact_SelectDashBoardSummaryByContact_ActivityIDModel held in the inherited ItemModelBase, and
' links back to the collection that created it. Each data field follows one pattern. Its getter
' returns a placeholder in design mode and Nothing when no model is attached. Its setter writes
' through ChangePropertyValue and raises PropertyChanged only on a change. Its _Label, _Visible
' and _ToolTip companions consult user overrides first, then fall back to XperiosLanguage or
' built-in rules that depend on ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
''' <summary>
''' ParentListCollection, ItemModelBase, Attached, ViewMode and the user-override hooks are not
''' declared here, so they come from the ListItemBaseViewModel chain that every property below
''' relies on.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_ActivityIDViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Initialises a new multiton instance of the viewmodel.
    ''' </summary>
    ''' <param name="ParentCollection">Reference to the Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelcollection that manages this viewmodel.</param>
    Public Sub New(ParentCollection As Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection, Attach As Boolean)

        ' In design mode the parent link is skipped, so this constructor neither sets
        ' ParentListCollection nor adds the instance to any VmList; the placeholder getters below
        ' let a designer render without a collection.
        If Bootstrapper.IsDesignMode = False Then
            ' Called at runtime
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach      ' Whether the viewmodel has been registered on the parent
            ' Registration is optional: with Attach False the instance still points at its parent
            ' but does not appear in the parent's VmList, and Attached records which case applies.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set in both runtime and design mode.
        Me.ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_ActivityIDs"

        ' InitialiseViewModel runs last, so the parent link, the attachment flag and ItemTypeDsc
        ' are already in place when it is called.
        InitialiseViewModel()

    End Sub

#Region "Multiton Bits - Links to Collection"


    ''' <summary>Reference to the  collection object that maintains this model.</summary>
    Public Shadows ReadOnly Property ParentCollection() As Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection
        Get
            ' DirectCast narrows the untyped base link: a Nothing link gives Nothing, which
            ' ParentUpdateableViewModel and ParentContainerViewModel check for, while a link of
            ' another type throws InvalidCastException.
            Return DirectCast(ParentListCollection, Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection)
        End Get
    End Property

#End Region

#Region "Strongly Typed ItemModel"

    ''' <summary>Strongly typed reference to Data Model acting as ItemModelBase</summary>
    Public Shadows Property ItemModel() As Contact_SelectDashBoardSummaryByContact_ActivityIDModel
        Get
            ' Shadows the base member so callers get the concrete model type; reading throws
            ' InvalidCastException if ItemModelBase holds a different model class and yields
            ' Nothing when no model is set, which every field getter treats as having no data.
            Return DirectCast(ItemModelBase, Contact_SelectDashBoardSummaryByContact_ActivityIDModel)
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_ActivityIDModel)
            ' Writes go straight into ItemModelBase, so the base class and this typed view always
            ' share one model reference.
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Contact_SelectDashBoardSummaryByContact_ActivityIDVMBase"

    ''' <summary>
    ''' ActivityDsc shows the pattern used by every string field: a literal placeholder in design
    ''' mode, the model field at runtime, and Nothing when no model is attached.
    ''' </summary>
    <VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                ' The model check keeps a viewmodel without data from throwing a
                ' NullReferenceException when a binding reads it before ItemModel is assigned.
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' String setters ignore Nothing: assigning Nothing leaves the model unchanged and
            ' raises no event, so the text can be set to an empty string but not to Nothing
            ' through this property. The Guid, date, number and byte setters below have no such
            ' guard.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PreviousValue As String = ItemModel.ActivityDsc
                    Dim Changed As Boolean = ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") ' This should raise the PropertyChanged event for the property if any property value has changed.
                    ' PropertyChanged is raised only when ChangePropertyValue returns True, so
                    ' writing the same text twice notifies bindings once.
                    If Changed Then
                        RaisePropertyChanged("ActivityDsc")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label() As String
        Get

            Dim res As String = ""
            ' The label comes from UserGetLabelDsc when that returns True; otherwise
            ' XperiosLanguage.GetLanguageString is asked for the property-name key with a spaced
            ' display text as its second argument. Every _Label property uses this same two-step
            ' lookup.
            If UserGetLabelDsc("ActivityDsc", res) = False Then
                res = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get

            ' Visibility is decided in order. An explicit Hidden or Visible from
            ' UserCodeCheckVisibility wins outright, DefaultVisibility defers to ViewMode, and any
            ' other result falls through to the final Return False.
            Select Case Me.UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            ' VB string equality treats Nothing as equal to "", so in
                            ' UpdateSingleRecord mode the field hides when the description is
                            ' Nothing (including when no model is attached) as well as when it is
                            ' empty; every other view mode shows it.
                            If Me.ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the cases
            ' above match.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get

            ' A non-empty user-defined tooltip is used as is; for this field the fallback is an
            ' empty string, unlike PupilSchoolYear and ServiceTypeCategory, which fall back to a
            ' language lookup.
            Dim tt As String = Me.UserDefinedToolTip("ActivityDsc")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "ActivityID")>
    Public Property ActivityID() As Guid
        Get
            ' ActivityID is a non-nullable Guid, so design mode returns a fixed parsed
            ' placeholder, and a missing model makes Return Nothing convert to the Guid default
            ' value rather than a null.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then

                    Return ItemModel.ActivityID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Unlike the string setters, this accepts any Guid; the write is skipped only when no
            ' model is attached.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Guid = ItemModel.ActivityID
                Dim Changed As Boolean = ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") ' This should raise the PropertyChanged event for the property if any property value has changed.
                If Changed Then
                    RaisePropertyChanged("ActivityID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityID_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("ActivityID", res) = False Then
                res = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' For ActivityID the default rule ignores ViewMode: Case Else is the only branch,
                ' so the field stays visible in UpdateSingleRecord mode too.
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityID_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("ActivityID")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    Public ReadOnly Property ActivityPlanEndDate_Formatted() As String
        Get

            Dim res As String = ""
            ' A user-supplied formatted value takes precedence. Otherwise a null end date leaves
            ' an empty string, and a set date becomes a two-digit day, the culture's abbreviated
            ' month name and a two-digit year, joined by hyphens.
            If UserGetFormattedValue("ActivityPlanEndDate", res) = False Then
                If Me.ActivityPlanEndDate IsNot Nothing Then
                    ' Passing CurrentUICulture makes the month abbreviation follow the user's
                    ' interface language rather than the thread's formatting culture.
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlanEndDate)
                End If
            End If
            Return res

        End Get
    End Property

    <VSEditor("", "ActivityPlanEndDate")>
    Public Property ActivityPlanEndDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' The HasValue test returns the model's date only when one is stored; a null
                    ' model date and a missing model both yield Nothing.
                    If ItemModel.ActivityPlanEndDate.HasValue Then
                        Return ItemModel.ActivityPlanEndDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Date? = ItemModel.ActivityPlanEndDate
                ' Here Nothing is passed on to ChangePropertyValue rather than ignored, unlike the
                ' string setters.
                Dim Changed As Boolean = ChangePropertyValue(ItemModel.ActivityPlanEndDate, value, "ActivityPlanEndDate") ' This should raise the PropertyChanged event for the property if any property value has changed.
                If Changed Then
                    RaisePropertyChanged("ActivityPlanEndDate")
                    ' The _Formatted text is derived from this date, so it is notified too;
                    ' without this second event a bound formatted label would keep showing the old
                    ' date.
                    RaisePropertyChanged("ActivityPlanEndDate_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanEndDate_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("ActivityPlanEndDate", res) = False Then
                res = XperiosLanguage.GetLanguageString("ActivityPlanEndDate", "Activity Plan End Date")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property ActivityPlanEndDate_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlanEndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            ' Is Nothing on the nullable date hides the field in
                            ' UpdateSingleRecord mode when no end date is stored or no model is
                            ' attached.
                            If Me.ActivityPlanEndDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanEndDate_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("ActivityPlanEndDate")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID() As Guid?
        Get
            ' Design mode returns the same kind of fixed parsed Guid placeholder as ActivityID,
            ' but at runtime the nullable type lets a missing contact come back as Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If ItemModel.ContactID.HasValue Then
                        Return ItemModel.ContactID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Guid? = ItemModel.ContactID
                Dim Changed As Boolean = ChangePropertyValue(ItemModel.ContactID, value, "ContactID") ' This should raise the PropertyChanged event for the property if any property value has changed.
                If Changed Then
                    RaisePropertyChanged("ContactID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("ContactID", res) = False Then
                res = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property ContactID_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            ' Because ContactID is nullable, Is Nothing detects an unset contact
                            ' and hides the field in UpdateSingleRecord mode.
                            If Me.ContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("ContactID")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.ContactName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' As with ActivityDsc, an assignment of Nothing is ignored.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PreviousValue As String = ItemModel.ContactName
                    Dim Changed As Boolean = ChangePropertyValue(ItemModel.ContactName, value, "ContactName") ' This should raise the PropertyChanged event for the property if any property value has changed.
                    If Changed Then
                        RaisePropertyChanged("ContactName")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("ContactName", res) = False Then
                res = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property ContactName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            ' This uses the same Nothing-or-empty test as ActivityDsc, so a
                            ' missing name hides the field only in UpdateSingleRecord mode.
                            If Me.ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("ContactName")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Only non-Nothing names reach ChangePropertyValue, matching the other string setters.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PreviousValue As String = ItemModel.FirstName
                    Dim Changed As Boolean = ChangePropertyValue(ItemModel.FirstName, value, "FirstName") ' This should raise the PropertyChanged event for the property if any property value has changed.
                    If Changed Then
                        RaisePropertyChanged("FirstName")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("FirstName", res) = False Then
                res = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property FirstName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            If Me.FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("FirstName")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear() As Integer?
        Get
            ' Design mode returns 1 as a placeholder.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' At runtime a null school year stays Nothing rather than becoming 0.
                    If ItemModel.PupilSchoolYear.HasValue Then
                        Return ItemModel.PupilSchoolYear
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer?)
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Integer? = ItemModel.PupilSchoolYear
                Dim Changed As Boolean = ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear") ' This should raise the PropertyChanged event for the property if any property value has changed.
                If Changed Then
                    RaisePropertyChanged("PupilSchoolYear")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("PupilSchoolYear", res) = False Then
                res = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property PupilSchoolYear_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            ' PupilSchoolYear is nullable, so comparing it with 0 gives Nothing
                            ' when no year is stored, and If treats that as False, so the Else
                            ' branch shows the field. In UpdateSingleRecord mode only a stored 0
                            ' hides it: a stored 0 returns False, while a stored 7 or a null year
                            ' returns True.
                            If Me.PupilSchoolYear = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("PupilSchoolYear")
            If tt = "" Then
                ' With no user tooltip, the PupilSchoolYear_ToolTip language key is looked up with
                ' an empty second argument, so the result depends on what XperiosLanguage holds
                ' for that key.
                tt = XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "")
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "SchoolYearTo")>
    Public Property SchoolYearTo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.SchoolYearTo
                Else
                    ' SchoolYearTo is a plain Integer, so with no model Return Nothing yields 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Integer = ItemModel.SchoolYearTo
                Dim Changed As Boolean = ChangePropertyValue(ItemModel.SchoolYearTo, value, "SchoolYearTo") ' This should raise the PropertyChanged event for the property if any property value has changed.
                If Changed Then
                    RaisePropertyChanged("SchoolYearTo")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYearTo_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("SchoolYearTo", res) = False Then
                res = XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property SchoolYearTo_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SchoolYearTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.UpdateSingleRecord
                            ' Because the value is not nullable, 0 covers both a stored 0 and a
                            ' missing model, and the field hides in UpdateSingleRecord mode in
                            ' either case.
                            If Me.SchoolYearTo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SchoolYearTo_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("SchoolYearTo")
            If tt = "" Then
                tt = ""
            End If
            Return tt

        End Get
    End Property

    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeCategory
                Else
                    ' ServiceTypeCategory is a Byte, so the no-model case returns 0, and the type
                    ' limits values to 0 through 255.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Byte = ItemModel.ServiceTypeCategory
                Dim Changed As Boolean = ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") ' This should raise the PropertyChanged event for the property if any property value has changed.
                If Changed Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get

            Dim res As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", res) = False Then
                res = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return res

        End Get
    End Property


    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    ' As with ActivityID, the default rule shows the category in every view mode,
                    ' even when it is 0.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get

            Dim tt As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            If tt = "" Then
                ' Falls back to the ServiceTypeCategory_ToolTip language key when no user tooltip
                ' is defined.
                tt = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "")
            End If
            Return tt

        End Get
    End Property

#End Region

#Region "Standard Properties"

    ''' <summary>Reference to a top-level Updatable Container viewmodel that this viewmodel eventually resolves to.</summary>
    Public Overloads ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Resolves through the parent collection rather than storing a reference, so the
            ' result follows whatever the collection reports at the time of the call, and it is
            ' Nothing when there is no parent collection.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Uses the same delegation as ParentUpdateableViewModel, returning the container
            ' viewmodel that the parent collection reports, or Nothing without a parent.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region


End Class
