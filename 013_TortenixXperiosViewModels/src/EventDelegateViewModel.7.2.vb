Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core.BindingExtensions
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Status"

    ''' <summary>
    ''' Status_Formatted is the display text for the single-letter status code stored in Status.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim value As String = ""
            ' A True result from UserGetFormattedValue means user code supplied the text, and
            ' the built-in mapping below is skipped.
            If UserGetFormattedValue("Status", value) Then
            Else
                If Me.Status Is Nothing Then
                    value = ""
                Else
                    ' Only the codes listed here get text. Any other value displays as an
                    ' empty string, the same as a missing status.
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
    Public Overrides Property Status As String
        Get
            ' Design mode returns a fixed "A", so the designer renders the status as "Active".
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                ' Without an ItemModel the value is looked up by name on
                ' LKEventDelegateViewModel. If that is Nothing as well, the result is Nothing.
                Return If(Me.ItemModel Is Nothing, Me.LKEventDelegateViewModel?.GetValue(Of String)("Status"), Me.ItemModel?.Status)
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so Status cannot be cleared through this setter. Without an
            ' ItemModel the write is dropped, even though the getter may still show a value
            ' taken from LKEventDelegateViewModel.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            ' oldValue is read before ChangePropertyValue writes the new value, so
            ' PropertyModified receives the previous value.
            Dim oldValue As String = Me.ItemModel.Status
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.Status, value, "Status") Then
                Me.RaisePropertyChanged("Status")
                Me.RaisePropertyChanged("Status_Formatted")
            End If
            ' The item, the parent collection and this view model are marked modified even
            ' when ChangePropertyValue returns False. Assigning the current value again
            ' therefore still flags the record as edited and logs a change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of String)("Status", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Status", value) Then
            Else
                ' The label from UserGetLabelDsc wins when it returns True. Otherwise the
                ' language string for the key is used, with the English text as its default.
                value = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return value
        End Get
    End Property

    Public Overrides ReadOnly Property Status_Visible As Boolean
        Get
            ' Hidden and Visible returned by user code override everything.
            ' CheckNextConditions falls through to the built-in rule, and any other result
            ' hides the field.
            Select Case Me.UserCodeCheckVisibility("Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so in View
                        ' mode a missing status is hidden as well as an empty one. In every
                        ' other view mode the field is shown even when empty.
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

    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            ' The per-status entries have no built-in rule. Unless user code hides them, they
            ' are always shown.
            Select Case Me.UserCodeCheckVisibility("Status_Active")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Cancelled")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_EvaluationRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_EvaluationRequired")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Invited_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Invited")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_ModificationRequested")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_OfferedPlace_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_OfferedPlace")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_RejectedPendingCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_RejectedPendingCancellation")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_RequestedCancellation")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_UploadEvidence_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_UploadEvidence")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Waiting")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim value = Me.UserDefinedToolTip("Status")
            ' Nothing also compares equal to "" here, so both results from UserDefinedToolTip
            ' fall back to the language string. Its default text lists only codes A and C.
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Status_ToolTip", "A-Active, C-Cancelled")
            End If
            Return value
        End Get
    End Property

#End Region


