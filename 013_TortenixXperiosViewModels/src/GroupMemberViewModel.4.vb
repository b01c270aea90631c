' Exposes one group member record to a bound view, one column at a time. Each value property reads
' from the loaded ItemModel, falls back to the LKGroupMemberViewModel lookup by column name when
' no model is loaded, and returns a placeholder in design mode. Each setter writes through
' ChangePropertyValue, raises change notifications, and then flags the item, the parent collection
' and this view model as modified before recording the change with PropertyModified. The companion
' _Label, _ToolTip, _Visible and _Formatted properties ask user hooks first and fall back to
' language strings or fixed rules. Several members override PupilActivityViewModel, so the base
' type sees the same storage.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The attribute ties the property to the Part column of tblGroupMember with a 50-character
    ''' limit, but the setter below does not check or trim length itself.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public Property Part As String
        Get
            ' Design mode returns a fixed marker string so the designer shows something without a
            ' loaded model or lookup.
            If Bootstrapper.IsDesignMode Then Return "(Part Value)"
            ' The loaded ItemModel takes precedence, and the lookup view model is read only when
            ' no model is attached.
            If Not ItemModel Is Nothing Then
                Return ItemModel.Part
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                ' The lookup value is fetched by the column name as a string key, so the key must
                ' match the column exactly.
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("Part")
            End If
            ' With neither source present the property yields Nothing, which the visibility rule
            ' below treats as empty.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored completely, so this setter cannot clear the column to
            ' Nothing, and nothing happens while no ItemModel is loaded.
            If value IsNot Nothing AndAlso Not ItemModel Is Nothing Then
                ' The prior value is captured before the change call so PropertyModified can
                ' report what the column held before this assignment.
                Dim OldValue As String = ItemModel.Part
                ' Notification is raised only when ChangePropertyValue reports a change, but the
                ' modified flags below are set even when the value is unchanged.
                If ChangePropertyValue(ItemModel.Part, value, "Part") Then
                    RaisePropertyChanged("Part")
                End If
                ' The item, the parent collection (only while this view model is Attached) and
                ' this view model are all flagged, so any of them can detect pending work.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached, so a detached item does not
                ' dirty a collection it no longer belongs to.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Recording happens after the flags are set, passing the old value and True so the
                ' change can be logged or reacted to elsewhere.
                PropertyModified("Part", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Part_Label As String
        Get
            Dim UserLabel As String = ""
            ' UserGetLabelDsc fills UserLabel by reference and returns whether a user label
            ' exists; otherwise the language string for key Part is used, with Part as its default
            ' text.
            If Not UserGetLabelDsc("Part", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("Part", "Part")
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in layers: an explicit Hide or Show from user code wins, Notspecified
    ''' falls to view-mode rules, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Part_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Normal view mode an empty Part is hidden, while every other mode shows
                    ' the field so it can be edited.
                    Select Case ViewMode
                        Case ViewModeSSD.Normal
                            ' VB string equality treats Nothing as equal to "", so a Part of
                            ' Nothing also hides the field here; for example, a new record in
                            ' Normal mode with no Part shows nothing.
                            If Part = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Part_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("Part")
            ' A user-defined tooltip wins when it is non-empty; an empty or Nothing result falls
            ' back to the language string Part_ToolTip.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("Part_ToolTip", "Enter Part"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' PartLevel follows the same read, write and display rules as Part, on its own column with the
    ''' same 50-character limit.
    ''' </summary>
    <VSEditor("tblGroupMember", "PartLevel", MaxLength:=50)>
    Public Property PartLevel As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PartLevel Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.PartLevel
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("PartLevel")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' As with Part, a Nothing value or a missing ItemModel makes the assignment do
            ' nothing.
            If value IsNot Nothing AndAlso Not ItemModel Is Nothing Then
                Dim OldValue As String = ItemModel.PartLevel
                If ChangePropertyValue(ItemModel.PartLevel, value, "PartLevel") Then
                    RaisePropertyChanged("PartLevel")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PartLevel changes are recorded under their own name so they can be told apart
                ' from Part changes.
                PropertyModified("PartLevel", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartLevel_Label As String
        Get
            Dim UserLabel As String = ""
            If Not UserGetLabelDsc("PartLevel", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property PartLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeSSD.Normal
                            ' Nothing or an empty PartLevel hides the field in Normal mode.
                            If PartLevel = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PartLevel_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("PartLevel")
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("PartLevel_ToolTip", "Enter Part Level"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' This override supplies the base activity's ProgressedFrom from this member's own model or
    ''' lookup, so base-class code sees the group member's value.
    ''' </summary>
    Public Overrides Property ProgressedFrom As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                ' The HasValue test returns the model's value when present and Nothing otherwise,
                ' which leaves an empty model value empty.
                If ItemModel.ProgressedFrom.HasValue Then Return ItemModel.ProgressedFrom Else Return Nothing
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                ' The lookup is read as a nullable Guid, so a missing value there also stays
                ' Nothing.
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("ProgressedFrom")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Unlike the string setters, there is no null guard here, so assigning Nothing clears
            ' the stored Guid.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.ProgressedFrom
                If ChangePropertyValue(ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                    RaisePropertyChanged("ProgressedFrom")
                    ' The visibility and linked lookup names depend on this value, so they are
                    ' notified together with the property itself.
                    RaisePropertyChanged("ProgressedFrom_Visible")
                    RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")
                End If
                ' As with the other setters, the item and its containers are flagged even when the
                ' value did not change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ProgressedFrom", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label key is the column name, with Progressed From as the default text when no
            ' translation exists.
            If Not UserGetLabelDsc("ProgressedFrom", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Return UserLabel
        End Get
    End Property
    Public Overrides ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("ProgressedFrom")
            ' The tooltip falls back to the language string only when the user hook returns an
            ' empty string or Nothing.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("ProgressedFrom_ToolTip", "Enter Progressed From"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is built on every read rather than stored, so it always follows the
    ''' current ProgressedNotification value.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim Formatted As String = ""
            ' A user formatting hook can supply the whole text; only when it declines is the
            ' built-in format used.
            If Not UserGetFormattedValue("ProgressedNotification", Formatted) Then
                ' The fallback gives a two-digit day, an abbreviated month name and a two-digit
                ' year in the current UI culture, so month names follow the user's language; an
                ' empty date leaves the text empty.
                If ProgressedNotification.HasValue Then Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedNotification)
            End If
            Return Formatted
        End Get
    End Property
    ''' <summary>
    ''' No MaxLength is given because the column holds a nullable date, not text.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedNotification")>
    Public Property ProgressedNotification As Nullable(Of DateTime)
        Get
            ' Design mode returns a fixed sample date so date templates show a value in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                If ItemModel.ProgressedNotification.HasValue Then Return ItemModel.ProgressedNotification Else Return Nothing
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                ' The lookup is read as Nullable(Of Date), the same type as Nullable(Of DateTime)
                ' in VB, so the getter returns it unchanged.
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Date))("ProgressedNotification")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' With no null guard, assigning Nothing clears the date, which the IsChecked setter
            ' relies on.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Nullable(Of DateTime) = ItemModel.ProgressedNotification
                If ChangePropertyValue(ItemModel.ProgressedNotification, value, "ProgressedNotification") Then
                    RaisePropertyChanged("ProgressedNotification")
                    ' The formatted text and visibility both come from this value, so they are
                    ' notified with it to keep bound controls in step.
                    RaisePropertyChanged("ProgressedNotification_Formatted")
                    RaisePropertyChanged("ProgressedNotification_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The old value is recorded even when ChangePropertyValue reported no change.
                PropertyModified("ProgressedNotification", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressedNotification_Label As String
        Get
            Dim UserLabel As String = ""
            If Not UserGetLabelDsc("ProgressedNotification", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' IsChecked drives the date from a check box: whether a date is set is shown as a Boolean.
    ''' </summary>
    Public Property ProgressedNotification_IsChecked As Boolean
        Get
            ' The box is checked exactly when a date is present.
            Return ProgressedNotification.HasValue
        End Get
        Set(value As Boolean)
            ' The old Boolean is taken before the assignment because the assignment changes
            ' ProgressedNotification.
            Dim OldValue As Boolean = ProgressedNotification.HasValue
            ' Checking stores today's date with the time dropped; checking again replaces any
            ' earlier date with today. The CType makes both branches Date? so unchecking stores
            ' Nothing instead of a default date.
            ProgressedNotification = If(value, DateTime.Now.Date, CType(Nothing, Date?))
            ' The inner ProgressedNotification setter does not raise IsChecked, so it is raised
            ' here along with visibility.
            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            ' A second entry is recorded under the IsChecked name with a Boolean old value, in
            ' addition to the one the date setter records.
            PropertyModified("ProgressedNotification_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same layered rules as Part_Visible, but in Normal mode emptiness is judged by the nullable
    ''' date.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeSSD.Normal
                            ' A missing date hides the field in Normal mode; other view modes show
                            ' it so a date can be entered.
                            If ProgressedNotification Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedNotification_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("ProgressedNotification")
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("ProgressedNotification_ToolTip", "Enter Progressed Notification"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' PupilID overrides the base activity's member, so the base class reads and writes the group
    ''' member's own column.
    ''' </summary>
    Public Overrides Property PupilID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                ' An empty model value comes back as Nothing rather than a default Guid.
                If ItemModel.PupilID.HasValue Then Return ItemModel.PupilID Else Return Nothing
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("PupilID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' A Nothing value is accepted and clears the pupil link; only a missing ItemModel
            ' skips the write.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' Visibility and the linked lookup depend on the ID, so both are notified when
                    ' it changes.
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The previous ID is recorded so a change can be compared against the link it
                ' replaced.
                PropertyModified("PupilID", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label uses key PupilID with Pupil ID as the default text when no user label
            ' exists.
            If Not UserGetLabelDsc("PupilID", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return UserLabel
        End Get
    End Property
    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("PupilID")
            ' An empty user tooltip falls back to the PupilID_ToolTip language string.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' Reason overrides the base member and reads from the group member's model first, then the
    ''' lookup.
    ''' </summary>
    Public Overrides Property Reason As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.Reason
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("Reason")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' As with the other string setters, Nothing is ignored, so Reason can be changed but
            ' not cleared to Nothing here.
            If value IsNot Nothing AndAlso Not ItemModel Is Nothing Then
                Dim OldValue As String = ItemModel.Reason
                If ChangePropertyValue(ItemModel.Reason, value, "Reason") Then
                    RaisePropertyChanged("Reason")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The change is recorded with the value held before the write.
                PropertyModified("Reason", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Reason_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label key and its default text are both Reason.
            If Not UserGetLabelDsc("Reason", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("Reason", "Reason")
            Return UserLabel
        End Get
    End Property
    Public Overrides ReadOnly Property Reason_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("Reason")
            ' The tooltip falls back to Reason_ToolTip when the user hook returns nothing usable.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("Reason_ToolTip", "Enter Reason"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' Remission overrides the base member and, like the other Guid columns, may be empty.
    ''' </summary>
    Public Overrides Property Remission As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                ' An empty model value is returned as Nothing.
                If ItemModel.Remission.HasValue Then Return ItemModel.Remission Else Return Nothing
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Remission")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Nothing is accepted here and clears the Remission value.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.Remission
                If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                    RaisePropertyChanged("Remission")
                    ' Its visibility and linked lookup are notified alongside the value.
                    RaisePropertyChanged("Remission_Visible")
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The old Guid is recorded so the change can be traced.
                PropertyModified("Remission", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label key and default text are Remission.
            If Not UserGetLabelDsc("Remission", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return UserLabel
        End Get
    End Property
    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("Remission")
            ' The tooltip falls back to Remission_ToolTip when the user hook gives an empty
            ' result.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' ShareContactInfo is a non-nullable Boolean column, so it is never empty.
    ''' </summary>
    <VSEditor("tblGroupMember", "ShareContactInfo")>
    Public Property ShareContactInfo As Boolean
        Get
            ' Design mode shows the box unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            If Not ItemModel Is Nothing Then
                Return ItemModel.ShareContactInfo
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                ' The lookup is read as a Boolean, so a missing lookup value gives False.
                Return Me.LKGroupMemberViewModel.GetValue(Of Boolean)("ShareContactInfo")
            End If
            ' Returning Nothing from a Boolean property yields False in VB, so without any source
            ' the box reads unchecked.
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' A Boolean cannot be Nothing, so only a missing ItemModel skips the write.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Boolean = ItemModel.ShareContactInfo
                If ChangePropertyValue(ItemModel.ShareContactInfo, value, "ShareContactInfo") Then
                    RaisePropertyChanged("ShareContactInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The old Boolean is recorded even when the same value is set again.
                PropertyModified("ShareContactInfo", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ShareContactInfo_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label defaults to Share Contact Info when no user label exists.
            If Not UserGetLabelDsc("ShareContactInfo", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("ShareContactInfo", "Share Contact Info")
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' There is no emptiness rule for a Boolean: when user code leaves it Notspecified, the field
    ''' shows in every view mode.
    ''' </summary>
    Public ReadOnly Property ShareContactInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShareContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so ViewMode does not affect this field.
                    Select Case ViewMode
                        Case ViewModeSSD.Normal
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Only an unknown enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ShareContactInfo_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("ShareContactInfo")
            ' The tooltip falls back to ShareContactInfo_ToolTip when the user hook returns an
            ' empty string.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("ShareContactInfo_ToolTip", "Enter Share Contact Info"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' StartDate overrides the base member, so base-class code reads and writes the group member's
    ''' start date.
    ''' </summary>
    Public Overrides Property StartDate As Nullable(Of Date)
        Get
            ' Design mode returns a fixed sample date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                ' An empty model date is returned as Nothing.
                If ItemModel.StartDate.HasValue Then Return ItemModel.StartDate Else Return Nothing
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Date))("StartDate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Nothing is accepted and clears the start date.
            If Not ItemModel Is Nothing Then
                Dim OldValue As Nullable(Of Date) = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted and StartDate_Visible depend on this value, so they are
                    ' notified with it.
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The previous date is recorded after the flags are set.
                PropertyModified("StartDate", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property StartDate_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label key is StartDate, with Start Date as the default text.
            If Not UserGetLabelDsc("StartDate", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return UserLabel
        End Get
    End Property
    Public Overrides ReadOnly Property StartDate_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("StartDate")
            ' The tooltip falls back to StartDate_ToolTip when the user hook returns nothing
            ' usable.
            Return If(UserDefined = "", XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date"), UserDefined)
        End Get
    End Property

    ''' <summary>
    ''' Status overrides the base member and holds the group member's status as a string code.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            ' Design mode returns a fixed sample status code.
            If Bootstrapper.IsDesignMode Then Return "A"
            If Not ItemModel Is Nothing Then
                Return ItemModel.Status
            ElseIf Not Me.LKGroupMemberViewModel Is Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("Status")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing status is ignored, so a status can be replaced but not cleared through
            ' this setter.
            If value IsNot Nothing AndAlso Not ItemModel Is Nothing Then
                Dim OldValue As String = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    ' The formatted status is derived from this value, so it is notified alongside
                    ' it.
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The change is recorded with the previous status code.
                PropertyModified("Status", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim UserLabel As String = ""
            ' The label key and default text are Status.
            If Not UserGetLabelDsc("Status", UserLabel) Then UserLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' Each of the Status_*_Visible properties below controls one status choice: an explicit Hide
    ''' or Show from user code wins, and Notspecified shows the choice regardless of view mode or
    ''' the current value.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' An unknown visibility result hides this choice.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Cancelled choice uses its own hook key, so user code can hide it without affecting the
    ''' other choices.
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The OfferDeclined choice is shown unless user code hides it under the Status_OfferDeclined
    ''' key.
    ''' </summary>
    Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Evaluating choice follows the same rule under the Status_Evaluating key.
    ''' </summary>
    Public ReadOnly Property Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Considering choice is shown by default and can be hidden through the Status_Considering
    ''' key.
    ''' </summary>
    Public ReadOnly Property Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The ModificationRequested choice follows the same default-visible rule under its own key.
    ''' </summary>
    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Offered choice is visible unless user code returns Hide for Status_Offered.
    ''' </summary>
    Public ReadOnly Property Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The RequestedCancellation choice is visible by default and hidden only by an explicit Hide
    ''' or an unknown result.
    ''' </summary>
    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The SubmittedAudition choice follows the same rule under the Status_SubmittedAudition key.
    ''' </summary>
    Public ReadOnly Property Status_SubmittedAudition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_SubmittedAudition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
