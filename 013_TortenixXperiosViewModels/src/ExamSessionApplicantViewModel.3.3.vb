' Supplies the per-field display and editing members of the exam session applicant view model:
' checkbox toggles for optional fields, visibility rules, currency-formatted text, labels,
' tooltips and key or amount values. Getters read from ItemModel when it is present and otherwise
' from LKExamSessionApplicantViewModel through GetValue. Setters write only through ItemModel. A
' setter raises change notifications for the value and for the display properties derived from it,
' then flags the item, the attached parent collection and this view model as modified before
' calling PropertyModified. Visibility goes first to UserCodeCheckVisibility; under Automatic,
' most fields hide when empty, and only in list view.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "Debtor"



    ''' <summary>
    ''' Checked state is derived from whether Debtor holds a value, so the flag has no storage of
    ''' its own.
    ''' </summary>
    Public Overrides Property Debtor_IsChecked As Boolean
        Get
            Return Me.Debtor.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before Debtor may be cleared, so
            ' PropertyModified receives what the flag was before this assignment.
            Dim _oldIsChecked = Me.Debtor.HasValue
            ' Unchecking clears Debtor. Checking assigns nothing here, so the getter keeps
            ' returning False until a Debtor value is set by other means.
            If value = False Then
                Me.Debtor = Nothing
            End If
            RaisePropertyChanged("Debtor_IsChecked")
            ' Debtor_Visible reads Debtor.HasValue in list view, so clearing Debtor can change it
            ' and it must be re-notified.
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", _oldIsChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            ' User code can force the field on or off. Under Automatic, the field is shown in
            ' every non-list view. In list view it is shown only when Debtor has a value, so a row
            ' with no Debtor hides it.
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        If Me.Debtor.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Discount"

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim result As String = ""
            ' A user hook may supply the text. Otherwise the amount is formatted with the current
            ' culture's currency format, so 12.5 shows as "$12.50" under en-US.
            If Me.UserGetFormattedValue("Discount", result) = False Then
                result = $"{Discount:c}"
            End If
            Return result
        End Get
    End Property



    Public Overrides ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view a zero discount counts as empty and is hidden, so a real
                        ' discount of exactly 0 is not shown there either.
                        If Me.Discount = 0 Then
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

#Region "DiscountCodeAmt"

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("DiscountCodeAmt", result) = False Then
                result = $"{DiscountCodeAmt:c}"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The amount comes from ItemModel first and from the lookup view model second. With neither
    ''' present the getter returns Nothing, which for Decimal is 0. In design mode it returns 1.
    ''' </summary>
    Public Overrides Property DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountCodeAmt
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' With no ItemModel, the assignment is silently ignored, so values that come only from
            ' the lookup view model cannot be edited through this property.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue = Me.ItemModel.DiscountCodeAmt
                ' Notifications depend on ChangePropertyValue reporting a change, but the modified
                ' flags below are set on every call, even when the same value is written again.
                Dim _propChanged = Me.ChangePropertyValue(Me.ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt")
                If _propChanged = True Then
                    RaisePropertyChanged("DiscountCodeAmt")
                    ' The formatted text is computed from the amount, so it needs its own
                    ' notification to refresh.
                    RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only while this view model is attached to one.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' OldValue was read before ChangePropertyValue ran, so PropertyModified gets the
                ' pre-change amount.
                PropertyModified("DiscountCodeAmt", OldValue, True)
            End If

        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label takes precedence. Otherwise the language lookup is keyed by the
            ' field name, with "Discount Code Amt" as its default text.
            If UserGetLabelDsc("DiscountCodeAmt", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        If Me.DiscountCodeAmt = 0 Then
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

    Public Overrides ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            ' In Visual Basic a Nothing string compares equal to "", so this check turns a Nothing
            ' tooltip into an empty string before it is returned.
            Dim ToolTipText As String = Me.UserDefinedToolTip("DiscountCodeAmt")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

#End Region

#Region "DiscountCodeID"



    Public Overrides Property DiscountCodeID_IsChecked As Boolean
        Get
            Return Me.DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' The old flag is taken from DiscountCodeID before any change, mirroring the Debtor
            ' toggle.
            Dim _oldIsChecked = Me.DiscountCodeID.HasValue
            If value = False Then
                Me.DiscountCodeID = Nothing
            ElseIf AvailableDiscountCodeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Me.DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
            Else
                ' When codes exist, checking selects the first available lookup entry as the
                ' default. The raised notification refreshes the bound selector.
                DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
                RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
            End If
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            PropertyModified("DiscountCodeID_IsChecked", _oldIsChecked, True)
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view the field is hidden for applicants without a discount code.
                        If Me.DiscountCodeID.HasValue = False Then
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

#Region "DiscountDsc"



    Public Overrides ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' Visual Basic string equality treats Nothing as "", so both a missing and
                        ' an empty description hide the field in list view.
                        If Me.DiscountDsc = "" Then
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

#Region "ExamCentre"






#End Region

#Region "ExamSession"

    ''' <summary>
    ''' ItemModel.ExamSession is nullable and is read through .Value, so an item whose ExamSession
    ''' is unset makes this getter throw InvalidOperationException rather than return an empty key.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSession")>
    Public Property ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamSession.Value
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ExamSession")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                ' The setter reads .Value the same way, so it also needs ExamSession to already
                ' hold a value before it is replaced.
                Dim OldValue As Guid = Me.ItemModel.ExamSession.Value
                Dim _propChanged = Me.ChangePropertyValue(Me.ItemModel.ExamSession, value, "ExamSession")
                If _propChanged = True Then
                    RaisePropertyChanged("ExamSession")
                    ' The lookup-backed selector property depends on this key, so it is
                    ' re-notified together with the key itself.
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExamSession", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ExamSession", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both Automatic branches return True, so the exam session is shown unless
                    ' user code returns Invisible or an unhandled value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSession_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("ExamSession")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant"

    ''' <summary>
    ''' The lookup fallback reads the "ID" column rather than a column named after the property. The
    ''' applicant key there is stored as the row identifier.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSessionApplicant")>
    Public Property ExamSessionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamSessionApplicant
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ExamSessionApplicant
                Dim _propChanged = Me.ChangePropertyValue(Me.ItemModel.ExamSessionApplicant, value, "ExamSessionApplicant")
                If _propChanged = True Then
                    ' Only the key itself is notified, since no formatted or lookup property here
                    ' depends on it.
                    RaisePropertyChanged("ExamSessionApplicant")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExamSessionApplicant", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ExamSessionApplicant", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' As with ExamSession, Automatic never hides this field, whether or not the
                    ' view is a list.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ToolTip As String
        Get
            ' A Nothing or empty user tooltip comes back as an empty string, through the same
            ' Visual Basic string comparison as the other tooltips.
            Dim ToolTipText As String = Me.UserDefinedToolTip("ExamSessionApplicant")
            If ToolTipText = "" Then
                ToolTipText = ""
            End If
            Return ToolTipText
        End Get
    End Property

#End Region


End Class
