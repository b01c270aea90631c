' A view model that exposes one NonWorkingTimeModel record to bound UI as a member of a
' NonWorkingTimeViewModelCollection. Each data property reads from ItemModel when one is set,
' falls back to the LKNonWorkingTimeViewModel's keyed values when not, and returns a fixed
' placeholder under Bootstrapper.IsDesignMode. Setters act only when ItemModel is present and all
' follow one sequence: capture the old value, pass the change through ChangePropertyValue, raise
' notifications for the field and the properties that depend on it, mark the model, flag the
' attached parent collection and this item as Modified, then report to PropertyModified. Each
' field has _Label, _Visible and _ToolTip companions that try the user's overrides first and then
' the XperiosLanguage strings. The nullable lookups ContactID, LeaveType and ServiceType also have
' _IsChecked switches that bind a checkbox to whether a value is present.
#Region " Imports "
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
#End Region

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

#Region " LK Fields "

    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_LeaveTypeLK As List(Of LKLeaveTypeViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

#End Region

#Region " LK Collections "


#End Region

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_LeaveType_LeaveTypeLK As LKLeaveTypeViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

#Region " Parent Collection "

    ''' <summary>
    ''' Setters flag this collection only when Attached is True, and RootViewModel returns Nothing
    ''' when it is absent.
    ''' </summary>
    Public ReadOnly Property ParentCollection As NonWorkingTimeViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

#End Region

#Region " Item Model Properties "


    ''' <summary>
    ''' Shadows the base member so that callers get the typed NonWorkingTimeModel, while the value
    ''' is still kept in ItemModelBase. Every data property reads and writes through it. When it is
    ''' Nothing, getters use the lookup view model instead and setters do nothing at all.
    ''' </summary>
    Public Shadows Property ItemModel() As NonWorkingTimeModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As NonWorkingTimeModel)
            Me.ItemModelBase = value
        End Set
    End Property


#End Region

#Region " Public Properties "

#Region " Model Properties "


    <VSEditor("tblNonWorkingTime", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode is tested first, so a designer gets a placeholder even when neither
            ' ItemModel nor a lookup view model exists.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYear
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                ' The lookup fallback reads the value stored under the field's own name, typed as
                ' Guid.
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Guid)("AcademicYear")
            Else
                ' For a Guid property, Nothing yields the type's default value rather than a null
                ' reference.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so that PropertyModified
                ' receives the value from before the edit.
                Dim originalValue = Me.ItemModel.AcademicYear
                ' ChangePropertyValue gets the model property, the new value and the field name.
                ' Its Boolean result decides whether change notifications go out, and here it also
                ' refreshes AcademicYear_AcademicYearLK so a bound lookup selector follows the new
                ' key.
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.AcademicYear, value, "AcademicYear") Then
                    Me.RaisePropertyChanged("AcademicYear")
                    Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' This marking runs whatever ChangePropertyValue returned, so assigning the
                ' current value again still flags the model, the item and an attached collection
                ' as modified.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is True, so a detached item
                ' changes only its own Modified flag.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is told the field name and its pre-edit value, and is called on
                ' every assignment.
                Me.PropertyModified("AcademicYear", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc returns True and fills res when a user label exists. Otherwise the language
    ''' string for the field key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("AcademicYear", res) Then
                res = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Hide gives False and Show gives True. For this field Notspecified is always True, whatever
    ''' the view mode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim myVM = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' An empty result means no user tooltip. Because VB's = treats Nothing as equal to "",
            ' a Nothing result also falls through to the language string.
            Dim res As String = Me.UserDefinedToolTip("AcademicYear")
            If res = "" Then res = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write sequence as AcademicYear. The Else branch's Nothing yields False
    ''' for a Boolean.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "Approved")>
    Public Property Approved As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.Approved
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Boolean)("Approved")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.Approved
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.Approved, value, "Approved") Then
                    Me.RaisePropertyChanged("Approved")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Approved", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Approved_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Approved", res) Then
                res = XperiosLanguage.GetLanguageString("Approved", "Approved")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Approved_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Approved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim myVM = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Approved_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("Approved")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Approved_ToolTip", "Enter Approved")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Approved: a Boolean that reads False in design mode or when no source
    ''' exists, and raises only its own notification when changed.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "Archive")>
    Public Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.Archive
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.Archive
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.Archive, value, "Archive") Then
                    Me.RaisePropertyChanged("Archive")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Archive", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Archive", res) Then
                res = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim myVM = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("Archive")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A nullable lookup key. When the model holds no value, the getter returns Nothing, and the
    ''' lookup fallback is read as Guid? so that an absent value survives.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "ContactID")>
    Public Property ContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If Me.ItemModel.ContactID.HasValue Then
                    Return Me.ItemModel.ContactID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Guid?)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.ContactID
                ' No type argument is given here, so the generic parameter is inferred from the
                ' nullable arguments.
                If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then
                    Me.RaisePropertyChanged("ContactID")
                    ' Visibility depends on ContactID.HasValue in Data mode, so ContactID_Visible
                    ' must be re-read whenever the value changes.
                    Me.RaisePropertyChanged("ContactID_Visible")
                    Me.RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ContactID", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("ContactID", res) Then
                res = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return res
        End Get
    End Property

   '''Nullable: Have switch to select value of Nullable if neg
   Public Property ContactID_IsChecked As Boolean
        Get
            ' The checkbox is checked exactly when ContactID holds a value, so the value alone
            ' drives this state.
            Return Me.ContactID.HasValue
        End Get
        Set(value As Boolean)
            ' The prior has-value state is captured first because PropertyModified is given it as
            ' the original value.
            Dim currentNullabaleState As Boolean
            Dim currentNullableValue = Me.ContactID
            currentNullabaleState = currentNullableValue.HasValue
            ' Only clearing is handled: False routes Nothing through the ContactID setter, which
            ' does the model and collection bookkeeping, while True assigns no value.
            If value = False Then
                Me.ContactID = Nothing
            End If
            ' These notifications are raised on every assignment, so the checkbox re-reads its
            ' state from ContactID.HasValue even when no value changed.
            Me.RaisePropertyChanged("ContactID_IsChecked")
            Me.RaisePropertyChanged("ContactID_Visible")
            Me.PropertyModified("ContactID_IsChecked", currentNullabaleState, True)
        End Set
    End Property

    ''' <summary>
    ''' Apart from explicit user overrides, the field shows in every mode except Data, where it
    ''' shows only when ContactID has a value. For example, Data mode with ContactID = Nothing and
    ''' Notspecified gives False.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Dim chk As Boolean = Me.ContactID.HasValue
                        If chk = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ContactID")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is given to the editor through the attribute. The setter below does not enforce
    ''' it.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.Description
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of String)("Description")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no value change, no notification and no
            ' modification flags. An empty string is still written through.
            If Not value Is Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim originalValue = Me.ItemModel.Description
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.Description, value, "Description") Then
                        Me.RaisePropertyChanged("Description")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified("Description", originalValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Description_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("Description", res) Then
                res = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' VB's <> treats Nothing as equal to "", so in Data mode both an empty and
                        ' a Nothing description hide the field.
                        Dim chk As Boolean = Me.Description <> ""
                        If chk = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("Description")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins when UserGetFormattedValue returns True. Otherwise the
    ''' date is printed as a two-digit day, the month abbreviation in the current UI culture and a
    ''' two-digit year, joined by hyphens.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim res As String
            res = ""
            If Not Me.UserGetFormattedValue("FromDate", res) Then
                res = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read order and write sequence as the other fields. The design-mode value is
    ''' a string literal that VB converts to a DateTime on return.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "FromDate")>
    Public Property FromDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.FromDate
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of DateTime)("FromDate")
            Else
                ' Nothing for a DateTime yields DateTime.MinValue, the value FromDate_Visible
                ' treats as unset.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.FromDate
                If Me.ChangePropertyValue(Of DateTime)(Me.ItemModel.FromDate, value, "FromDate") Then
                    Me.RaisePropertyChanged("FromDate")
                    ' FromDate_Formatted is derived from FromDate, so it is refreshed together
                    ' with it.
                    Me.RaisePropertyChanged("FromDate_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("FromDate", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("FromDate", res) Then
                res = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' A date equal to DateTime.MinValue, which is what an unset DateTime
                        ' holds, counts as empty, so in Data mode the field is hidden until a real
                        ' date is stored.
                        Dim chk As Boolean = Me.FromDate <> DateTime.MinValue
                        If chk = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("FromDate")
            If res = "" Then res = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A nullable lookup key handled like ContactID. A change also refreshes LeaveType_Visible and
    ''' LeaveType_LeaveTypeLK.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "LeaveType")>
    Public Property LeaveType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If Me.ItemModel.LeaveType.HasValue Then
                    Return Me.ItemModel.LeaveType
                Else
                    Return Nothing
                End If
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Guid?)("LeaveType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.LeaveType
                If Me.ChangePropertyValue(Me.ItemModel.LeaveType, value, "LeaveType") Then
                    Me.RaisePropertyChanged("LeaveType")
                    Me.RaisePropertyChanged("LeaveType_Visible")
                    Me.RaisePropertyChanged("LeaveType_LeaveTypeLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("LeaveType", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LeaveType_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("LeaveType", res) Then
                res = XperiosLanguage.GetLanguageString("LeaveType", "Leave Type")
            End If
            Return res
        End Get
    End Property

   '''Nullable: Have switch to select value of Nullable if neg
   Public Property LeaveType_IsChecked As Boolean
        Get
            ' Checked exactly when LeaveType holds a value.
            Return Me.LeaveType.HasValue
        End Get
        Set(value As Boolean)
            Dim currentNullabaleState As Boolean
            Dim currentNullableValue = Me.LeaveType
            currentNullabaleState = currentNullableValue.HasValue
            ' Three cases: False clears the value through the LeaveType setter; True with no
            ' available entries only shows a message; True otherwise selects the first available
            ' entry as a default.
            If value = False Then
                Me.LeaveType = Nothing
            ElseIf Me.AvailableLeaveTypeLK.Count = 0 Then
                ' No value is assigned in this branch, so LeaveType stays without a value. When
                ' the notifications below make the binding re-read IsChecked, the getter returns
                ' False and the checkbox goes back to unchecked.
                DisplayMessage("Select " & Me.LeaveType_Label, "No 'Leave Types' found. Please close this form and define at least one 'Leave Type' in order to select this option")
            Else
                ' The first entry of AvailableLeaveTypeLK becomes the default selection, assigned
                ' through LeaveType_LeaveTypeLK, whose change is then raised so the selector shows
                ' it.
                Me.LeaveType_LeaveTypeLK = Me.AvailableLeaveTypeLK(0)
                Me.RaisePropertyChanged("LeaveType_LeaveTypeLK")
            End If
            ' Raised in every branch, so IsChecked and LeaveType_Visible always re-evaluate
            ' against the current LeaveType.
            Me.RaisePropertyChanged("LeaveType_IsChecked")
            Me.RaisePropertyChanged("LeaveType_Visible")
            ' The pre-toggle state captured above is reported as the original value, even when the
            ' toggle changed nothing.
            Me.PropertyModified("LeaveType_IsChecked", currentNullabaleState, True)
        End Set
    End Property

    Public ReadOnly Property LeaveType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Data mode an empty LeaveType hides the field, and any other mode shows
                    ' it, unless the user's visibility rule says otherwise.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Dim chk As Boolean = Me.LeaveType.HasValue
                        If chk = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveType_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("LeaveType")
            If res = "" Then res = XperiosLanguage.GetLanguageString("LeaveType_ToolTip", "Enter Leave Type")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid field. Its lookup fallback reads the value stored under "ID", whereas
    ''' every other field here reads the key of its own name.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "NonWorkingTime")>
    Public Property NonWorkingTime As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.NonWorkingTime
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.NonWorkingTime
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.NonWorkingTime, value, "NonWorkingTime") Then
                    ' Only this field's own notification is raised, since no companion property
                    ' here depends on it.
                    Me.RaisePropertyChanged("NonWorkingTime")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("NonWorkingTime", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property NonWorkingTime_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("NonWorkingTime", res) Then
                res = XperiosLanguage.GetLanguageString("NonWorkingTime", "Non Working Time")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Like AcademicYear_Visible, Notspecified always shows this field, whatever the view mode.
    ''' </summary>
    Public ReadOnly Property NonWorkingTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("NonWorkingTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim myVM = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("NonWorkingTime")
            If res = "" Then res = XperiosLanguage.GetLanguageString("NonWorkingTime_ToolTip", "Enter Non Working Time")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A nullable lookup key with the same read and write path as LeaveType. A change refreshes
    ''' ServiceType_Visible and ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "ServiceType")>
    Public Property ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If Me.ItemModel.ServiceType.HasValue Then
                    Return Me.ItemModel.ServiceType
                Else
                    Return Nothing
                End If
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of Guid?)("ServiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.ServiceType
                If Me.ChangePropertyValue(Me.ItemModel.ServiceType, value, "ServiceType") Then
                    Me.RaisePropertyChanged("ServiceType")
                    Me.RaisePropertyChanged("ServiceType_Visible")
                    Me.RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ServiceType", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("ServiceType", res) Then
                res = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return res
        End Get
    End Property

   '''Nullable: Have switch to select value of Nullable if neg
   Public Property ServiceType_IsChecked As Boolean
        Get
            Return Me.ServiceType.HasValue
        End Get
        Set(value As Boolean)
            ' Same three-way toggle as LeaveType_IsChecked: clear on False, show a message when
            ' AvailableServiceTypeLK is empty, otherwise default to its first entry.
            Dim currentNullabaleState As Boolean
            Dim currentNullableValue = Me.ServiceType
            currentNullabaleState = currentNullableValue.HasValue
            If value = False Then
                Me.ServiceType = Nothing
            ElseIf Me.AvailableServiceTypeLK.Count = 0 Then
                ' With no entries, ServiceType keeps no value, so the IsChecked notification below
                ' makes the checkbox read False again.
                DisplayMessage("Select " & Me.ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
            Else
                ' Index 0 is only read after the Count check above has ruled out an empty list.
                Me.ServiceType_ServiceTypeLK = Me.AvailableServiceTypeLK(0)
                Me.RaisePropertyChanged("ServiceType_ServiceTypeLK")
            End If
            Me.RaisePropertyChanged("ServiceType_IsChecked")
            Me.RaisePropertyChanged("ServiceType_Visible")
            Me.PropertyModified("ServiceType_IsChecked", currentNullabaleState, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Dim chk As Boolean = Me.ServiceType.HasValue
                        If chk = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ServiceType")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same formatting rule as FromDate_Formatted, applied to ToDate, with the user's formatted
    ''' value taking precedence.
    ''' </summary>
    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim res As String
            res = ""
            If Not Me.UserGetFormattedValue("ToDate", res) Then
                res = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.ToDate)
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as FromDate. A change also raises ToDate_Formatted so the displayed text
    ''' follows the stored date.
    ''' </summary>
    <VSEditor("tblNonWorkingTime", "ToDate")>
    Public Property ToDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return Me.ItemModel.ToDate
            ElseIf Me.LKNonWorkingTimeViewModel IsNot Nothing Then
                Return Me.LKNonWorkingTimeViewModel.GetValue(Of DateTime)("ToDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue = Me.ItemModel.ToDate
                If Me.ChangePropertyValue(Of DateTime)(Me.ItemModel.ToDate, value, "ToDate") Then
                    Me.RaisePropertyChanged("ToDate")
                    Me.RaisePropertyChanged("ToDate_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ToDate", originalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("ToDate", res) Then
                res = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' As with FromDate, DateTime.MinValue counts as no date, so an unset
                        ' ToDate is hidden in Data mode when nothing else decides visibility.
                        Dim chk As Boolean = Me.ToDate <> DateTime.MinValue
                        If chk = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ToDate")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            Return res
        End Get
    End Property


#End Region 'Model Properties

#Region " Lookup Props Properties "


#End Region

#End Region

#Region " Public Methods "


#End Region

#Region " Private & Helper Methods "

#End Region

#Region " Collection-Sets "

    ''' <summary>
    ''' Returns the base LKViewModel as the typed lookup view model. Every data getter falls back to
    ''' it when ItemModel is Nothing, and reads it by field key.
    ''' </summary>
    Public ReadOnly Property LKNonWorkingTimeViewModel As LKNonWorkingTimeViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region

#Region "   LookupTable Lookup Collection Properties  "


#End Region

#Region "   LookupTable Lookup ViewModel Properties  "

#End Region

#Region " ViewModel Properties "

    ''' <summary>
    ''' Returns the parent collection's RootViewModel, and Nothing when the item has no parent
    ''' collection, so a detached item reports no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property


#End Region

End Class