#Region "Subsidy"


    Public Overrides Property Subsidy As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid, so the designer shows the field as set
                ' and Subsidy_IsChecked as True.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With an ItemModel, the stored Subsidy is returned as it is, Nothing
                ' included.
                Return If(Me.ItemModel Is Nothing, Me.LKEventDelegateViewModel?.GetValue(Of Guid?)("Subsidy"), If(Me.ItemModel?.Subsidy, Nothing))
            End If
        End Get
        Set(value As Guid?)
            ' Unlike Status and Tags, this setter accepts Nothing, and it is how
            ' Subsidy_IsChecked clears the subsidy.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = Me.ItemModel.Subsidy
            If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Subsidy, value, "Subsidy") Then
                Me.RaisePropertyChanged("Subsidy")
                ' Subsidy_Visible depends on whether Subsidy is Nothing in View mode, so it is
                ' refreshed together with the value.
                Me.RaisePropertyChanged("Subsidy_Visible")
                Me.RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid?)("Subsidy", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy", value) Then
            Else
                value = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Subsidy_IsChecked has no storage of its own. It is True exactly when Subsidy has a
    ''' value, so the checkbox and the field cannot disagree.
    ''' </summary>
    Public Overrides Property Subsidy_IsChecked As Boolean
        Get
            Return Me.Subsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.Subsidy.HasValue
            ' Unchecking clears Subsidy. Checking with an empty AvailableSubsidyLK only shows
            ' a message, so Subsidy stays Nothing and the getter keeps returning False.
            ' Checking with entries present always takes AvailableSubsidyLK(0), which replaces
            ' any subsidy already chosen.
            If value = False Then
                Me.Subsidy = Nothing
            ElseIf Me.AvailableSubsidyLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
            Else
                Me.Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
                Me.RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            ' These notifications are raised on every path, including the message path, so a
            ' bound checkbox re-reads the getter and drops back to unchecked when no subsidy
            ' was set.
            Me.RaisePropertyChanged("Subsidy_IsChecked")
            Me.RaisePropertyChanged("Subsidy_Visible")
            ' oldValue is the checked state before the click. When unchecking, the Subsidy
            ' setter has already logged its own change, so one click records two entries.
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
                        ' In View mode a subsidy that is not set is hidden. In other modes the
                        ' field is shown so a value can be picked.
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
    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim value = Me.UserDefinedToolTip("Subsidy")
            If value = "" Then
                value = ""
            End If
            Return value
        End Get
    End Property


#End Region

#Region "SubsidyAmt"

    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("SubsidyAmt", value) Then
            Else
                ' This uses the currency format of the current culture. For example, 1234.5
                ' gives "$1,234.50" under en-US and "1.234,50 €" under de-DE.
                value = String.Format("{0:c}", Me.SubsidyAmt)
            End If
            Return value
        End Get
    End Property
    Public Overrides Property SubsidyAmt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' GetValue called through ?. yields a nullable Decimal, so a missing
                ' LKEventDelegateViewModel reads as 0 instead of Nothing.
                Return If(Me.ItemModel Is Nothing, If(Me.LKEventDelegateViewModel?.GetValue(Of Decimal)("SubsidyAmt"), 0D), Me.ItemModel.SubsidyAmt)
            End If
        End Get
        Set(value As Decimal)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim oldValue As Decimal = Me.ItemModel.SubsidyAmt
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.SubsidyAmt, value, "SubsidyAmt") Then
                Me.RaisePropertyChanged("SubsidyAmt")
                Me.RaisePropertyChanged("SubsidyAmt_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Decimal)("SubsidyAmt", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("SubsidyAmt", value) Then
            Else
                value = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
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
                        ' In View mode only an amount of exactly zero is hidden. Negative
                        ' amounts are still shown.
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
    Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            Dim value = Me.UserDefinedToolTip("SubsidyAmt")
            If value = "" Then
                value = ""
            End If
            Return value
        End Get
    End Property


#End Region


#Region "Tags"
    Public Overrides Property Tags As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Return If(Me.ItemModel Is Nothing, Me.LKEventDelegateViewModel?.GetValue(Of String)("Tags"), Me.ItemModel?.Tags)
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so Tags can be emptied to "" but never set to Nothing
            ' through this setter.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = Me.ItemModel.Tags
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.Tags, value, "Tags") Then
                Me.RaisePropertyChanged("Tags")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of String)("Tags", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Tags", value) Then
            Else
                value = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return value
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Tags")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode both Nothing and "" count as empty here and hide the
                        ' field.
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

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim value = Me.UserDefinedToolTip("Tags")
            If value = "" Then
                value = ""
            End If
            Return value
        End Get
    End Property

#End Region


#Region "VATCode"


    Public Overrides Property VATCode As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid, so VATCode_IsChecked shows as True in
                ' the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.ItemModel Is Nothing, Me.LKEventDelegateViewModel?.GetValue(Of Guid?)("VATCode"), If(Me.ItemModel?.VATCode, Nothing))
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here, and it is how VATCode_IsChecked clears the code.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim oldValue As Guid? = Me.ItemModel.VATCode
            If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.VATCode, value, "VATCode") Then
                Me.RaisePropertyChanged("VATCode")
                ' VATCode_Visible depends on whether VATCode is Nothing in View mode, so it is
                ' refreshed together with the value.
                Me.RaisePropertyChanged("VATCode_Visible")
                Me.RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid?)("VATCode", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("VATCode", value) Then
            Else
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' VATCode_IsChecked follows the same rules as Subsidy_IsChecked. It is True exactly when
    ''' VATCode has a value, and it has no backing field.
    ''' </summary>
    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return Me.VATCode.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.VATCode.HasValue
            ' Unchecking clears VATCode. Checking with no VAT codes available only shows a
            ' message, so the box reads False again. Otherwise AvailableVATCodeLK(0) is always
            ' taken, even over a code already set.
            If value = False Then
                Me.VATCode = Nothing
            ElseIf Me.AvailableVATCodeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
            Else
                Me.VATCode_VATCodeLK = Me.AvailableVATCodeLK(0)
                Me.RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            ' This is raised on the message path too, so the checkbox re-reads
            ' VATCode.HasValue and reverts when nothing was selected.
            Me.RaisePropertyChanged("VATCode_IsChecked")
            Me.RaisePropertyChanged("VATCode_Visible")
            ' When unchecking, the VATCode setter has already logged its own change, so this
            ' is a second entry for the same click.
            Me.PropertyModified(Of Boolean)("VATCode_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckNextConditions
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a VAT code that is not set is hidden. In other modes it
                        ' is always shown.
                        If Me.VATCode Is Nothing Then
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
    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim value = Me.UserDefinedToolTip("VATCode")
            If value = "" Then
                value = ""
            End If
            Return value
        End Get
    End Property


#End Region


#Region "VATRate"

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("VATRate", value) Then
            Else
                ' This is plain Single formatting in the current culture, with no unit or
                ' percent sign added. For example, 20 gives "20", and 0.2 gives "0.2" under
                ' en-US and "0,2" under de-DE.
                value = String.Format("{0}", Me.VATRate)
            End If
            Return value
        End Get
    End Property
    Public Overrides Property VATRate As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' GetValue called through ?. yields a nullable Single, so the rate reads as 0
                ' when neither an ItemModel nor LKEventDelegateViewModel is present.
                Return If(Me.ItemModel Is Nothing, If(Me.LKEventDelegateViewModel?.GetValue(Of Single)("VATRate"), 0.0F), Me.ItemModel.VATRate)
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim oldValue As Single = Me.ItemModel.VATRate
            ' Only VATRate and its formatted text are refreshed. The modified flags below are
            ' set even when the value did not change.
            If Me.ChangePropertyValue(Of Single)(Me.ItemModel.VATRate, value, "VATRate") Then
                Me.RaisePropertyChanged("VATRate")
                Me.RaisePropertyChanged("VATRate_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Single)("VATRate", oldValue, True)
        End Set
    End Property

#End Region


End Class
