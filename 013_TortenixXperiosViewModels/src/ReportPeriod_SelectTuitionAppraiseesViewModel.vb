' Presents one row of a report-period selection list as a bindable item whose properties read and
' write a ReportPeriod_SelectTuitionAppraiseesModel kept in the base class's ItemModelBase. Each
' of the nine fields follows the same pattern. Its value property returns placeholders in design
' mode. On set, it updates the model, raises change notification, and marks the model, the item
' and, when attached, the parent collection as modified. Each field also has _Label, _Visible and
' _ToolTip properties, which ask user overrides first and then fall back to defaults or language
' strings. The constructor links the item to its parent collection before InitialiseViewModel
' runs, and RefreshVisibility re-announces every _Visible property so bound views re-evaluate
' them.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class ReportPeriod_SelectTuitionAppraiseesViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' DirectCast throws InvalidCastException if ParentListCollection holds any other collection
    ''' type; a Nothing parent passes through as Nothing, which RootViewModel checks for before
    ''' using it.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ReportPeriod_SelectTuitionAppraiseesViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ReportPeriod_SelectTuitionAppraiseesViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides the base item-model member with a typed one; both read and write the same
    ''' ItemModelBase storage, so the getter's DirectCast fails only if a different model type was
    ''' placed there.
    ''' </summary>
    Public Overloads Property ItemModel() As ReportPeriod_SelectTuitionAppraiseesModel
        Get
            Return DirectCast(ItemModelBase, ReportPeriod_SelectTuitionAppraiseesModel)
        End Get
        Set(ByVal value As ReportPeriod_SelectTuitionAppraiseesModel)
            ItemModelBase = value
        End Set
    End Property

    '=====================================================================
    '== ACTIVITYPLAN        
    '=====================================================================
    <VSEditor("tblActivityPlan", "ActivityPlan")> _
    Public Property ActivityPlan() As Guid
        Get
            ' In design mode the getter never touches ItemModel and returns a fixed Guid, so a
            ' designer has a value to render without a live model.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Return Nothing on a Guid gives the structure's default value, not a null reference,
            ' because Guid is a value type.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlan
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Exit Property
            ' The previous value is captured before ChangePropertyValue runs, so PropertyModified
            ' below receives what the field held before this assignment.
            Dim oldValue As Guid = ItemModel.ActivityPlan
            ' Change notification for the value is raised only when ChangePropertyValue returns
            ' True, but the steps that follow run on every call, so assigning the same Guid again
            ' still marks the model, the item and, if attached, the collection as modified.
            If ChangePropertyValue(Of Guid)(ItemModel.ActivityPlan, value, "ActivityPlan") Then RaisePropertyChanged("ActivityPlan")
            ItemModel.MarkAsModified()
            ' Only attached items mark the parent collection modified; an item built with Attach
            ' False leaves the collection's Modified flag untouched.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid)("ActivityPlan", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActivityPlan_Label() As String
        Get
            Dim UserLabel As String = ""
            ' A user label wins whenever UserGetLabelDsc returns True, even if the string left in
            ' UserLabel is empty; only a False result falls through to the language lookup keyed
            ' by the bare property name.
            If UserGetLabelDsc("ActivityPlan", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Visible() As Boolean
        Get
            ' User code decides first: Hide and Show are final, and only Notspecified lets the
            ' view mode decide.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Under Notspecified this key field is shown in every view mode, Search
                    ' included, unlike the string fields below, which hide when empty during
                    ' Search.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        Return True
                    Else : Return True
                    End If
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, since each of those cases returns.
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ActivityPlan")
            ' VB's = treats Nothing and "" as equal, so a UserDefinedToolTip result of either
            ' falls back to the language string keyed "ActivityPlan_ToolTip", with "Enter Activity
            ' Plan" passed as the fallback text.
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== ACTIVITYPLANDSC        
    '=====================================================================
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> _
    Public Property ActivityPlanDsc() As String
        Get
            ' The design-mode placeholder is not empty, so unless user code hides the field,
            ' ActivityPlanDsc_Visible shows it in a designer even when the view mode is Search.
            If IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlanDsc
        End Get
        Set(ByVal value As String)
            ' Unlike the Guid setters, string setters ignore a Nothing value entirely: no
            ' notification, no modified flags, and the model keeps its old text. To clear the
            ' field, assign "" instead.
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ActivityPlanDsc
            If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then RaisePropertyChanged("ActivityPlanDsc")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("ActivityPlanDsc", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", UserLabel) = True Then Return UserLabel
            ' The default label text is the same "Activity Plan" used by ActivityPlan_Label and
            ' only the language key differs, so the two fields read differently only through a
            ' user label or a language entry for "ActivityPlanDsc".
            Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        ' In Search mode an empty description hides the field. Because VB's string
                        ' = treats Nothing as "", a missing ItemModel, for which the getter
                        ' returns Nothing, hides it too.
                        If Me.ActivityPlanDsc = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("ActivityPlanDsc_ToolTip", "Enter Activity Plan")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== CONTACTNAME        
    '=====================================================================
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public Property ContactName() As String
        Get
            If IsDesignMode Then
                Return "(ContactName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactName
        End Get
        Set(ByVal value As String)
            ' The editor attribute declares MaxLength 100, but this setter does not check length
            ' and passes any non-Nothing string straight to the model.
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ContactName
            If ChangePropertyValue(Of String)(ItemModel.ContactName, value, "ContactName") Then RaisePropertyChanged("ContactName")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("ContactName", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ContactName", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        ' Example under Notspecified: ViewMode Search with ContactName "Smith"
                        ' gives True, and ContactName "" gives False; any other ViewMode gives
                        ' True for both.
                        If Me.ContactName = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ContactName")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== FIRSTNAME        
    '=====================================================================
    <VSEditor("", "FirstName", MaxLength:=30)> _
    Public Property FirstName() As String
        Get
            ' FirstName and LastName carry an empty table name in their editor attributes, unlike
            ' ActivityPlan's "tblActivityPlan"; the getter and setter here do not read the
            ' attribute.
            If IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(ByVal value As String)
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.FirstName
            If ChangePropertyValue(Of String)(ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("FirstName", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("FirstName", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        ' Each Search-mode check reads the value through its own property getter,
                        ' so in design mode the placeholder text makes this check pass and the
                        ' field stays visible.
                        If Me.FirstName = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("FirstName")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== LASTNAME        
    '=====================================================================
    <VSEditor("", "LastName", MaxLength:=30)> _
    Public Property LastName() As String
        Get
            If IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            ' Returns whatever the model holds, including Nothing; comparing it with = gives ""
            ' semantics, but members such as Length on the result need a null check first.
            Return ItemModel.LastName
        End Get
        Set(ByVal value As String)
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.LastName
            If ChangePropertyValue(Of String)(ItemModel.LastName, value, "LastName") Then RaisePropertyChanged("LastName")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("LastName", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property LastName_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("LastName", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        If Me.LastName = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("LastName")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== REPORTSTATUS        
    '=====================================================================
    <VSEditor("", "ReportStatus", MaxLength:=1)> _
    Public Property ReportStatus() As String
        Get
            If IsDesignMode Then
                Return "(ReportStatus Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ReportStatus
        End Get
        Set(ByVal value As String)
            ' The editor attribute allows one character, yet this setter stores any non-Nothing
            ' string: for example, "AB" reaches the model unchanged and raises ReportStatus change
            ' if it differs from the old value.
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ReportStatus
            If ChangePropertyValue(Of String)(ItemModel.ReportStatus, value, "ReportStatus") Then RaisePropertyChanged("ReportStatus")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("ReportStatus", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ReportStatus_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ReportStatus", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
        End Get
    End Property
    Public ReadOnly Property ReportStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        ' Only a truly empty or Nothing status hides the field in Search; a single
                        ' space " " is not equal to "" and keeps it visible.
                        If Me.ReportStatus = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ReportStatus_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ReportStatus")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("ReportStatus_ToolTip", "Enter Report Status")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== SUBJECTDSC        
    '=====================================================================
    <VSEditor("", "SubjectDsc", MaxLength:=30)> _
    Public Property SubjectDsc() As String
        Get
            If IsDesignMode Then
                Return "(SubjectDsc Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SubjectDsc
        End Get
        Set(ByVal value As String)
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.SubjectDsc
            If ChangePropertyValue(Of String)(ItemModel.SubjectDsc, value, "SubjectDsc") Then RaisePropertyChanged("SubjectDsc")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("SubjectDsc", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SubjectDsc_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("SubjectDsc", UserLabel) = True Then Return UserLabel
            ' The default label reads "Subject" while the language key stays "SubjectDsc", so a
            ' translation is looked up by the property name, not by the displayed text.
            Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        If Me.SubjectDsc = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("SubjectDsc")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("SubjectDsc_ToolTip", "Enter Subject")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== TUITIONAPPLICANT        
    '=====================================================================
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")> _
    Public Property TuitionApplicant() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TuitionApplicant
        End Get
        Set(ByVal value As Guid)
            ' Guid setters have no Nothing guard because a Guid cannot be null; assigning Nothing
            ' in VB passes the default Guid, which goes through the full change-and-flag path.
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid = ItemModel.TuitionApplicant
            If ChangePropertyValue(Of Guid)(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then RaisePropertyChanged("TuitionApplicant")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid)("TuitionApplicant", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("TuitionApplicant", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Like ActivityPlan and VenueID, this key field is not hidden in Search when
                    ' unset; only the string fields apply the empty check.
                    If Me.ViewMode = ViewModeEnum.Search Then
                        Return True
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TuitionApplicant")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            Return UserToolTip
        End Get
    End Property

    '=====================================================================
    '== VENUEID        
    '=====================================================================
    <VSEditor("tblContact", "VenueID")> _
    Public Property VenueID() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VenueID
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid = ItemModel.VenueID
            If ChangePropertyValue(Of Guid)(ItemModel.VenueID, value, "VenueID") Then RaisePropertyChanged("VenueID")
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid)("VenueID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property VenueID_Label() As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("VenueID", UserLabel) = True Then Return UserLabel
            Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
        End Get
    End Property
    Public ReadOnly Property VenueID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Search Then
                        Return True
                    Else : Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property VenueID_ToolTip() As String
        Get
            ' The user tooltip is looked up under "VenueID", and the language fallback uses the
            ' "VenueID_ToolTip" key.
            Dim UserToolTip As String = UserDefinedToolTip("VenueID")
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
            Return UserToolTip
        End Get
    End Property
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The root is resolved through the parent collection on every read rather than stored,
            ' so an item with no parent collection reports Nothing, and an item always follows
            ' whatever root its collection reports at that moment.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property
    Public Sub New(ByVal ParentCollection As ReportPeriod_SelectTuitionAppraiseesViewModelCollection, ByVal Attach As Boolean)
        ' Design mode skips all parent wiring, so a designer can build the item with no live
        ' collection; the type description and InitialiseViewModel still run in both modes.
        If Not IsDesignMode Then
            ' ParentListCollection must be set before the Attach check, because
            ' Me.ParentCollection below reads it; with Attach True and a Nothing collection, the
            ' VmList access would throw NullReferenceException.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attached items register themselves in VmList here; detached items stay out of the
            ' list and, per the setters above, never mark the collection modified.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "ReportPeriod_SelectTuitionAppraiseess"
        ' InitialiseViewModel runs last, after ParentListCollection, Attached and ItemTypeDsc are
        ' assigned, so each of them is already in place when it runs.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Raises change for all nine _Visible properties so bound controls re-query them; a field
    ''' added to this class needs its own line here, or its visibility will not update when this
    ''' runs.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        RaisePropertyChanged("ActivityPlan_Visible")
        RaisePropertyChanged("ActivityPlanDsc_Visible")
        RaisePropertyChanged("ContactName_Visible")
        RaisePropertyChanged("FirstName_Visible")
        RaisePropertyChanged("LastName_Visible")
        RaisePropertyChanged("ReportStatus_Visible")
        RaisePropertyChanged("SubjectDsc_Visible")
        RaisePropertyChanged("TuitionApplicant_Visible")
        RaisePropertyChanged("VenueID_Visible")

        ' User code refreshes its own visibility after the built-in notifications, so anything it
        ' raises arrives last.
        UserRefreshVisibility()
    End Sub

End Class
