Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Every field here follows the same pattern: a setter that writes through ItemModel and flags
    ''' the change on the item, the view model and an attached parent collection; a getter with a
    ''' design-mode sample and an LKEventDelegateViewModel fallback; and label and tooltip texts
    ''' that prefer user settings over language strings.
    ''' </summary>
    Public Overrides Property Remission As Guid?
        Set(ByVal value As Guid?)
            ' With no ItemModel the assignment is dropped silently: nothing is stored, raised or
            ' marked modified.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue writes to ItemModel, so PropertyModified
                ' receives the value from before this assignment.
                Dim d_oldValue = ItemModel.Remission

                If ChangePropertyValue(ItemModel.Remission, value, NameOf(Remission)) Then
                    RaisePropertyChanged(NameOf(Remission))
                    ' The derived visibility and lookup properties are refreshed together with
                    ' Remission, and only when the value actually changed.
                    RaisePropertyChanged(NameOf(Remission_Visible))
                    RaisePropertyChanged(NameOf(Remission_RemissionLK))
                End If
                ' These steps run whether or not ChangePropertyValue reported a change, so
                ' assigning the current value still marks ItemModel and this view model as
                ' modified, sets the parent collection's flag when attached, and still calls
                ' PropertyModified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached, so it is not used when the view
                ' model is not attached.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(Remission), d_oldValue, True)
            End If
        End Set
        Get
            ' Unlike the other fields, Remission has no design-mode sample and no
            ' LKEventDelegateViewModel fallback: without ItemModel it is simply Nothing.
            Return ItemModel?.Remission
        End Get
    End Property

    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim ResultString = ""
            ' UserGetLabelDsc fills ResultString by reference; the language string is looked up
            ' only when it returns False, keyed by the property name and with the English text as
            ' the fallback.
            If UserGetLabelDsc(NameOf(Remission), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(Remission), "Remission")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(Remission))
            ' In Visual Basic a string compared with = "" is also equal when it is Nothing, so
            ' both a missing and an empty user tooltip fall back to the language string. The key
            ' is the property name plus _ToolTip, not the bare name used for the label.
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property RemissionAmt As Decimal
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.RemissionAmt

                ' RemissionAmt_Formatted is raised as well so formatted displays follow the new
                ' amount.
                If ChangePropertyValue(ItemModel.RemissionAmt, value, NameOf(RemissionAmt)) Then
                    RaisePropertyChanged(NameOf(RemissionAmt))
                    RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(RemissionAmt), d_oldValue, True)
            End If
        End Set
        Get
            ' Design surfaces get a fixed sample so bindings render without data; at run time this
            ' branch is skipped.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            ' Values come from ItemModel first, then from LKEventDelegateViewModel looked up by
            ' property name, and otherwise from the type's default.
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionAmt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' NameOf keeps the lookup key in step with the property name if it is renamed.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(RemissionAmt))
            Else
                ' Nothing converts to the Decimal default here, so with neither source the field
                ' reads 0 rather than an empty value.
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property RemissionAmt_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(RemissionAmt), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(RemissionAmt), "Remission Amt")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(RemissionAmt))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property SiblingDiscount As Decimal
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SiblingDiscount

                ' SiblingDiscount_Formatted is raised with the value so formatted displays stay in
                ' step.
                If ChangePropertyValue(ItemModel.SiblingDiscount, value, NameOf(SiblingDiscount)) Then
                    RaisePropertyChanged(NameOf(SiblingDiscount))
                    RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SiblingDiscount), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscount
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(SiblingDiscount))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(SiblingDiscount), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount), "Sibling Discount")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SiblingDiscount))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property SiblingDiscountType As String
        Set(ByVal value As String)
            ' A Nothing value is ignored and the stored type stays as it was; an empty string
            ' passes this check and is stored and flagged as a change like any other value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SiblingDiscountType

                ' Only SiblingDiscountType itself is raised; no formatted or visibility property
                ' is tied to it here.
                If ChangePropertyValue(ItemModel.SiblingDiscountType, value, NameOf(SiblingDiscountType)) Then
                    RaisePropertyChanged(NameOf(SiblingDiscountType))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SiblingDiscountType), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SiblingDiscountType Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountType
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(SiblingDiscountType))
            Else
                ' For a String, Nothing stays Nothing, so callers must handle a missing discount
                ' type.
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(SiblingDiscountType), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType), "Sibling Discount Type")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SiblingDiscountType))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property SiblingDiscountValue As Single
        Set(ByVal value As Single)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SiblingDiscountValue

                ' SiblingDiscountValue_Formatted is raised with the value so formatted displays
                ' stay in step.
                If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, NameOf(SiblingDiscountValue)) Then
                    RaisePropertyChanged(NameOf(SiblingDiscountValue))
                    RaisePropertyChanged(NameOf(SiblingDiscountValue_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SiblingDiscountValue), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountValue
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Single)(NameOf(SiblingDiscountValue))
            Else
                ' Nothing converts to the Single default, so with neither source the field reads
                ' 0.
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(SiblingDiscountValue), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountValue), "Sibling Discount Value")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SiblingDiscountValue))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property StartDate As Date?
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.StartDate

                ' StartDate_Formatted and StartDate_Visible are refreshed together with the date,
                ' and only when it actually changed.
                If ChangePropertyValue(ItemModel.StartDate, value, NameOf(StartDate)) Then
                    RaisePropertyChanged(NameOf(StartDate))
                    RaisePropertyChanged(NameOf(StartDate_Formatted))
                    RaisePropertyChanged(NameOf(StartDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(StartDate), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                ' An unset StartDate comes back as Nothing, never as a default Date.
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' Asking for Date? keeps an unset date as Nothing instead of turning it into the
                ' Date default.
                Return LKEventDelegateViewModel.GetValue(Of Date?)(NameOf(StartDate))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property StartDate_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(StartDate), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property StartDate_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(StartDate))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property Status As String
        Set(ByVal value As String)
            ' Nothing is ignored here as well, so Status cannot be cleared through this setter; an
            ' empty string is still stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.Status

                ' Status_Formatted is raised with Status; the Status_*_Visible flags are not.
                If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) Then
                    RaisePropertyChanged(NameOf(Status))
                    RaisePropertyChanged(NameOf(Status_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(Status), d_oldValue, True)
            End If
        End Set
        Get
            ' Fixed sample status for design surfaces only; it is not read from any data.
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(Status))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(Status), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            End If
            Return ResultString
        End Get
    End Property

