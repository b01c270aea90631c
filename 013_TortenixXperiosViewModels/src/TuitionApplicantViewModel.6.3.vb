' Exposes tuition-applicant fields to a bound UI, giving each field a value property plus
' companion label, tooltip, visibility and, for some fields, formatted and IsChecked properties.
' Values are read from ItemModel when one is attached, otherwise through
' LKTuitionApplicantViewModel.GetValue, and fixed placeholders are returned in design mode.
' Setters write only into ItemModel, so an instance without one ignores assignments. After
' ChangePropertyValue they raise notifications for the value and its dependent companions, then
' mark the model, the parent collection and the view model as modified and report the old value to
' PropertyModified. Companion properties first ask user hooks such as UserGetLabelDsc,
' UserDefinedToolTip, UserCodeCheckVisibility and UserGetFormattedValue, and fall back to
' localised strings or built-in defaults.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


#Region "tblTuitionApplicant: Property OfferDetails"
    ''' <summary>
    ''' The tooltip comes only from the user hook, with no language-string fallback. In VB,
    ''' comparing Nothing with "" gives True, so a Nothing from the hook is returned as an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property OfferDetails_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("OfferDetails")
            If UserToolTip = "" Then UserToolTip = ""
            Return UserToolTip
        End Get
    End Property
#End Region
#Region "tblTuitionApplicant: Property ParentGuardianEmail"
    <VSEditor("tblTuitionApplicant", "ParentGuardianEmail", MaxLength:=200)>
    Public Overloads Property ParentGuardianEmail As String
        Get
            ' Reads go in a fixed order: the design-mode placeholder, then this record's own
            ' ItemModel, then the lookup view model, and finally Nothing when neither is set.
            If Bootstrapper.IsDesignMode Then
                Return "(ParentGuardianEmail Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ParentGuardianEmail
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("ParentGuardianEmail")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the email cannot be reset to Nothing through this
            ' setter, although an empty string is still written. Unlike the other setters in this
            ' file, this one checks the incoming value first.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    ' The old value is captured before ChangePropertyValue receives the model
                    ' field, because PropertyModified needs the value from before the change.
                    Dim OldValue As String = Me.ItemModel.ParentGuardianEmail

                    ' The change notification is raised only when ChangePropertyValue returns
                    ' True.
                    If ChangePropertyValue(Me.ItemModel.ParentGuardianEmail, value, "ParentGuardianEmail") Then
                        RaisePropertyChanged("ParentGuardianEmail")
                    End If

                    ' These steps run whatever ChangePropertyValue returned. Assigning the same
                    ' value again therefore still marks the model and the view model as modified,
                    ' and the parent collection too when Attached is True.
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ParentGuardianEmail", OldValue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property ParentGuardianEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc and returns True when a user label applies. Otherwise
            ' the localised string keyed by the field name is used, with the English text as its
            ' default.
            If Not UserGetLabelDsc("ParentGuardianEmail", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ParentGuardianEmail", "Parent Guardian Email")
            End If

            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ParentGuardianEmail_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. ShowIfContainsData depends on ViewMode, and
            ' any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ParentGuardianEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfContainsData
                    ' Only in ViewMode 0 does ShowIfContainsData hide an empty field. For example,
                    ' an email of Nothing compares equal to "" in VB, so the result is False. In
                    ' every other ViewMode the field is shown.
                    If Me.ViewMode = 0 Then
                        If Me.ParentGuardianEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ParentGuardianEmail_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ParentGuardianEmail")
            ' When the user hook gives no tooltip, this field falls back to a localised tooltip
            ' string, unlike OfferDetails.
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("ParentGuardianEmail_ToolTip", "Used when no PupilID")
            Return UserToolTip
        End Get
    End Property
#End Region

#Region "tblPupilActivity: Property ProgressedFrom"
    ''' <summary>
    ''' This overrides the base activity property, so reads and writes go through this applicant's
    ''' model or lookup source rather than the base implementation.
    ''' </summary>
    Public Overrides Property ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ProgressedFrom.HasValue Then
                    Return Me.ItemModel.ProgressedFrom
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("ProgressedFrom")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ProgressedFrom

                ' Besides the value itself, the visibility rule and the lookup selection that
                ' depend on it are notified, so bound controls re-evaluate both.
                If ChangePropertyValue(Me.ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                    RaisePropertyChanged("ProgressedFrom")
                    RaisePropertyChanged("ProgressedFrom_Visible")
                    RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ProgressedFrom", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ProgressedFrom", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If

            Return LabelDsc

        End Get
    End Property
    Public Overrides Property ProgressedFrom_IsChecked As Boolean
        Get
            ' The checked state is not stored anywhere. It is True exactly when ProgressedFrom has
            ' a value.
            Return Me.ProgressedFrom.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.ProgressedFrom.HasValue

            ' Unchecking clears the value through the ProgressedFrom setter, which also sets the
            ' modified flags. Checking leaves the value alone, so the getter keeps returning False
            ' until a value is assigned elsewhere.
            If Not value Then
                Me.ProgressedFrom = Nothing
            End If

            RaisePropertyChanged("ProgressedFrom_IsChecked")
            RaisePropertyChanged("ProgressedFrom_Visible")
            ' PropertyModified receives the checked state from before the change, derived from
            ' HasValue.
            PropertyModified("ProgressedFrom_IsChecked", OldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfContainsData
                    If Me.ViewMode = 0 Then
                        ' For a nullable key, "contains data" means HasValue. In ViewMode 0 an
                        ' unset key is hidden.
                        If Not Me.ProgressedFrom.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ProgressedFrom")
            ' As with OfferDetails, there is no fallback, and a Nothing from the hook is returned
            ' as "".
            If UserToolTip = "" Then UserToolTip = ""
            Return UserToolTip
        End Get
    End Property
#End Region
#Region "tblTuitionApplicant: Property ProgressedNotification"
    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter takes precedence. Otherwise a set date is written as two-digit day,
            ' abbreviated month name and two-digit year, with the month name taken from the
            ' current UI culture, and an unset date gives "".
            If Not UserGetFormattedValue("ProgressedNotification", FormattedValue) Then
                If Me.ProgressedNotification.HasValue Then FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedNotification)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public Property ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ProgressedNotification.HasValue Then
                    Return Me.ItemModel.ProgressedNotification
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Date?)("ProgressedNotification")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Date? = Me.ItemModel.ProgressedNotification

                ' Formatted and Visible both derive from this value, so they are notified together
                ' with it.
                If ChangePropertyValue(Me.ItemModel.ProgressedNotification, value, "ProgressedNotification") Then
                    Me.RaisePropertyChanged("ProgressedNotification")
                    Me.RaisePropertyChanged("ProgressedNotification_Formatted")
                    Me.RaisePropertyChanged("ProgressedNotification_Visible")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ProgressedNotification", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressedNotification_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ProgressedNotification", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If

            Return LabelDsc

        End Get
    End Property
    Public Property ProgressedNotification_IsChecked As Boolean
        Get
            Return Me.ProgressedNotification.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.ProgressedNotification.HasValue

            ' Checking fills in today's date with the time stripped by Now.Date, and unchecking
            ' clears it. Both go through the ProgressedNotification setter, which raises the
            ' value's own notifications and marks the record as modified.
            If value Then
                Me.ProgressedNotification = Now.Date
            Else
                Me.ProgressedNotification = Nothing
            End If

            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            ' The checkbox's own notifications are raised even when the cascaded setter found no
            ' change.
            PropertyModified("ProgressedNotification_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfContainsData
                    If Me.ViewMode = 0 Then
                        ' An unset date counts as no data, so ViewMode 0 hides it under
                        ' ShowIfContainsData.
                        If Not Me.ProgressedNotification.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedNotification_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ProgressedNotification")
            If UserToolTip = "" Then UserToolTip = ""
            Return UserToolTip
        End Get
    End Property
#End Region
#Region "tblTuitionApplicant: Property ProspectusItem"
    <VSEditor("tblTuitionApplicant", "ProspectusItem")>
    Public Property ProspectusItem As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ProspectusItem.HasValue Then
                    Return Me.ItemModel.ProspectusItem
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("ProspectusItem")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ProspectusItem

                ' Besides the value itself, the visibility rule and the lookup selection are
                ' notified.
                If ChangePropertyValue(Me.ItemModel.ProspectusItem, value, "ProspectusItem") Then
                    Me.RaisePropertyChanged("ProspectusItem")
                    Me.RaisePropertyChanged("ProspectusItem_Visible")
                    Me.RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ProspectusItem", OldValue, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The prospectus item the application is for (ProspectusItem), as a withdrawal names it.
    ''' </summary>
    Public ReadOnly Property ProspectusItemID As Guid?
        Get
            ' This reads the ProspectusItem property rather than the model field, so the same
            ' design-mode and lookup fallbacks apply.
            Return ProspectusItem
        End Get
    End Property

    ''' <summary>
    ''' The application's key (PupilActivityViewModel.ActivityID) read as an optional key, as a
    ''' withdrawal reads it (WithdrawalPupilActivityAsync); it always holds the key.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityID As Guid?
        Get
            ' Because this member is Shadows rather than Overrides, a caller holding a base-typed
            ' reference still reaches the base ActivityID and not this nullable form.
            Return MyBase.ActivityID
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ProspectusItem", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If

            Return LabelDsc

        End Get
    End Property
    Public Property ProspectusItem_IsChecked As Boolean
        Get
            Return Me.ProspectusItem.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.ProspectusItem.HasValue

            ' Unchecking clears the value. Checking does not set a key directly; instead it tries
            ' to pick an entry from the available lookup list.
            If Not value Then
                Me.ProspectusItem = Nothing
            Else
                ' When the lookup list is empty, the user is shown a message and nothing is
                ' assigned, so the IsChecked getter keeps returning False.
                If Me.AvailableProspectusItemLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.ProspectusItem_Label, "No 'Prospectus Items' found. Please close this form and define at least one 'Prospectus Item' in order to select this option")
                Else
                    ' The first entry in AvailableProspectusItemLK becomes the selection. For
                    ' example, with three entries, index 0 is chosen, and its notification is
                    ' raised explicitly.
                    Me.ProspectusItem_ProspectusItemLK = Me.AvailableProspectusItemLK(0)
                    RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If
            End If

            ' These notifications are raised on every branch, including the empty-list branch
            ' where nothing changed.
            RaisePropertyChanged("ProspectusItem_IsChecked")
            RaisePropertyChanged("ProspectusItem_Visible")
            PropertyModified("ProspectusItem_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfContainsData
                    If Me.ViewMode = 0 Then
                        ' An unset prospectus key counts as no data in ViewMode 0.
                        If Not Me.ProspectusItem.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ProspectusItem")
            ' There is no fallback here, so a Nothing from the hook becomes "".
            If UserToolTip = "" Then UserToolTip = ""
            Return UserToolTip
        End Get
    End Property
#End Region
#Region "tblTuitionApplicant: Property PupilDOB"
    Public ReadOnly Property PupilDOB_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The formatting rule matches ProgressedNotification_Formatted, and an unset birth
            ' date gives "".
            If Not UserGetFormattedValue("PupilDOB", FormattedValue) Then
                If Me.PupilDOB.HasValue Then FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilDOB)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public Property PupilDOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.PupilDOB.HasValue Then
                    Return Me.ItemModel.PupilDOB
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Date?)("PupilDOB")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Date? = Me.ItemModel.PupilDOB

                ' Formatted and Visible depend on the birth date, so they are notified with it.
                If ChangePropertyValue(Me.ItemModel.PupilDOB, value, "PupilDOB") Then
                    Me.RaisePropertyChanged("PupilDOB")
                    Me.RaisePropertyChanged("PupilDOB_Formatted")
                    Me.RaisePropertyChanged("PupilDOB_Visible")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PupilDOB", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilDOB_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilDOB", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If

            Return LabelDsc

        End Get
    End Property
    Public Property PupilDOB_IsChecked As Boolean
        Get
            Return Me.PupilDOB.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.PupilDOB.HasValue

            ' Checking sets the birth date to today's date, which the user is expected to edit
            ' afterwards. Unchecking clears it, and both changes go through the PupilDOB setter.
            If value Then
                Me.PupilDOB = Now.Date
            Else
                Me.PupilDOB = Nothing
            End If

            RaisePropertyChanged("PupilDOB_IsChecked")
            RaisePropertyChanged("PupilDOB_Visible")
            PropertyModified("PupilDOB_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilDOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfContainsData
                    If Me.ViewMode = 0 Then
                        ' An unset birth date is hidden in ViewMode 0 under ShowIfContainsData.
                        If Not Me.PupilDOB.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilDOB_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("PupilDOB")
            ' As with the email, this field falls back to a localised tooltip string when the hook
            ' gives none.
            If UserToolTip = "" Then UserToolTip = XperiosLanguage.GetLanguageString("PupilDOB_ToolTip", "Used when no PupilID")
            Return UserToolTip
        End Get
    End Property
#End Region
#Region "tblTuitionApplicant: Property PupilFirstName"
#End Region

#Region "tblPupilActivity: Property PupilID"
    ''' <summary>
    ''' This overrides the base checkbox. Unchecking clears PupilID, while checking leaves it unset,
    ''' so the getter stays False until a pupil is assigned.
    ''' </summary>
    Public Overrides Property PupilID_IsChecked As Boolean
        Get
            Return Me.PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.PupilID.HasValue

            If Not value Then
                Me.PupilID = Nothing
            End If

            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            ' PropertyModified receives the HasValue state from before the change.
            PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property PupilID_Visible As Boolean
        Get
            ' The same visibility rule is applied to the pupil key. Under ShowIfContainsData in
            ' ViewMode 0 it is hidden when no pupil is set.
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfContainsData
                    If Me.ViewMode = 0 Then
                        If Not Me.PupilID.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
End Class
