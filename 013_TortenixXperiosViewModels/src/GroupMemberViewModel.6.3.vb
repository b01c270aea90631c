' Supplies per-field UI state for a group member view model: checkbox flags that track whether
' nullable fields hold a value, visibility rules, and the remission amount with its formatting,
' label and tooltip. Each visibility getter asks UserCodeCheckVisibility first. Hide and Show
' decide the result outright, while NDA hides an empty field only in read-only view mode. The
' IsChecked setters clear their field when unchecked, raise notifications for the flag and its
' Visible property, then report through PropertyModified. RemissionAmt reads from ItemModel,
' falling back to LKGroupMemberViewModel, but writes only to ItemModel, flagging the item, this
' view model and, when attached, the parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "Properties"

#Region "Part"





#End Region

#Region "PartLevel"





#End Region

#Region "ProgressedFrom"




    ''' <summary>
    ''' The checked state is derived entirely from ProgressedFrom.HasValue. Setting True assigns
    ''' nothing, so the getter keeps returning False until ProgressedFrom gets a value some other
    ''' way.
    ''' </summary>
    Public Overrides Property ProgressedFrom_IsChecked() As Boolean
        Get
            Return Me.ProgressedFrom.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The prior state is captured before the field is cleared, so PropertyModified
            ' receives the value from before this change.
            Dim OldValue As Boolean = Me.ProgressedFrom.HasValue
            If value = False Then
                Me.ProgressedFrom = Nothing
            End If
            RaisePropertyChanged("ProgressedFrom_IsChecked")
            RaisePropertyChanged("ProgressedFrom_Visible")
            PropertyModified(Of Boolean)("ProgressedFrom_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Worked cases: Hide gives False and Show gives True. NDA in ReadOnly mode with ProgressedFrom
    ''' empty gives False. NDA in any other view mode gives True. Any unlisted result gives False.
    ''' </summary>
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


#End Region

#Region "ProgressedNotification"








#End Region

#Region "PupilID"




    ''' <summary>
    ''' Same pattern as ProgressedFrom_IsChecked. Unchecking clears PupilID, and checking leaves the
    ''' checkbox state tied to whether PupilID already has a value.
    ''' </summary>
    Public Overrides Property PupilID_IsChecked() As Boolean
        Get
            Return Me.PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.PupilID.HasValue
            If value = False Then
                Me.PupilID = Nothing
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified(Of Boolean)("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same decision table as ProgressedFrom_Visible, with an empty PupilID hiding the
    ''' field only under NDA in ReadOnly mode.
    ''' </summary>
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


#End Region

#Region "Reason"



    Public Overrides ReadOnly Property Reason_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NDA
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        ' In Visual Basic a Nothing string compares equal to "", so a Reason that
                        ' was never set is hidden here just like an empty one.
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


#End Region

#Region "Remission"




    ''' <summary>
    ''' Unlike the other flags, checking this one tries to supply a default remission so that the
    ''' field gains a value.
    ''' </summary>
    Public Overrides Property Remission_IsChecked() As Boolean
        Get
            Return Me.Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.Remission.HasValue
            If value = False Then
                Me.Remission = Nothing
            Else
                ' With no remission lookups available, the user is shown a message and Remission
                ' stays unset, so the getter still reports False after the check.
                If Me.AvailableRemissionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' Defaults to the first available lookup entry and raises notification so the
                    ' bound selector shows it.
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


#End Region

#Region "RemissionAmt"

    ''' <summary>
    ''' Return Formatted Value as String
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue returns True when it placed an override in s. Otherwise the
            ' amount is formatted as currency for the current culture, for example 12.5 becomes
            ' "$12.50" under en-US.
            If UserGetFormattedValue("RemissionAmt", s) = False Then
                Return String.Format("{0:c}", Me.RemissionAmt)
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads come from the first available source: a fixed 1 in design mode, then ItemModel, then
    ''' the lookup view model. With none of these, Nothing converts to 0 for Decimal.
    ''' </summary>
    Public Overrides Property RemissionAmt() As Decimal
        Get
            ' Return Value
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RemissionAmt
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Decimal)
            ' Without an ItemModel the assignment is silently dropped, even when reads are being
            ' served from LKGroupMemberViewModel.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim OldValue As Decimal = Me.ItemModel.RemissionAmt
            ' Change notifications fire only when ChangePropertyValue reports a change, but the
            ' modified flags below are set on every assignment, including one with an unchanged
            ' value.
            If ChangePropertyValue(Me.ItemModel.RemissionAmt, value, "RemissionAmt") = True Then
                RaisePropertyChanged("RemissionAmt")
                RaisePropertyChanged("RemissionAmt_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached, so a detached
            ' item changes only its own state.
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Decimal)("RemissionAmt", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim Label As String = ""
            ' A user-defined label takes precedence. Otherwise the language string keyed
            ' "RemissionAmt" is used, with "Remission Amt" as its default text.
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
                        ' A zero amount counts as empty. That includes the 0 returned when neither
                        ' ItemModel nor the lookup view model is present, so the field is hidden
                        ' in ReadOnly mode under NDA.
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
            ' The tooltip comes only from the user-defined source, keyed by the property name.
            Dim TooltipText As String = UserDefinedToolTip("RemissionAmt")
            If TooltipText = "" Then TooltipText = ""
            Return TooltipText
        End Get
    End Property

#End Region

#End Region
End Class
