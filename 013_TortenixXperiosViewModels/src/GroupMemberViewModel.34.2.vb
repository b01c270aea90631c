Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " Emitted Properties "

#Region " Term ID_SourceType_TuitionCharge "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            ' User code decides first: Ignored hides the field, Allowed shows it, and Processed
            ' applies the default rule. For this source-type flag the default rule always shows
            ' it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            ' Reached for any result not listed above, which hides the field.
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_Audition "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_EventCharge "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_StudyCharge "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_ExamSessionCharge "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_GroupMembershipExtra "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_EventExtra "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_ExamSessionAccompanist "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_DeliveryCharge "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_GroupMembership "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_HireCharge "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_SchoolContract "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_TuitionSubsidy "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceType_HireSubsidy "

#Region " Visibility "

#Region " Visible "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            ' Same rule as the tuition-charge flag: hidden only when user code returns Ignored or
            ' an unlisted result.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Term ID_SourceID "

#Region " Value "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term6InvoiceLineID_SourceID As Guid?
        Get
            ' Design mode returns a fixed placeholder without touching the invoice line lookup, so
            ' the designer can render the field without data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local, so the Nothing check and the member read
                ' use the same object.
                Dim oLK = Me.Term6InvoiceLineID_DLInvoiceLineLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.SourceID
                End If
            End If

        End Get

    End Property

#End Region

#Region " Display "

    Public ReadOnly Property Term6InvoiceLineID_SourceID_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc fills sLabel and returns True when user settings supply a label. The
            ' empty Then branch keeps that label, and only the Else falls back.
            If UserGetLabelDsc("Term6InvoiceLineID_SourceID", sLabel) Then
            Else
                ' Falls back to the language string keyed "SourceID", with "Source ID" passed as
                ' the default text.
                sLabel = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible As Boolean
        Get
            ' Processed applies the default rule. In the Properties view an empty value is hidden,
            ' and in every other view mode the field is shown.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Nothing here means either no linked invoice line or a line without a
                            ' source.
                            If Term6InvoiceLineID_SourceID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region " Term ID_ActivityRate "

#Region " Value "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oLK = Me.Term6InvoiceLineID_DLInvoiceLineLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.ActivityRate
                End If
            End If

        End Get

    End Property

#End Region

#Region " Display "

    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            ' Processed hides an empty activity rate in the Properties view only. Other view modes
            ' always show it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Nothing here means either no linked invoice line or a line without
                            ' an activity rate.
                            If Term6InvoiceLineID_ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region " Term ID_PupilID "

#Region " Value "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term6InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oLK = Me.Term6InvoiceLineID_DLInvoiceLineLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.PupilID
                End If
            End If

        End Get

    End Property

#End Region

#Region " Display "

    Public ReadOnly Property Term6InvoiceLineID_PupilID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_PupilID", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible As Boolean
        Get
            ' Processed hides an empty pupil in the Properties view only. Other view modes always
            ' show it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Nothing here means either no linked invoice line or a line without a
                            ' pupil.
                            If Term6InvoiceLineID_PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region " Term ID_PaidValue "

#Region " Value "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term6InvoiceLineID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-zero design-mode amount keeps the field visible in the Properties view,
                ' since zero would hide it.
                Return 1D
            Else
                Dim oLK = Me.Term6InvoiceLineID_DLInvoiceLineLK
                If oLK Is Nothing Then
                    ' PaidValue is a non-nullable Decimal, so Nothing becomes 0D here. Without an
                    ' invoice line the amount reads as zero, the same as a line with nothing paid.
                    Return Nothing
                Else
                    Return oLK.PaidValue
                End If
            End If

        End Get

    End Property

#End Region

#Region " Format "

    Public ReadOnly Property Term6InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' A user-supplied format wins, following the same pattern as the labels.
            If UserGetFormattedValue("Term6InvoiceLineID_PaidValue", sFormatted) Then
            Else
                ' Without a user-supplied format, the value uses the current culture's currency
                ' format. For example, 12.5 shows as "£12.50" under en-GB and "$12.50" under
                ' en-US. A missing invoice line therefore shows a formatted zero rather than a
                ' blank.
                sFormatted = String.Format("{0:c}", Term6InvoiceLineID_PaidValue)
            End If
            Return sFormatted

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_PaidValue_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_PaidValue", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_PaidValue_Visible As Boolean
        Get
            ' Processed hides a zero amount in the Properties view only. Other view modes show it
            ' even when zero.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' In the Properties view a zero amount hides the field. This covers
                            ' both a missing invoice line and a line with nothing paid, since both
                            ' read as 0.
                            If Term6InvoiceLineID_PaidValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region " Term ID_Reference "

#Region " Value "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term6InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"
            Else
                Dim oLK = Me.Term6InvoiceLineID_DLInvoiceLineLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.Reference
                End If
            End If

        End Get

    End Property

#End Region

