Imports Microsoft.CodeAnalysis.VisualBasic.Syntax
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreConfig
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Every _Visible property here follows this rule. False and True are user overrides that win
    ''' outright. Dependent shows the field in every mode except View, where it shows only when the
    ''' field holds a value. Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty, so under Dependent a zero count is hidden in View
                        ' mode.
                        If Me.DiscountCodeID_NoOfUses = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            ' In design mode a sample value is returned, so no discount code needs to be loaded. A
            ' non-zero sample also keeps this field visible under Dependent in View mode.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return DiscountCodeID_DiscountCodeLK?.NoUsed
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            ' Label order: a user-defined label for this field wins. Otherwise the language string
            ' for the key is used, with the given text passed as its default. Every _Label
            ' property here follows this order.
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_NoUsed", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("NoUsed", "No Used")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_NoUsed = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            Return DiscountCodeID_DiscountCodeLK?.Email
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Email", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a string to "" with = also matches Nothing.
                        ' So a missing discount code hides the field in View mode, just as a blank
                        ' email does.
                        If Me.DiscountCodeID_Email = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ServiceType", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For these Guid? fields only Nothing counts as empty. Any Guid value
                        ' keeps the field visible.
                        If Me.DiscountCodeID_ServiceType Is Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ActivitySection Is Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ActivityLevel Is Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.Audition
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Audition", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Audition", "Audition")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_Audition Is Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ExamSession
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ExamSession", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ExamSession Is Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.EventID
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_EventID", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_EventID Is Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return DiscountCodeID_DiscountCodeLK?.Archive
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Archive", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    ' Under Dependent the archive flag is shown in every mode, View included,
                    ' whatever its value. The ledger code archive flag below follows the same
                    ' rule.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            ' Inside a collection owned by a LedgerCodeViewModel, the owner's own lookup is
            ' returned directly and the cache below is neither read nor updated. The check
            ' compares exact types, so a subclass of LedgerCodeViewModel falls through to the list
            ' search.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(LedgerCodeViewModel) Then
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
            End If
            ' Inside a collection, only the collection's shared list is searched. This item's own
            ' LedgerCodeLK is used only when there is no collection. A missing list in either case
            ' yields Nothing.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.LedgerCodeLK Is Nothing Then Return Nothing
            If Me.ParentCollection Is Nothing AndAlso Me.LedgerCodeLK Is Nothing Then Return Nothing
            ' The list is searched only when nothing is cached or LedgerCode now names another ID.
            ' Otherwise the cached item is reused without a search.
            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> Me.LedgerCode Then

                If Me.ParentCollection IsNot Nothing Then
                    For Each Item In Me.ParentCollection.LedgerCodeLK
                        ' Exit For makes the first item with a matching ID win if the list holds
                        ' duplicates.
                        If Item.ID = Me.LedgerCode Then
                            m_LedgerCode_LedgerCodeLK = Item
                            Exit For
                        End If
                    Next
                Else
                    For Each Item In Me.LedgerCodeLK
                        If Item.ID = Me.LedgerCode Then
                            m_LedgerCode_LedgerCodeLK = Item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_LedgerCode_LedgerCodeLK
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' The value is stored even when it is Nothing. LedgerCode is rewritten, and the change
            ' flagged, only when a non-Nothing item carries a different ID.
            m_LedgerCode_LedgerCodeLK = value
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso Me.LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                Me.LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                ' While attached, the change is recorded on the parent collection rather than on
                ' this item, so ParentCollection must be set whenever Attached is True. The pupil
                ' setter below follows the same rule.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_DisplayName As String
        Get
            ' Outside design mode this is Nothing while no ledger code is found.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Return LedgerCode_LedgerCodeLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LedgerCodeDsc Value)"
            Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("LedgerCode_LedgerCodeDsc", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the email, both Nothing and "" hide this field in View mode.
                        If Me.LedgerCode_LedgerCodeDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LedgerCodeRef Value)"
            Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("LedgerCode_LedgerCodeRef", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.LedgerCode_LedgerCodeRef = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            ' The sample value 10 makes the designer show "Asset" for the formatted type.
            If Bootstrapper.IsDesignMode = True Then Return 10
            Return LedgerCode_LedgerCodeLK?.LedgerCodeType
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Me.UserGetFormattedValue("LedgerCode_LedgerCodeType", formattedValue) = True Then Return formattedValue
            ' Example: type 10 gives "Asset" and 60 gives "Income". Any other value, 0 included,
            ' gives "". A user-formatted value for this field overrides both.
            Select Case Me.LedgerCode_LedgerCodeType
                Case 10 : Return "Asset"
                Case 60 : Return "Income"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("LedgerCode_LedgerCodeType", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A type of 0 counts as empty, so under Dependent it is hidden in View
                        ' mode.
                        If Me.LedgerCode_LedgerCodeType = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' Under Dependent the Asset option is shown in every mode. The Income option below
                ' follows the same rule.
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LedgerCode_LedgerCodeLK?.Archive
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("LedgerCode_Archive", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dependent
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This loads by AccountID, not PupilID, so AccountID must hold a value whenever
    ''' EnsureAccountLkLoaded is set, because .Value on an empty nullable throws
    ''' InvalidOperationException. With no loader set, the task completes without doing anything.
    ''' </summary>
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        If Me.EnsureAccountLkLoaded IsNot Nothing Then Await Me.EnsureAccountLkLoaded.EnsureLoadedAsync(Me.AccountID.Value, True)
    End Function

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            ' Clearing PupilID also clears the cached pupil, so a stale pupil is never returned
            ' once the ID is gone.
            If Me.PupilID Is Nothing Then
                m_PupilID_PupilLK = Nothing
            ElseIf m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> Me.PupilID Then
                ' The load is started and not awaited, so this read returns whatever is cached
                ' now, often Nothing, and never assigns the loaded pupil itself. Every read while
                ' the cache is empty or holds another pupil starts another load, and exceptions
                ' from that load do not reach the caller.
                Task.Run(AddressOf EnsurePupilID_PupilLKLoadedAsync)
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            m_PupilID_PupilLK = value
            ' Assigning Nothing stores Nothing but leaves PupilID as it was. A Nothing PupilID
            ' counts as different, so the first pupil assigned always sets the ID and flags a
            ' change. Assigning the same pupil again flags nothing.
            If m_PupilID_PupilLK IsNot Nothing AndAlso (PupilID Is Nothing OrElse PupilID <> m_PupilID_PupilLK.ID) Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached = True Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property

End Class