#Region " Visibility checks "
    ''' <summary>
    ''' The Status setter does not raise these flags; in the shown code they depend only on the user
    ''' visibility setting for their key, not on the current Status value.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get

            ' Hide gives False, Show and Notspecified give True, and any other value falls to
            ' False, so each option is shown unless a user setting hides it. The key is Status_
            ' followed by the option name.
            Select Case UserCodeCheckVisibility("Status_Active")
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

    Public ReadOnly Property Status_EvaluationRequired_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status_EvaluationRequired")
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

    Public ReadOnly Property Status_Invited_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status_Invited")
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

    Public ReadOnly Property Status_OfferedPlace_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status_OfferedPlace")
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

    Public ReadOnly Property Status_RejectedPendingCancellation_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status_RejectedPendingCancellation")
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

    Public ReadOnly Property Status_UploadEvidence_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status_UploadEvidence")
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

    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Status_Waiting")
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

#End Region

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(Status))
            ' Same rule as the other tooltips: Nothing and "" both fall back to the Status_ToolTip
            ' language string.
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property Subsidy As Guid?
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.Subsidy

                ' Subsidy_Visible and Subsidy_SubsidyLK are refreshed together with Subsidy, and
                ' only when it actually changed.
                If ChangePropertyValue(ItemModel.Subsidy, value, NameOf(Subsidy)) Then
                    RaisePropertyChanged(NameOf(Subsidy))
                    RaisePropertyChanged(NameOf(Subsidy_Visible))
                    RaisePropertyChanged(NameOf(Subsidy_SubsidyLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(Subsidy), d_oldValue, True)
            End If
        End Set
        Get
            ' Design surfaces get a fixed Guid sample instead of Nothing; at run time the branch
            ' is skipped.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' An unset Subsidy comes back as Nothing, so a bound lookup shows no selection.
                If ItemModel.Subsidy.HasValue Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)(NameOf(Subsidy))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(Subsidy), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(Subsidy), "Subsidy")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(Subsidy))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides Property SubsidyAmt As Decimal
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SubsidyAmt

                ' SubsidyAmt_Formatted is raised with the amount so formatted displays stay in
                ' step.
                If ChangePropertyValue(ItemModel.SubsidyAmt, value, NameOf(SubsidyAmt)) Then
                    RaisePropertyChanged(NameOf(SubsidyAmt))
                    RaisePropertyChanged(NameOf(SubsidyAmt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SubsidyAmt), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SubsidyAmt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(SubsidyAmt))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(SubsidyAmt), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SubsidyAmt), "Subsidy Amt")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SubsidyAmt))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
            End If
            Return ResultString
        End Get
    End Property


    Public Overrides Property Tags As String
        Set(ByVal value As String)
            ' Nothing is ignored, so Tags cannot be cleared to Nothing through this setter; an
            ' empty string still replaces the current tags.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.Tags

                ' Only Tags itself is raised; nothing else is derived from it here.
                If ChangePropertyValue(ItemModel.Tags, value, NameOf(Tags)) Then
                    RaisePropertyChanged(NameOf(Tags))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(Tags), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(Tags))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(Tags), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(Tags), "Tags")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(Tags))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return ResultString
        End Get
    End Property
    Public Overrides Property VATCode As Guid?
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.VATCode

                ' VATCode_Visible and VATCode_VATCodeLK are refreshed together with VATCode, and
                ' only when it actually changed.
                If ChangePropertyValue(ItemModel.VATCode, value, NameOf(VATCode)) Then
                    RaisePropertyChanged(NameOf(VATCode))
                    RaisePropertyChanged(NameOf(VATCode_Visible))
                    RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATCode), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' An unset VATCode comes back as Nothing, so a bound lookup shows no selection.
            If ItemModel IsNot Nothing Then
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)(NameOf(VATCode))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(VATCode), ResultString) = False Then
                ' The fallback text matches the property name, unlike the spaced labels of the
                ' other fields.
                ResultString = XperiosLanguage.GetLanguageString(NameOf(VATCode), "VATCode")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(VATCode))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return ResultString
        End Get
    End Property


End Class
