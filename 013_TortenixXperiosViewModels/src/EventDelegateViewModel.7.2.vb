' Supplies display-side members for the event delegate view model: formatted text for Status,
' SubsidyAmt and VATRate, visibility rules for several fields, and checkbox properties that switch
' the optional Subsidy and VATCode lookups on and off. Each formatted and visible getter first
' asks a user-code hook (UserGetFormattedValue or UserCodeCheckVisibility). It falls back to the
' built-in logic only when that hook declines. The checkbox setters change the underlying value or
' lookup, then raise change notifications so bound controls re-read the IsChecked and Visible
' getters, and finally report the change through PropertyModified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core.BindingExtensions
Partial Public Class EventDelegateViewModel

#Region "Status"

    ''' <summary>
    ''' Turns the single-letter status code into display text. A Nothing status and any code not in
    ''' the table both give an empty string.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim value As String = ""
            ' When the hook returns True, whatever it left in value is returned as is and the code
            ' table below is skipped.
            If UserGetFormattedValue("Status", value) Then
            Else
                If Me.Status Is Nothing Then
                    value = ""
                Else
                    Select Case Me.Status
                        Case "A"
                            value = "Active"
                        Case "C"
                            value = "Cancelled"
                        Case "E"
                            value = "Evaluation Required"
                        Case "I"
                            value = "Invited from Waiting List"
                        Case "M"
                            value = "Modification Requested"
                        Case "O"
                            value = "OfferedPlace"
                        Case "P"
                            value = "Rejected - Pending Cancellation"
                        Case "R"
                            value = "RequestedCancellation"
                        Case "U"
                            value = "Upload Evidense"
                        Case "W"
                            value = "Waiting List"
                        Case Else
                            value = ""
                    End Select
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Every _Visible getter in this file follows the same three-way pattern. The hook can force
    ''' Hidden or Visible, CheckNextConditions falls through to the built-in rule, and any other
    ''' result hides the field.
    ''' </summary>
    Public Overrides ReadOnly Property Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    ' In View mode an empty field is hidden so read-only screens skip blank rows.
                    ' In every other mode the field is always shown so it can be filled in.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a Status of Nothing
                        ' also returns False here and hides the field.
                        If Me.Status = "" Then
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


#Region "Subsidy"




    ''' <summary>
    ''' Presents the nullable Subsidy as a checkbox: checked means it has a value. Unchecking clears
    ''' it, and checking picks a default from the available lookup list.
    ''' </summary>
    Public Overrides Property Subsidy_IsChecked As Boolean
        Get
            Return Me.Subsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.Subsidy.HasValue
            If value = False Then
                Me.Subsidy = Nothing
            ElseIf Me.AvailableSubsidyLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
            Else
                ' Defaults the selection to the first available entry, e.g. with three subsidies
                ' defined, the one at index 0 is chosen.
                Me.Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
                Me.RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            ' These notifications are raised on every path, including the empty-list message, so
            ' the bound checkbox re-reads the getter and shows the real state.
            Me.RaisePropertyChanged("Subsidy_IsChecked")
            Me.RaisePropertyChanged("Subsidy_Visible")
            ' oldValue was captured before any assignment, so the recorded modification starts
            ' from the state before this set.
            Me.PropertyModified(Of Boolean)("Subsidy_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the subsidy row is shown only when a subsidy has been
                        ' chosen.
                        If Me.Subsidy Is Nothing Then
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

#Region "SubsidyAmt"

    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("SubsidyAmt", value) Then
            Else
                ' The "c" format specifier renders the amount as currency using the current
                ' culture's symbol and decimal rules.
                value = String.Format("{0:c}", Me.SubsidyAmt)
            End If
            Return value
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero amount counts as empty, so a subsidy amount of 0 is
                        ' hidden rather than shown as a zero currency value.
                        If Me.SubsidyAmt = 0 Then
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


#Region "Tags"

    Public Overrides ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Tags")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with Status, Tags of Nothing compares equal to "" here and so is
                        ' hidden in View mode.
                        If Me.Tags = "" Then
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


#Region "VATCode"



    ''' <summary>
    ''' Mirrors Subsidy_IsChecked for the VAT code. Unchecking clears VATCode, checking defaults to
    ''' the first AvailableVATCodeLK entry, and an empty list only shows a message.
    ''' </summary>
    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return Me.VATCode.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.VATCode.HasValue
            If value = False Then
                Me.VATCode = Nothing
            ElseIf Me.AvailableVATCodeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
            Else
                Me.VATCode_VATCodeLK = Me.AvailableVATCodeLK(0)
                Me.RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            Me.RaisePropertyChanged("VATCode_IsChecked")
            Me.RaisePropertyChanged("VATCode_Visible")
            Me.PropertyModified(Of Boolean)("VATCode_IsChecked", oldValue, True)
        End Set
    End Property



#End Region


#Region "VATRate"

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("VATRate", value) Then
            Else
                ' Plain "{0}" applies the value's default ToString, with no percent or currency
                ' formatting.
                value = String.Format("{0}", Me.VATRate)
            End If
            Return value
        End Get
    End Property

#End Region


End Class
