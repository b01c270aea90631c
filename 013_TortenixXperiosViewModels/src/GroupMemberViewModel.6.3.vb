Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

#Region "Part"

    <VSEditor("tblGroupMember", "Part", MaxLength:=50)> _
    Public Property Part() As String
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a fixed sample so the designer can render without a model or
                ' lookup source.
                Return "(Part Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Part
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                ' This source is used only when there is no ItemModel. The key passed to GetValue
                ' must match the field name exactly.
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("Part")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored rather than stored, so this field can be emptied only by
            ' assigning an empty string. Without an ItemModel the write is dropped, even when the
            ' getter is reading from LKGroupMemberViewModel.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            ' OldValue must be read before ChangePropertyValue writes the new value. Otherwise
            ' PropertyModified would receive the new value as the old one.
            Dim OldValue As String = Me.ItemModel.Part
            ' ChangePropertyValue returns True only when the stored value actually changed, so
            ' change notification is raised only then. The modified flags and PropertyModified
            ' below run on every call, so assigning the same value again still marks the record as
            ' modified.
            If ChangePropertyValue(Of String)(Me.ItemModel.Part, value, "Part") = True Then
                RaisePropertyChanged("Part")
            End If
            Me.ItemModel.MarkAsModified()
            ' ParentCollection is touched only while this member is attached, so a detached member
            ' sets only its own flag.
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("Part", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Part_Label() As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label by reference. The language lookup, with the literal as
            ' default text, is used only when it returns False.
            If UserGetLabelDsc("Part", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Part_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        ' In Visual Basic a Nothing string compares equal to "", so both a missing
                        ' and an empty Part hide the field in read-only NDA mode. In any other
                        ' view mode NDA always shows it.
                        If Me.Part = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility result other than Hide, Show or NDA hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Part_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("Part")
            ' Because Nothing = "" is True in Visual Basic, this assignment turns a Nothing
            ' tooltip into an empty string, so the getter never returns Nothing.
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "PartLevel"

    <VSEditor("tblGroupMember", "PartLevel", MaxLength:=50)> _
    Public Property PartLevel() As String
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return "(PartLevel Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PartLevel
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("PartLevel")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = Me.ItemModel.PartLevel
            If ChangePropertyValue(Of String)(Me.ItemModel.PartLevel, value, "PartLevel") = True Then
                RaisePropertyChanged("PartLevel")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("PartLevel", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PartLevel_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PartLevel", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PartLevel_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PartLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        If Me.PartLevel = "" Then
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

    Public ReadOnly Property PartLevel_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("PartLevel")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "ProgressedFrom"

    Public Overrides Property ProgressedFrom() As Nullable(Of Guid)
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ProgressedFrom.HasValue = True Then
                    Return Me.ItemModel.ProgressedFrom
                Else : Return Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("ProgressedFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Unlike the string fields, Nothing is accepted here and clears the id. Without an
            ' ItemModel the write is skipped.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = Me.ItemModel.ProgressedFrom
                If ChangePropertyValue(Me.ItemModel.ProgressedFrom, value, "ProgressedFrom") = True Then
                    RaisePropertyChanged("ProgressedFrom")
                    ' Read-only NDA visibility depends on HasValue, so it is re-raised whenever
                    ' the id changes, together with the lookup selection bound to this id.
                    RaisePropertyChanged("ProgressedFrom_Visible")
                    RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Nullable(Of Guid))("ProgressedFrom", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return Label
        End Get
    End Property


    Public Overrides Property ProgressedFrom_IsChecked() As Boolean
        Get
            ' The checked state is not stored on its own; it is derived from whether
            ' ProgressedFrom holds a value.
            Return Me.ProgressedFrom.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.ProgressedFrom.HasValue
            ' Only unchecking changes data, by clearing ProgressedFrom. Checking leaves the value
            ' untouched, so the getter keeps returning False until an id is set. The notifications
            ' and PropertyModified run in both cases.
            If value = False Then
                Me.ProgressedFrom = Nothing
            End If
            RaisePropertyChanged("ProgressedFrom_IsChecked")
            RaisePropertyChanged("ProgressedFrom_Visible")
            ' OldValue is the checked state before any clearing above, so PropertyModified gets
            ' the prior state.
            PropertyModified(Of Boolean)("ProgressedFrom_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        If Me.ProgressedFrom.HasValue = False Then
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

    Public Overrides ReadOnly Property ProgressedFrom_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("ProgressedFrom")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "ProgressedNotification"

    ''' <summary>
    ''' Return Formatted Value as String
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedNotification", s) = False Then
                If Me.ProgressedNotification.HasValue = True Then
                    ' The result is a two-digit day, an abbreviated month name in the current UI
                    ' culture and a two-digit year. With no date and no user format the result is
                    ' an empty string.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedNotification)
                End If
                Return s
            Else
                Return s
            End If
        End Get
    End Property

    <VSEditor("tblGroupMember", "ProgressedNotification")> _
    Public Property ProgressedNotification() As Nullable(Of Date)
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ProgressedNotification.HasValue = True Then
                    Return Me.ItemModel.ProgressedNotification
                Else : Return Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Date))("ProgressedNotification")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Nothing is accepted and clears the date. The write is skipped only when there is no
            ' ItemModel.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Nullable(Of Date) = Me.ItemModel.ProgressedNotification
            If ChangePropertyValue(Me.ItemModel.ProgressedNotification, value, "ProgressedNotification") = True Then
                RaisePropertyChanged("ProgressedNotification")
                ' The formatted text and the read-only visibility both derive from this date, so
                ' they are re-raised with it.
                RaisePropertyChanged("ProgressedNotification_Formatted")
                RaisePropertyChanged("ProgressedNotification_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Nullable(Of Date))("ProgressedNotification", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProgressedNotification_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedNotification", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return Label
        End Get
    End Property


    Public Property ProgressedNotification_IsChecked() As Boolean
        Get
            Return Me.ProgressedNotification.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.ProgressedNotification.HasValue
            ' Checking stores today's date with the time part removed, replacing any date already
            ' held. Unchecking clears the date.
            If value = True Then
                Me.ProgressedNotification = Date.Now.Date
            Else
                Me.ProgressedNotification = Nothing
            End If
            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            PropertyModified(Of Boolean)("ProgressedNotification_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProgressedNotification_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        If Me.ProgressedNotification.HasValue = False Then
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

    Public ReadOnly Property ProgressedNotification_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("ProgressedNotification")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "PupilID"

    Public Overrides Property PupilID() As Nullable(Of Guid)
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.PupilID.HasValue = True Then
                    Return Me.ItemModel.PupilID
                Else : Return Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("PupilID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = Me.ItemModel.PupilID
                If ChangePropertyValue(Me.ItemModel.PupilID, value, "PupilID") = True Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Nullable(Of Guid))("PupilID", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PupilID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return Label
        End Get
    End Property


    Public Overrides Property PupilID_IsChecked() As Boolean
        Get
            Return Me.PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.PupilID.HasValue
            If value = False Then
                ' As with ProgressedFrom, checking does not assign a pupil; only unchecking
                ' changes data, by clearing the id.
                Me.PupilID = Nothing
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified(Of Boolean)("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        If Me.PupilID.HasValue = False Then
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

    Public Overrides ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("PupilID")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "Reason"

    Overrides Property Reason() As String
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return "(Reason Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Reason
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of String)("Reason")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            ' As for Part, Nothing is ignored and an empty string is the only way to clear Reason.
            Dim OldValue As String = Me.ItemModel.Reason
            If ChangePropertyValue(Of String)(Me.ItemModel.Reason, value, "Reason") = True Then
                RaisePropertyChanged("Reason")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("Reason", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Reason_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Reason", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property Reason_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        ' A Nothing Reason also equals "" here, so it is hidden in read-only NDA
                        ' mode just like an empty one.
                        If Me.Reason = "" Then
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

    Public Overrides ReadOnly Property Reason_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("Reason")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "Remission"

    Public Overrides Property Remission() As Nullable(Of Guid)
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Remission.HasValue = True Then
                    Return Me.ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = Me.ItemModel.Remission
                If ChangePropertyValue(Me.ItemModel.Remission, value, "Remission") = True Then
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Nullable(Of Guid))("Remission", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Remission", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return Label
        End Get
    End Property


    Public Overrides Property Remission_IsChecked() As Boolean
        Get
            Return Me.Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.Remission.HasValue
            If value = False Then
                ' Unchecking clears Remission but leaves RemissionAmt as it is.
                Me.Remission = Nothing
            Else
                ' With no available remissions a message is shown and Remission stays unset, so
                ' Remission_IsChecked still reads False afterwards. Otherwise the first entry of
                ' AvailableRemissionLK is selected.
                If Me.AvailableRemissionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    Me.Remission_RemissionLK = Me.AvailableRemissionLK(0)
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
            End If
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            PropertyModified(Of Boolean)("Remission_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        ' Read-only NDA mode hides the remission only when no remission is
                        ' selected; the amount has its own visibility rule.
                        If Me.Remission.HasValue = False Then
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

    Public Overrides ReadOnly Property Remission_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("Remission")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#Region "RemissionAmt"

    ''' <summary>
    ''' Return Formatted Value as String
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("RemissionAmt", s) = False Then
                ' With no provider given, the currency format uses the current culture, not the UI
                ' culture used for the notification date. Under en-US, 12.5 gives "$12.50".
                Return String.Format("{0:c}", Me.RemissionAmt)
            Else
                Return s
            End If
        End Get
    End Property

    Public Overrides Property RemissionAmt() As Decimal
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode shows a sample amount of 1, so the designer renders a non-zero
                ' value.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RemissionAmt
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                ' Nothing for a Decimal is 0, so with no source at all the amount reads as zero.
                Return Nothing
            End If

        End Get
        Set(ByVal value As Decimal)
            ' Without an ItemModel the write is skipped. Zero is stored like any other amount.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Decimal = Me.ItemModel.RemissionAmt
            If ChangePropertyValue(Me.ItemModel.RemissionAmt, value, "RemissionAmt") = True Then
                RaisePropertyChanged("RemissionAmt")
                ' The formatted text derives from the amount, so it is re-raised whenever the
                ' amount changes.
                RaisePropertyChanged("RemissionAmt_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Decimal)("RemissionAmt", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("RemissionAmt", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property RemissionAmt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        ' An amount of exactly 0 counts as empty, so it is hidden in read-only NDA
                        ' mode.
                        If Me.RemissionAmt = 0 Then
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

    Public Overrides ReadOnly Property RemissionAmt_ToolTip() As String
        Get
            Dim TooltipText As String = UserDefinedToolTip("RemissionAmt")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#End Region
End Class
