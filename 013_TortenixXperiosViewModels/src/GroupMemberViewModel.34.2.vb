' Adds read-only invoice-line paid-value properties and a group lookup to the group member view
' model, each backed by lookup view models rather than stored data. The paid value comes from the
' invoice-line lookup and drives its own formatted text, label and visibility. The group lookup is
' resolved from the owning group when there is one, otherwise from a lookup list on the parent
' collection or on the member itself, and is cached until GroupID changes. GroupID_DisplayName
' reads through that same resolution, so both follow the same rules for a missing group.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

Partial Public Class GroupMemberViewModel

#Region " Emitted Properties "

#Region " Term ID_SourceType_TuitionCharge "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_Audition "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_EventCharge "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_StudyCharge "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_ExamSessionCharge "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_GroupMembershipExtra "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_EventExtra "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_ExamSessionAccompanist "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_DeliveryCharge "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_GroupMembership "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_HireCharge "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_SchoolContract "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_TuitionSubsidy "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceType_HireSubsidy "

#Region " Visibility "

#Region " Visible "


#End Region

#End Region

#End Region

#Region " Term ID_SourceID "

#Region " Value "


#End Region

#Region " Display "


#End Region

#Region " Visibility "


#End Region

#End Region

#Region " Term ID_ActivityRate "

#Region " Value "


#End Region

#Region " Display "


#End Region

#Region " Visibility "


#End Region

#End Region

#Region " Term ID_PupilID "

#Region " Value "


#End Region

#Region " Display "


#End Region

#Region " Visibility "


#End Region

#End Region

#Region " Term ID_PaidValue "

#Region " Value "

    ' @ModelProperty(MigrationSource, MigrationSource.Value)
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term6InvoiceLineID_PaidValue As Decimal
        Get
            ' In design mode a fixed 1 is returned, so designers show a nonzero amount and the
            ' Properties-mode visibility check below shows the field.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim oLK = Me.Term6InvoiceLineID_DLInvoiceLineLK
                If oLK Is Nothing Then
                    ' In a Decimal property, Nothing converts to 0D, so a missing invoice line
                    ' reads as zero paid and, in Properties view, hides the field.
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
            ' When the user hook returns True, sFormatted is returned as the hook left it; only
            ' otherwise is the default currency format applied.
            If UserGetFormattedValue("Term6InvoiceLineID_PaidValue", sFormatted) Then
            Else
                ' The "c" specifier formats with the current culture's currency symbol and decimal
                ' places, so 0D is also shown as a currency amount.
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
                ' Falls back to the language string keyed "PaidValue", with "Paid Value" as the
                ' default text.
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
            ' The hook decides first: Ignored hides the field, Allowed shows it, and only
            ' Processed applies the rules below.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityIgnored
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityAllowed
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityProcessed
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Properties
                            ' In Properties view a zero paid value hides the field, whether it is
                            ' a real zero or a missing lookup. Every other view mode shows it.
                            If Term6InvoiceLineID_PaidValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value not matched above, which hides the field.
            Return False
        End Get
    End Property

#End Region

#End Region

#Region " Term ID_Reference "

#Region " Value "


#End Region

#Region " Display "


#End Region

#Region " Visibility "


#End Region

#End Region

#End Region

#Region " Sub Object GroupID_GroupLK "

    ''' <summary>
    ''' Caches the last resolved group item. It is reused only while its ID still equals GroupID.
    ''' </summary>
    Private m_GroupID_GroupLK As LKGroupViewModel
    Public Property GroupID_GroupLK As LKGroupViewModel
        Get
            If Me.ParentCollection?.ParentUpdateableViewModel IsNot Nothing Then
                ' The type test is exact, so a subclass of GroupViewModel does not take this
                ' shortcut. It falls through to the list lookups below instead.
                If Me.ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(GroupViewModel) Then
                    Dim oGroup = DirectCast(Me.ParentCollection.ParentUpdateableViewModel, GroupViewModel)
                    Return oGroup.LKGroupViewModel
                End If
            End If
            ' With a parent collection, only the collection's GroupLK list is searched, so a
            ' missing list there yields Nothing even if the member has its own list.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.GroupLK Is Nothing Then
                Return Nothing
            End If
            ' Without a parent collection, the member's own GroupLK list is the only source.
            If Me.ParentCollection Is Nothing AndAlso
               Me.GroupLK Is Nothing Then
                Return Nothing
            End If
            ' After GroupID changes, the cached item no longer matches and the list is scanned
            ' again on the next read.
            If m_GroupID_GroupLK Is Nothing OrElse
               m_GroupID_GroupLK.ID <> Me.GroupID Then
                ' The scan stops at the first item whose ID equals GroupID. If no item matches,
                ' the field is left as Nothing.
                m_GroupID_GroupLK = Nothing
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
            ' Assigning Nothing only clears the cache and leaves GroupID unchanged, so the next
            ' read may scan the list and find the item again.
            m_GroupID_GroupLK = value
            If m_GroupID_GroupLK IsNot Nothing Then
                ' GroupID and the modified flag change only when the new item has a different ID,
                ' so assigning the current group marks nothing as changed.
                If Me.GroupID <> m_GroupID_GroupLK.ID Then
                    Me.GroupID = m_GroupID_GroupLK.ID
                    ' An attached member reports the change through its parent collection's
                    ' Modified flag; a detached one sets its own.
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
            ' Design mode shows a placeholder instead of resolving a group.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Goes through the GroupID_GroupLK getter, so the name follows its parent-group
                ' shortcut, its list search and its cache.
                Dim oLK = Me.GroupID_GroupLK
                If oLK Is Nothing Then
                    ' No matching group, or a missing lookup list, gives a Nothing display name
                    ' rather than an empty string.
                    Return Nothing
                Else
                    Return oLK.DisplayName
                End If
            End If

        End Get

    End Property

#Region " Term GroupID_GroupDsc "


#Region " Display "


#End Region

#Region " Visibility "


#End Region

#End Region


#Region " Display "


#End Region

#Region " Visibility "


#End Region


#Region " Display "


#End Region

#Region " Visibility "


#End Region


#Region " Display "


#End Region

#Region " Visibility "


#End Region


#Region " Display "


#End Region

#Region " Visibility "


#End Region


#Region " Display "


#End Region

#Region " Visibility "


#End Region

#End Region

End Class
