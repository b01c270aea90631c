Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core ' Required for use of VSEditor Attribute

''' <summary>
''' One row of a ConsultationEvent_SelectSummaryViewModelCollection. Each field forwards to
''' ItemModel and has _Label, _ToolTip and _Visible companions. Setters flag the model, the item
''' and, when attached, the parent collection, then pass the prior value to PropertyModified.
''' </summary>
Public Class ConsultationEvent_SelectSummaryViewModel
Inherits ListItemBaseViewModel


#Region "Standard Properties"

    ' Standard Properties
    Public ReadOnly Property ParentCollection As ConsultationEvent_SelectSummaryViewModelCollection
        Get
            ' Returns Nothing when no collection is set. A ParentListCollection of any other type
            ' throws InvalidCastException here.
            Return CType(ParentListCollection, ConsultationEvent_SelectSummaryViewModelCollection)
        End Get
    End Property

#End Region

#Region "Attribute Properties"

    ' Attribute-based properties
    Public Property ItemModel As ConsultationEvent_SelectSummaryModel
        Get
            ' This reads Nothing until a model is assigned. Every getter and setter below checks
            ' for that before touching ItemModel.
            Return CType(ItemModelBase, ConsultationEvent_SelectSummaryModel)
        End Get
        Set(value As ConsultationEvent_SelectSummaryModel)
            ItemModelBase = CType(value, BaseModel)
        End Set
    End Property

    <VSEditor("", "AveRating")>
    Public Property AveRating As Integer
        Get
            ' In design mode a nonzero sample is returned, so read-only visibility does not hide
            ' the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Return Nothing from an Integer getter yields 0, so a missing model cannot be told
            ' apart from a stored zero.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AveRating
        End Get
        Set(value As Integer)
            ' Without a model the assignment is dropped silently: no change event, no modified
            ' flags and no history entry.
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.AveRating

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.AveRating, value, "AveRating") Then
                ' Only a real change raises the notification. The modified flags and the history
                ' call below run on every assignment, so writing back the same value still marks
                ' the item and collection as modified.
                RaisePropertyChanged("AveRating")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ' Only attached items flag the parent collection. A detached item still sets its
                ' own Modified below.
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("AveRating", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property AveRating_Label As String
        Get
            Dim Dsc As String = ""
            ' A user-defined label wins. The language lookup, with the English text as its second
            ' argument, runs only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("AveRating", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("AveRating", "Ave Rating")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property AveRating_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("AveRating")
            ' An explicit Hide or Show from user code overrides the view mode. Any value other
            ' than the three listed hides the field.
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no explicit rule, only read-only mode hides empty values. Every other
                    ' mode shows the field, even when its value is 0.
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' For an Integer, Nothing compares as 0, so in read-only mode a rating
                            ' of 0 is hidden, and so is a missing ItemModel, which also reads as
                            ' 0.
                            If AveRating = Nothing Then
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

    Public ReadOnly Property AveRating_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("AveRating")
            ' A Nothing tooltip also compares equal to "" in VB, so a missing and an empty user
            ' tooltip both fall back to the language string.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("AveRating_ToolTip", "Enter Ave Rating")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "Bookings")>
    Public Property Bookings As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Bookings
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.Bookings

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.Bookings, value, "Bookings") Then
                RaisePropertyChanged("Bookings")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("Bookings", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property Bookings_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("Bookings", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("Bookings", "Bookings")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Bookings_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("Bookings")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' As with AveRating, a count of 0 hides the field in read-only mode.
                            If Bookings = Nothing Then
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

    Public ReadOnly Property Bookings_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("Bookings")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("Bookings_ToolTip", "Enter Bookings")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "CompletedBookings")>
    Public Property CompletedBookings As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CompletedBookings
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.CompletedBookings

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.CompletedBookings, value, "CompletedBookings") Then
                RaisePropertyChanged("CompletedBookings")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("CompletedBookings", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property CompletedBookings_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("CompletedBookings", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("CompletedBookings", "Completed Bookings")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property CompletedBookings_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("CompletedBookings")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A count of 0 hides the field in read-only mode.
                            If CompletedBookings = Nothing Then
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

    Public ReadOnly Property CompletedBookings_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("CompletedBookings")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("CompletedBookings_ToolTip", "Enter Completed Bookings")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(value As String)
            ' A Nothing value is dropped and the stored name stays as it is. An empty string is
            ' not caught here and is passed on like any other value.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As String = ItemModel.FirstName

            ' Has the property value been changed ?
            If ChangePropertyValue(Of String)(ItemModel.FirstName, value, "FirstName") Then
                RaisePropertyChanged("FirstName")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("FirstName", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("FirstName", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("FirstName")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' VB string equality treats Nothing and "" alike, so a missing model,
                            ' a Nothing name or an empty name all hide the field in read-only
                            ' mode.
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
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("FirstName")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(value As String)
            ' As with FirstName, a Nothing value is dropped and the stored name is kept.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As String = ItemModel.LastName

            ' Has the property value been changed ?
            If ChangePropertyValue(Of String)(ItemModel.LastName, value, "LastName") Then
                RaisePropertyChanged("LastName")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("LastName", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("LastName", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("LastName")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' As with FirstName, a Nothing or empty last name hides the field in
                            ' read-only mode.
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
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("LastName")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "MissedBookings")>
    Public Property MissedBookings As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.MissedBookings
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.MissedBookings

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.MissedBookings, value, "MissedBookings") Then
                RaisePropertyChanged("MissedBookings")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("MissedBookings", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property MissedBookings_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("MissedBookings", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("MissedBookings", "Missed Bookings")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property MissedBookings_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("MissedBookings")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A count of 0 hides the field in read-only mode.
                            If MissedBookings = Nothing Then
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

    Public ReadOnly Property MissedBookings_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("MissedBookings")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("MissedBookings_ToolTip", "Enter Missed Bookings")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "PlannedDuration")>
    Public Property PlannedDuration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PlannedDuration
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.PlannedDuration

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.PlannedDuration, value, "PlannedDuration") Then
                RaisePropertyChanged("PlannedDuration")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("PlannedDuration", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property PlannedDuration_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("PlannedDuration", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("PlannedDuration", "Planned Duration")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property PlannedDuration_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("PlannedDuration")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A duration of 0 hides the field in read-only mode.
                            If PlannedDuration = Nothing Then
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

    Public ReadOnly Property PlannedDuration_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("PlannedDuration")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("PlannedDuration_ToolTip", "Enter Planned Duration")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "RequiredBookings")>
    Public Property RequiredBookings As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequiredBookings
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.RequiredBookings

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.RequiredBookings, value, "RequiredBookings") Then
                RaisePropertyChanged("RequiredBookings")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("RequiredBookings", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property RequiredBookings_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequiredBookings", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("RequiredBookings", "Required Bookings")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property RequiredBookings_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("RequiredBookings")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A count of 0 hides the field in read-only mode.
                            If RequiredBookings = Nothing Then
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

    Public ReadOnly Property RequiredBookings_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("RequiredBookings")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("RequiredBookings_ToolTip", "Enter Required Bookings")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "RequiredDuration")>
    Public Property RequiredDuration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequiredDuration
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Integer = ItemModel.RequiredDuration

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Integer)(ItemModel.RequiredDuration, value, "RequiredDuration") Then
                RaisePropertyChanged("RequiredDuration")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("RequiredDuration", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property RequiredDuration_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RequiredDuration", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("RequiredDuration", "Required Duration")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property RequiredDuration_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("RequiredDuration")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A duration of 0 hides the field in read-only mode.
                            If RequiredDuration = Nothing Then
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

    Public ReadOnly Property RequiredDuration_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("RequiredDuration")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("RequiredDuration_ToolTip", "Enter Required Duration")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            ' In design mode a non-null id is returned, so TeacherID_IsChecked reads True and
            ' read-only visibility shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' A Nothing id on the model passes through as Nothing, which the checked and
            ' visibility properties treat as unset.
            If ItemModel.TeacherID IsNot Nothing Then Return ItemModel.TeacherID
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property

            ' Save the current value
            Dim SavedValue As Guid? = ItemModel.TeacherID

            ' Has the property value been changed ?
            If ChangePropertyValue(Of Guid?)(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
                ' Read-only visibility depends on whether TeacherID is Nothing, so the bound
                ' visibility must be refreshed whenever the id gains or loses a value.
                RaisePropertyChanged("TeacherID_Visible")
            End If

            ' Mark the Model and PropertyModel as changed
            ItemModel.MarkAsModified()

            ' Mark the root view model as changed
            If Attached Then
                ParentCollection.Modified = True
            End If

            ' Note that the list item has been modified
            Modified = True

            ' At this point changes can be made to other properties in response to the change on this property
            ' Note that the change of other propertys wont be part of the property history
            PropertyModified("TeacherID", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("TeacherID", Dsc) Then
                ' Get the current language value for the label
                Dsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return Dsc
        End Get
    End Property

    Public Property TeacherID_IsChecked As Boolean
        Get
            ' Checked is derived from TeacherID on every read and is not stored separately.
            Return TeacherID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior checked state is read before TeacherID is assigned, so PropertyModified
            ' receives the state from before this call.
            Dim SavedValue As Boolean = (TeacherID IsNot Nothing)
            If value = False Then
                TeacherID = Nothing
            End If
            ' Both notifications and the history entry are raised on every assignment, whether or
            ' not TeacherID actually changed.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", SavedValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' Determine if the property is visible based on framework settings
            Dim Vis As CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID")
            Select Case Vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' This tests for Nothing rather than zero, so any non-null id,
                            ' whatever its value, keeps the field visible in read-only mode.
                            If TeacherID Is Nothing Then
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

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' Get the current language value for the Tooltip
            Dim Tip As String = UserDefinedToolTip("TeacherID")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return Tip
        End Get
    End Property


#End Region

#Region "Custom Properties"

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Design-mode items and items built without a collection have no parent, so callers
            ' get Nothing instead of an exception.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Constructors"

    ' Standard Constructor
    Public Sub New(ByVal ParentCollection As ConsultationEvent_SelectSummaryViewModelCollection, ByVal Attach As Boolean)
        ' Note that the normal properties are not set when the item is a design mode instance
        If Bootstrapper.IsDesignMode = False Then
            ' Default items
            Me.ParentListCollection = ParentCollection
            ' Setters flag ParentCollection.Modified only when Attached is True. In design mode
            ' this is skipped and Attached keeps its default.
            Me.Attached = Attach

            ' Attach the item to the List Page Root View Model
            If Attach Then
                ' Me.ParentCollection is the property cast from ParentListCollection, so that
                ' assignment must come first. If Attach is True and the collection is Nothing,
                ' this line throws.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set this item's description
        ItemTypeDsc = "ConsultationEvent_SelectSummarys"

        ' ALWAYS: Setup the initial properties
        InitialiseViewModel()
    End Sub

#End Region

End Class
