Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits Tortenix.Xperios.ViewModels.ContactLedgerViewModel

    ''' <summary>
    ''' Each label first asks UserGetLabelDsc for a user-defined caption and only falls back to the
    ''' language string, with the English text as default, when that returns False.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("SiblingDiscountValue", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_Visible As Boolean
        Get
            ' Any visibility result other than Hidden, Visible or Conditional hides the field.
            Select Case UserCodeCheckVisibility("SiblingDiscountValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' In Search view the field stays visible even when empty, so it can be used as
                    ' a criterion.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        '   Hide if no value to show in other views.
                        Return (Not SiblingDiscountValue = 0)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            ' A user-defined tooltip wins; when none is set the tooltip stays empty.
            Dim strToolTip As String = UserDefinedToolTip("SiblingDiscountValue")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property


#Region " Property : SourceID "
    ''' <summary>
    ''' The VSEditor attribute ties this property to the SourceID column of tblDLInvoiceLine.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "SourceID")>
    Public Property SourceID As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed Guid so the designer never reads ItemModel or the lookup
            ' view model.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.SourceID.HasValue Then
                    Return Me.ItemModel.SourceID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDLInvoiceLineViewModel IsNot Nothing Then
                ' Without an item model the value is read by column name from the lookup view
                ' model, so the string must match the column name exactly.
                Return Me.LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of System.Guid))("SourceID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Writes only reach the record through ItemModel; when only the lookup view model is
            ' present the assignment is silently dropped.
            If Me.ItemModel IsNot Nothing Then
                Dim strPropertyName As String = "SourceID"
                ' The old value is captured before ChangePropertyValue overwrites it, so
                ' PropertyModified receives the prior value rather than the new one.
                Dim currentValue As System.Nullable(Of System.Guid) = Me.ItemModel.SourceID
                If Me.ChangePropertyValue(Me.ItemModel.SourceID, value, strPropertyName) Then
                    Me.RaisePropertyChanged(strPropertyName)
                    ' SourceID_Visible depends on whether SourceID has a value under Conditional
                    ' visibility, so it must be re-evaluated too.
                    Me.RaisePropertyChanged(strPropertyName & "_Visible")
                End If
                ' Marking runs whether or not ChangePropertyValue reported a change, so assigning
                ' the same value still flags the line, its collection and the view model as
                ' modified.
                CType(Me.ItemModel, Tortenix.Core.BaseModel).MarkAsModified()
                ' The parent collection is flagged only while this line is attached to it.
                If Me.Attached = True AndAlso Me.ParentCollection IsNot Nothing Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(strPropertyName, currentValue)
            End If
        End Set
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("SourceID", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return strReturn
        End Get
    End Property

    Public Property SourceID_IsChecked As Boolean
        Get
            ' Checked means SourceID currently holds a value.
            Return (Not Me.SourceID Is Nothing)
        End Get
        Set(IsChecked As Boolean)
            ' The checked state is taken before SourceID is touched so PropertyModified gets the
            ' state the user saw.
            Dim bolCurrent As Boolean = (Not Me.SourceID Is Nothing)
            If IsChecked = False Then
                Me.SourceID = Nothing
            Else
                Me.SourceID = Nothing
            End If
            ' Both the checkbox and the field visibility are refreshed, since both derive from
            ' SourceID.
            RaisePropertyChanged("SourceID_IsChecked")
            RaisePropertyChanged("SourceID_Visible")
            Me.PropertyModified("SourceID_IsChecked", bolCurrent)
        End Set
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        '   Hide if no value to show in other views.
                        Return (Not SourceID Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("SourceID")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Property : SourceType "
    Public ReadOnly Property SourceType_Formatted As String
        Get
            Dim strReturn As String = ""
            ' A user formatting rule takes precedence; the built-in text is used only when
            ' UserGetFormattedValue returns False.
            If Me.UserGetFormattedValue("SourceType", strReturn) = False Then
                ' Select Case matches by value, so the order of the cases does not matter; a code
                ' with no case below, or a null SourceType, shows as an empty string.
                Select Case SourceType
                    Case 0
                        strReturn = "Manual"
                    Case 1
                        strReturn = "Tuition Charge"
                    Case 11
                        strReturn = "Audition"
                    Case 12
                        strReturn = "Event Charge"
                    Case 13
                        strReturn = "Study Charge"
                    Case 15
                        strReturn = "Exam Session Charge"
                    Case 16
                        strReturn = "Group Membership Extra"
                    Case 17
                        strReturn = "Event Extra"
                    Case 18
                        strReturn = "Exam Session Accompanist"
                    Case 19
                        strReturn = "Delivery Charge"
                    Case 2
                        strReturn = "Group Membership"
                    Case 3
                        strReturn = "Hire Charge"
                    Case 4
                        strReturn = "School Contract"
                    Case 5
                        strReturn = "Tuition Subsidy"
                    Case 6
                        strReturn = "Hire Subsidy"
                    Case Else
                        strReturn = ""
                End Select
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute ties this property to the SourceType column of tblDLInvoiceLine.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "SourceType")>
    Public Property SourceType As System.Nullable(Of Byte)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' In design mode the type reads as 0, which SourceType_Formatted shows as
                ' "Manual".
                Return 0
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SourceType
            ElseIf Me.LKDLInvoiceLineViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of System.Byte))("SourceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Byte))
            ' A null assignment is ignored, so SourceType cannot be cleared through this setter
            ' and a null leaves the record and modified flags untouched.
            If value.HasValue Then
                If Me.ItemModel IsNot Nothing Then
                    Dim strPropertyName As String = "SourceType"
                    Dim currentValue As System.Nullable(Of System.Byte) = Me.ItemModel.SourceType
                    ' value.Value is passed because the null case was already excluded.
                    If Me.ChangePropertyValue(Me.ItemModel.SourceType, value.Value, strPropertyName) Then
                        Me.RaisePropertyChanged(strPropertyName)
                        ' SourceType_Formatted is derived from this value and must be refreshed
                        ' with it.
                        Me.RaisePropertyChanged(strPropertyName & "_Formatted")
                    End If
                    ' As with SourceID, the record is marked modified even when the new code
                    ' equals the old one.
                    CType(Me.ItemModel, Tortenix.Core.BaseModel).MarkAsModified()
                    If Me.Attached = True AndAlso Me.ParentCollection IsNot Nothing Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(strPropertyName, currentValue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("SourceType", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional the source type is shown in every view, empty or not,
                    ' unlike SourceID and Subsidy.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region " Property : SourceType_Manual "

    ''' <summary>
    ''' The per-type visibility properties below let each source type option be hidden on its own;
    ''' Conditional counts as visible for all of them.
    ''' </summary>
    Public ReadOnly Property SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Manual")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_TuitionCharge "


    Public ReadOnly Property SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_TuitionCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_Audition "


    Public ReadOnly Property SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Audition")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_EventCharge "


    Public ReadOnly Property SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_EventCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_StudyCharge "


    Public ReadOnly Property SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_StudyCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_ExamSessionCharge "


    Public ReadOnly Property SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_GroupMembershipExtra "


    Public ReadOnly Property SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_GroupMembershipExtra")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_EventExtra "


    Public ReadOnly Property SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_EventExtra")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_ExamSessionAccompanist "


    Public ReadOnly Property SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionAccompanist")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_DeliveryCharge "


    Public ReadOnly Property SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_DeliveryCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_GroupMembership "


    Public ReadOnly Property SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_GroupMembership")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_HireCharge "


    Public ReadOnly Property SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_HireCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_SchoolContract "


    Public ReadOnly Property SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_SchoolContract")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_TuitionSubsidy "


    Public ReadOnly Property SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_TuitionSubsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property : SourceType_HireSubsidy "


    Public ReadOnly Property SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_HireSubsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("SourceType")
            ' The built-in description is only used when no user-defined tooltip exists.
            If strToolTip = "" Then
                ' The language key SourceType_ToolTip lets a translation replace the whole
                ' multi-line text; the English default below lists each code and the record
                ' SourceID refers to for it.
                strToolTip = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "The sourceType indicates where the SourceID points to" & vbCrLf & vbCrLf &
                                                               "0- Manual Invoice and Points to Service Type" & vbCrLf &
                                                               "1 - Pupil Charge and points to PupilBillingPeriod" & vbCrLf &
                                                               "2 - Group Membership charge and points to GroupMemberBillingPeriod" & vbCrLf &
                                                               "3 - Hire charge line and points ResourceHireLoanBillingPeriod" & vbCrLf &
                                                               "4 - School Contract charge and points to  Provision 'TO DO" & vbCrLf &
                                                               "5 - TuitionSubsidy Line and Points to PupilBillingPeriod" & vbCrLf &
                                                               "6 - HireSubsidy Line and Points to ResourceHireLoanBillingPeriod" & vbCrLf &
                                                               "7 - Billing adjustment and points to BillingAdjustment" & vbCrLf &
                                                               "10 - Subscription line and points to SubscriptionMemberBillingPeriod" & vbCrLf &
                                                               "11 - Audition Charge and points to AuditionApplicant" & vbCrLf &
                                                               "12 - Event and Points to EventDelegate" & vbCrLf &
                                                               "13 - Study and Points to StudyMemberItem" & vbCrLf &
                                                               "15 - Exam Session and Points to ExamSessionApplicant")
            End If
            Return strToolTip
        End Get
    End Property

#Region " Property: Subsidy "
    ''' <summary>
    ''' The VSEditor attribute ties this property to the Subsidy column of tblDLInvoiceLine.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public Property Subsidy As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Subsidy.HasValue Then
                    Return Me.ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDLInvoiceLineViewModel IsNot Nothing Then
                ' As for SourceID, the lookup path reads the column by name and the setter ignores
                ' writes when there is no ItemModel.
                Return Me.LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of System.Guid))("Subsidy")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim strPropertyName As String = "Subsidy"
                ' The previous subsidy is kept before the change for PropertyModified.
                Dim currentValue As System.Nullable(Of System.Guid) = Me.ItemModel.Subsidy
                If Me.ChangePropertyValue(Me.ItemModel.Subsidy, value, strPropertyName) Then
                    Me.RaisePropertyChanged(strPropertyName)
                    Me.RaisePropertyChanged(strPropertyName & "_Visible")
                    ' Subsidy_SubsidyLK is raised as well so a bound lookup display is refreshed
                    ' when the subsidy link changes.
                    Me.RaisePropertyChanged(strPropertyName & "_SubsidyLK")
                End If
                ' Marking happens even when the assigned subsidy equals the current one.
                CType(Me.ItemModel, Tortenix.Core.BaseModel).MarkAsModified()
                If Me.Attached = True AndAlso Me.ParentCollection IsNot Nothing Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(strPropertyName, currentValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("Subsidy", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return strReturn
        End Get
    End Property

#End Region


End Class