#Region " Display "

    Public ReadOnly Property Term6InvoiceLineID_Reference_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Reference", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property Term6InvoiceLineID_Reference_Visible As Boolean
        Get
            ' Processed hides a blank or missing reference in the Properties view only.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' In VB a string comparison with "" is also True for Nothing. This
                            ' hides both a missing invoice line and a blank reference.
                            If Term6InvoiceLineID_Reference = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Sub Object GroupID_GroupLK "

    Private m_GroupID_GroupLK As LKGroupViewModel
    Public Property GroupID_GroupLK As LKGroupViewModel
        Get
            ' When this member sits under a GroupViewModel, that parent is the group, so its own
            ' lookup is returned directly. Neither the lookup list nor the cached field is
            ' consulted on this path.
            If Me.ParentCollection?.ParentUpdateableViewModel IsNot Nothing Then
                ' The test compares the exact runtime type with Is, so a type derived from
                ' GroupViewModel does not take this shortcut and falls through to the list lookup
                ' below.
                If Me.ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(GroupViewModel) Then
                    Dim oGroup = DirectCast(Me.ParentCollection.ParentUpdateableViewModel, GroupViewModel)
                    Return oGroup.LKGroupViewModel
                End If
            End If
            ' With a parent collection, the group list comes only from that collection. If its
            ' list is Nothing the result is Nothing, even when a group was cached or set earlier.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.GroupLK Is Nothing Then
                Return Nothing
            End If
            ' A member without a parent collection uses its own GroupLK list instead. Both early
            ' exits return before the cached field is read.
            If Me.ParentCollection Is Nothing AndAlso
               Me.GroupLK Is Nothing Then
                Return Nothing
            End If
            ' The cached lookup is reused only while its ID still equals GroupID. Changing GroupID
            ' elsewhere makes the next read search the list again instead of returning the earlier
            ' group.
            If m_GroupID_GroupLK Is Nothing OrElse
               m_GroupID_GroupLK.ID <> Me.GroupID Then
                ' The scan stops at the first item whose ID equals GroupID. If no item matches,
                ' the field keeps whatever it held before the scan.
                If Me.ParentCollection IsNot Nothing Then
                    For Each oItem In Me.ParentCollection.GroupLK
                        If oItem.ID = Me.GroupID Then
                            m_GroupID_GroupLK = oItem
                            Exit For
                        End If
                    Next
                Else
                    For Each oItem In Me.GroupLK
                        If oItem.ID = Me.GroupID Then
                            m_GroupID_GroupLK = oItem
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_GroupID_GroupLK

        End Get
        Set(value As LKGroupViewModel)
            ' Assigning Nothing only clears the cached lookup. GroupID keeps its value, so the
            ' next read searches the list by that ID again.
            m_GroupID_GroupLK = value
            If m_GroupID_GroupLK IsNot Nothing Then
                ' GroupID and the modified flag change only when the new group has a different ID,
                ' so assigning the current group again marks nothing as changed.
                If Me.GroupID <> m_GroupID_GroupLK.ID Then
                    Me.GroupID = m_GroupID_GroupLK.ID
                    ' An attached member reports the change on its parent collection, so
                    ' ParentCollection must be set whenever Attached is True. A member that is not
                    ' attached marks itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If

        End Set
    End Property

    '*------------------------------------------------------------------
    '*  15/10/2025 14:18
    '*  Get Display
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_DisplayName As String
        Get
            ' The fixed placeholder lets the designer render the name without a group lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' GroupID_GroupLK may scan the group list, so it is read once and the result
                ' reused for the check and the member read.
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.DisplayName
                End If
            End If

        End Get

    End Property

#Region " Term GroupID_GroupDsc "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            Else
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.GroupDsc
                End If
            End If

        End Get

    End Property

#Region " Display "

    Public ReadOnly Property GroupID_GroupDsc_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("GroupID_GroupDsc", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
        Get
            ' Processed hides a blank or missing group description in the Properties view only.
            Select Case UserCodeCheckVisibility("GroupID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' As with the reference, = "" treats Nothing as empty, so the
                            ' description is also hidden when no group is found.
                            If GroupID_GroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    ' Guid is not nullable, so Nothing returns Guid's default value rather than a
                    ' null. A missing group cannot be told apart from that value through this
                    ' property.
                    Return Nothing
                Else
                    Return oLK.ServiceType
                End If
            End If

        End Get

    End Property

#Region " Display "

    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("GroupID_ServiceType", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Both view modes show this field. Unlike the nullable fields, the
                            ' Properties view has no empty check, so the field stays visible even
                            ' when no group is found.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    ' As with ServiceType, a missing group yields Guid's default value, not
                    ' Nothing.
                    Return Nothing
                Else
                    Return oLK.CentreID
                End If
            End If

        End Get

    End Property

#Region " Display "

    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("GroupID_CentreID", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Always shown once processed. A missing group still displays the
                            ' non-nullable default here.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is non-null, so the Properties view keeps the field
                ' visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.Genre
                End If
            End If

        End Get

    End Property

#Region " Display "

    Public ReadOnly Property GroupID_Genre_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("GroupID_Genre", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_Genre_Visible As Boolean
        Get
            ' Processed hides a missing genre in the Properties view only.
            Select Case UserCodeCheckVisibility("GroupID_Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Genre is nullable, so the Properties view hides it both when no
                            ' group is found and when the group has no genre.
                            If GroupID_Genre Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Boolean cannot hold Nothing, so design mode and a missing group both give False.
                ' Neither can be told apart from a group whose flag is False.
                Return Nothing
            Else
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.UsePart
                End If
            End If

        End Get

    End Property

#Region " Display "

    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("GroupID_UsePart", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UsePart")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Always shown once processed, even when the False comes from a
                            ' missing group.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with UsePart, design mode and a missing group both read as False.
                Return Nothing
            Else
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    Return Nothing
                Else
                    Return oLK.UseMemberNo
                End If
            End If

        End Get

    End Property

#Region " Display "

    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("GroupID_UseMemberNo", sLabel) Then
            Else
                sLabel = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            End If
            Return sLabel

        End Get
    End Property

#End Region

#Region " Visibility "

    '*------------------------------------------------------------------
    '*  26/06/2022 07:22
    '*  Visibility
    '*------------------------------------------------------------------
    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' Always shown once processed, even when the False comes from a
                            ' missing group.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
