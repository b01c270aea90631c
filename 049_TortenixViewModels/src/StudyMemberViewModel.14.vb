' Exposes, for one study-member row, a read-only projection of a linked previous study-member
' record plus the activity-level values that a shared pupil activity list reads. Each
' previous-member field comes as a family: a value getter that reads through
' PreviousStudyMember_StudyMemberLK (or returns fixed sample data in design mode), an optional
' _Formatted string, a _Label resolved first through UserGetLabelDsc and then
' EnsembleViewModel.GetTextString, and a _Visible flag resolved through UserCodeCheckVisibility
' and ViewMode. The Activity overrides choose between the LKStudyMemberViewModel lookup, the full
' item model and the current invoice list entry, depending on which is present. Totals are summed
' from the contained StudyMemberItemViewModelCollection, and setters raise change notifications
' only when ChangePropertyValue reports a change.
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy


Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel


#Region " Contained view models "

#End Region

#Region " Previous study member "

    ''' <summary>
    ''' Label resolution has two steps. UserGetLabelDsc is asked with the prefixed name, and only if
    ''' it returns False is the text looked up by the unprefixed key "InviteDate" with an English
    ''' default. Because the fallback key has no prefix, this label shares its text entry with any
    ''' other field that uses the same key.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_InviteDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_InviteDate", dsc) Then dsc = EnsembleViewModel.GetTextString("InviteDate", "Invite Date")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility has three cases: an explicit Hidden or Visible from UserCodeCheckVisibility wins
    ''' outright, and Auto shows the field unless the view is in View mode and the date is empty.
    ''' For example, Auto plus View mode plus a date with no value gives False, while the same empty
    ''' date in any other mode gives True. Any unrecognised result hides the field.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_InviteDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PreviousStudyMember_InviteDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode a fixed sample date is returned so designers have something to render.
    ''' Otherwise the null-conditional read yields Nothing when no previous-member lookup is loaded,
    ''' which the _Formatted and _Visible properties treat as empty.
    ''' </summary>
    <VSEditor("tblStudyMember", "AcceptDate")>
    Public ReadOnly Property PreviousStudyMember_AcceptDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.AcceptDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' A custom formatter gets first chance. The built-in fallback formats only when a date is
    ''' present, so a missing date yields an empty string rather than an exception.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_AcceptDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not Me.UserGetFormattedValue("PreviousStudyMember_AcceptDate", formatted) Then
                ' The pattern gives a two-digit day, the abbreviated month name taken from the UI
                ' culture, and a two-digit year, so month names follow the user's interface
                ' language.
                If PreviousStudyMember_AcceptDate.HasValue Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_AcceptDate)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The same two-step label lookup as the invite date, using the key "AcceptDate".
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_AcceptDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_AcceptDate", dsc) Then dsc = EnsembleViewModel.GetTextString("AcceptDate", "Accept Date")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In View mode under Auto, the field is hidden when AcceptDate has no value, which includes
    ''' the case where the previous-member lookup is missing.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_AcceptDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_AcceptDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PreviousStudyMember_AcceptDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps the field at 10000 characters. The getter returns Nothing when the
    ''' lookup is missing, and the design-mode sample is a placeholder text.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
    Public ReadOnly Property PreviousStudyMember_OfferInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OfferInfo Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.OfferInfo
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_OfferInfo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_OfferInfo", dsc) Then dsc = EnsembleViewModel.GetTextString("OfferInfo", "Offer Info")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' For string fields the Auto emptiness test is a VB string comparison with "", which also
    ''' holds for Nothing, so a missing lookup hides the field in View mode just as a blank value
    ''' does.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_OfferInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_OfferInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_OfferInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read through the lookup in the same way as AcceptDate, and Nothing when no previous member
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestDate")>
    Public ReadOnly Property PreviousStudyMember_ChangeRequestDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.ChangeRequestDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same culture-aware short date fallback as AcceptDate, empty when there is no change
    ''' request date.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not Me.UserGetFormattedValue("PreviousStudyMember_ChangeRequestDate", formatted) Then
                If PreviousStudyMember_ChangeRequestDate.HasValue Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_ChangeRequestDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ChangeRequestDate", dsc) Then dsc = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in View mode, the field is hidden only when the change request date has no value.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PreviousStudyMember_ChangeRequestDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing without a lookup. The 10000-character limit on the attribute matches
    ''' OfferInfo.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=10000)>
    Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.ChangeRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ChangeRequestInfo", dsc) Then dsc = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In View mode, both Nothing and an empty string hide this field under Auto, because VB treats
    ''' them as equal to "".
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_ChangeRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the lookup record's own link to the member before it, so following it walks one step
    ''' further back in the chain.
    ''' </summary>
    <VSEditor("tblStudyMember", "PreviousStudyMember")>
    Public ReadOnly Property PreviousStudyMember_PreviousStudyMember As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PreviousStudyMember_StudyMemberLK?.PreviousStudyMember
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PreviousStudyMember_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_PreviousStudyMember", dsc) Then dsc = EnsembleViewModel.GetTextString("PreviousStudyMember", "Previous Study Member")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in View mode, the field is hidden when the earlier link has no value.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_PreviousStudyMember_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PreviousStudyMember_PreviousStudyMember.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the member fields above, this one is declared against the study table, but it is
    ''' still read from the same lookup object.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public ReadOnly Property PreviousStudyMember_StudyDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StudyDsc Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.StudyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_StudyDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_StudyDsc", dsc) Then dsc = EnsembleViewModel.GetTextString("StudyDsc", "Study")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In View mode a blank or missing study description hides the field under Auto.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_StudyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_StudyDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblStudy", "ServiceType")>
    Public ReadOnly Property PreviousStudyMember_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup's ServiceType is coalesced to Guid.Empty, so this property never
                ' returns Nothing even when no previous member is loaded.
                Return If(PreviousStudyMember_StudyMemberLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ServiceType", dsc) Then dsc = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other Auto cases, this one has no emptiness test, because the Guid value cannot
    ''' be Nothing. Both branches return True, so only an explicit Hidden or an unrecognised result
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared against the contact table and limited to 30 characters. The getter returns Nothing
    ''' when the lookup is absent.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PreviousStudyMember_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FirstName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_FirstName", dsc) Then dsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in View mode, the field is hidden when the first name is blank or missing.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as FirstName: contact table, a 30-character limit, and Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PreviousStudyMember_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LastName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LastName", dsc) Then dsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in View mode, the field is hidden when the last name is blank or missing.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PreviousStudyMember_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The Boolean from the lookup is coalesced to False, so a missing previous member
                ' reads as communication not blocked.
                Return If(PreviousStudyMember_StudyMemberLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_BlockAllCommunication", dsc) Then dsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Like ServiceType, the Auto branch has nothing to test for emptiness. A False flag is still
    ''' shown, and only Hidden or an unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "TransValue")>
    Public ReadOnly Property PreviousStudyMember_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                ' A missing lookup gives 0D, and the View-mode visibility test below treats that
                ' the same as a real zero amount.
                Return If(PreviousStudyMember_StudyMemberLK?.TransValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_TransValue_Formatted As String
        Get
            Dim formatted As String = ""
            ' When no custom format is supplied, "{0:c}" uses the current culture's currency
            ' pattern. For example, 1234.5 becomes 1,234.50 with that culture's symbol and
            ' separators. Note this uses CurrentCulture, not the UI culture that the date fields
            ' use.
            If Not Me.UserGetFormattedValue("PreviousStudyMember_TransValue", formatted) Then formatted = String.Format("{0:c}", PreviousStudyMember_TransValue)
            Return formatted
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_TransValue_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_TransValue", dsc) Then dsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in View mode, a zero amount hides the field, so an unpaid or unloaded previous
    ''' member shows no transaction value.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_TransValue = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "PaidValue")>
    Public ReadOnly Property PreviousStudyMember_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                ' Coalesced to 0D when no lookup is loaded, the same as TransValue.
                Return If(PreviousStudyMember_StudyMemberLK?.PaidValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PaidValue_Formatted As String
        Get
            Dim formatted As String = ""
            ' Uses the same culture currency fallback as TransValue. Zero still formats, for
            ' example as 0.00 with the currency symbol.
            If Not Me.UserGetFormattedValue("PreviousStudyMember_PaidValue", formatted) Then formatted = String.Format("{0:c}", PreviousStudyMember_PaidValue)
            Return formatted
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PaidValue_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_PaidValue", dsc) Then dsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Auto in View mode, a zero paid value hides the field.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_PaidValue = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Design mode "

    ''' <summary>
    ''' Each read builds a fresh instance with an empty collection and an empty model, so designers
    ''' get a bindable object with no data access. The value-level getters return their sample data
    ''' because Bootstrapper.isDesignMode is checked there, not here.
    ''' </summary>
    Public Shared ReadOnly Property StudyMemberViewModel_DesignMode As StudyMemberViewModel
        Get
            Dim vm As New StudyMemberViewModel(New StudyMemberViewModelCollection(), True)
            Dim model As New StudyMemberModel()
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

#End Region

#Region " Contained view model properties "

    ''' <summary>
    ''' The backing field is replaced and a notification raised only when ChangePropertyValue
    ''' reports a different value, so assigning the same collection again is silent.
    ''' </summary>
    Public Property WebLinkViewModelCollection As WebLinkViewModelCollection
        Get
            Return m_WebLinkViewModelCollection
        End Get
        Set(value As WebLinkViewModelCollection)
            If ChangePropertyValue(m_WebLinkViewModelCollection, value, "") Then RaisePropertyChanged("WebLinkViewModelCollection")
        End Set
    End Property

    ''' <summary>
    ''' The item collection set here is the source that TotalCharge and TotalDiscount iterate. Those
    ''' totals are computed on read, and this setter raises no notification for them.
    ''' </summary>
    Public Property StudyMemberItemViewModelCollection As StudyMemberItemViewModelCollection
        Get
            Return m_StudyMemberItemViewModelCollection
        End Get
        Set(value As StudyMemberItemViewModelCollection)
            If ChangePropertyValue(m_StudyMemberItemViewModelCollection, value, "") Then RaisePropertyChanged("StudyMemberItemViewModelCollection")
        End Set
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' This is a UI state flag for the change-request section. It notifies only on an actual
    ''' change.
    ''' </summary>
    Public Property ChangeRequests_IsExpanded As Boolean
        Get
            Return m_ChangeRequests_IsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ChangeRequests_IsExpanded, value, "") Then RaisePropertyChanged("ChangeRequests_IsExpanded")
        End Set
    End Property

    Public ReadOnly Property ShowFeeDetail As Boolean
        Get
            ' Fee detail is offered only once the member has an invoice transaction ID.
            Return InvoiceTransID.HasValue
        End Get
    End Property

    ''' <summary>
    ''' Sums TotalCharge over every item in vmList. A missing collection and an empty list both give
    ''' 0. For example, items charging 10.00 and 5.50 give 15.50.
    ''' </summary>
    Public ReadOnly Property TotalCharge As Decimal
        Get
            Dim sng As Decimal = 0
            If Me.StudyMemberItemViewModelCollection IsNot Nothing Then
                For Each memberItem As StudyMemberItemViewModel In Me.StudyMemberItemViewModelCollection.vmList
                    sng += memberItem.TotalCharge
                Next 'memberItem
            End If
            Return sng
        End Get
    End Property

    Public ReadOnly Property TotalCharge_Formatted As String
        Get
            ' Formatted with the current culture's currency pattern, recomputing the sum on each
            ' read.
            Return String.Format("{0:c}", Me.TotalCharge)
        End Get
    End Property

    ''' <summary>
    ''' Mirrors TotalCharge but adds each item's TotalDiscount. For example, discounts of 2.00 and
    ''' 0.50 give 2.50, and no collection gives 0.
    ''' </summary>
    Public ReadOnly Property TotalDiscount As Decimal
        Get
            Dim sng As Decimal = 0
            If Me.StudyMemberItemViewModelCollection IsNot Nothing Then
                For Each memberItem As StudyMemberItemViewModel In Me.StudyMemberItemViewModelCollection.vmList
                    sng += memberItem.TotalDiscount
                Next 'memberItem
            End If
            Return sng
        End Get
    End Property

    Public ReadOnly Property TotalDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", Me.TotalDiscount)
        End Get
    End Property

#End Region

#Region " Interface "

    ''' <summary>
    ''' The flag is stored locally, and the notification is raised only when the value actually
    ''' changes.
    ''' </summary>
    Public Property Hide As Boolean
        Get
            Return m_Hide
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_Hide, value, "") Then RaisePropertyChanged("Hide")
        End Set
    End Property

#End Region

#Region " Overides "

    ''' <summary>
    ''' The lookup view model takes precedence for the name. Without it, the pupil's own first name
    ''' is used.
    ''' </summary>
    Public Overrides ReadOnly Property FirstName As String
        Get
            If Me.LKStudyMemberViewModel Is Nothing Then
                Return Me.PupilID_FirstName
            Else
                Return Me.LKStudyMemberViewModel.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same precedence as FirstName: the lookup last name first, then the pupil's.
    ''' </summary>
    Public Overrides ReadOnly Property LastName As String
        Get
            If Me.LKStudyMemberViewModel Is Nothing Then
                Return Me.PupilID_LastName
            Else
                Return Me.LKStudyMemberViewModel.LastName
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            'For an activity within the membership study
            '------------------------------------------
            'For the parent pupil there are two possibilities:
            '1. for pupil-study (latest status/date) list, the latest study status - (this is taken from the historical membership record.)
            '2. for study-pupil list,  is all blank (as study name is redundant)

            If ParentCollection.ParentViewIsStudy Then
                Return ""
            Else
                ' Outside a study-parent list, the lookup's study description is preferred, and
                ' the study display name is used only when no lookup is attached.
                If Me.LKStudyMemberViewModel Is Nothing Then
                    'Old method! (before LKStudy)
                    Return Me.Study_DisplayName
                Else
                    Return Me.LKStudyMemberViewModel.StudyDsc
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' The lookup amount wins. Otherwise the current invoice entry's amount is used, and 0 is
    ''' returned when neither exists.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityTransValue As Decimal
        Get
            If Me.LKStudyMemberViewModel IsNot Nothing Then
                Return Me.LKStudyMemberViewModel.TransValue
            Else
                If Me.DLInvoiceViewModelCollection IsNot Nothing AndAlso Me.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Return Me.DLInvoiceViewModelCollection.CurrentListViewModel.TransValue
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The balance is transaction value minus paid value from the same source chosen as for
    ''' ActivityTransValue. For example, 100 charged with 40 paid gives 60, and with no source at
    ''' all the result is 0.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityBalance As Decimal
        Get
            If Me.LKStudyMemberViewModel IsNot Nothing Then
                Return Me.LKStudyMemberViewModel.TransValue - Me.LKStudyMemberViewModel.PaidValue
            Else
                If Me.DLInvoiceViewModelCollection IsNot Nothing AndAlso Me.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Return Me.DLInvoiceViewModelCollection.CurrentListViewModel.TransValue - Me.DLInvoiceViewModelCollection.CurrentListViewModel.PaidValue
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityStatusDsc As String
        Get
            ' This chooses by whether ItemModel is loaded rather than by the lookup, so the
            ' lookup's formatted status is read only when no full model is present.
            If Me.ItemModel Is Nothing Then
                'From LKStudyMember (view)
                '~~~~~~~~~~~~~~~~~~~~~~~~~
                Return Me.LKStudyMemberViewModel.Status_Formatted
            Else
                'From full StudyMember
                '~~~~~~~~~~~~~~~~~~~~~~
                Return Me.Status_Formatted
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDate As Date?
        Get
            ' The accept date from the lookup is used first, then the current invoice entry's
            ' transaction date, and Nothing when neither is available.
            If Me.LKStudyMemberViewModel IsNot Nothing Then
                Return Me.LKStudyMemberViewModel.AcceptDate
            Else
                If Me.DLInvoiceViewModelCollection IsNot Nothing AndAlso Me.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Return Me.DLInvoiceViewModelCollection.CurrentListViewModel.TransDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityType As String
        Get
            ' The type text is fixed for every row, localised through the "StudyDsc" key with
            ' "Study" as the default.
            Return Language.GetLanguageString("StudyDsc", "Study")
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityRef As String
        Get
            ' As with the status description, the source is picked by whether a full ItemModel
            ' exists, not by whether a lookup is attached.
            If Me.ItemModel Is Nothing Then
                'From LKStudyMember (view)
                '~~~~~~~~~~~~~~~~~~~~~~~~~
                Return Me.LKStudyMemberViewModel.ApplicationRef
            Else
                'From full StudyMember
                '~~~~~~~~~~~~~~~~~~~~~~
                Return Me.ApplicationRef
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            ' Every row of this view model reports the Study category.
            Return ServiceTypeModel.ServiceTypeCategoryEnum.Study
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityServiceType As Guid
        Get
            ' The service type is read from the lookup view model.
            Return Me.LKStudyMemberViewModel.ServiceType
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityInvoiceTransID As Guid?
        Get
            ' Passes through this member's invoice transaction ID, the same value that controls
            ' ShowFeeDetail.
            Return Me.InvoiceTransID
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As Guid?
        Get
            'N/A
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityPupilID As Guid
        Get
            Return Me.PupilID
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor As Guid?
        Get
            ' Debtor is converted to a nullable Guid to match the overridden signature.
            Return CType(Me.Debtor, Guid?)
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
        Get
            Return Me.Debtor_Individual
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_Title As String
        Get
            Return Me.Debtor_Title
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
        Get
            Return Me.Debtor_FirstName
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_LastName As String
        Get
            Return Me.Debtor_LastName
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
        Get
            Return Me.Debtor_ContactName
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_Email As String
        Get
            Return Me.Debtor_Email
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityBooker As Guid?
        Get
            'N/A
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityEntryID As System.Guid
        Get
            ' The study member's own key identifies the activity entry.
            Return Me.StudyMember
        End Get
    End Property

    Public Overrides Property ActivityStatus As String
        Get
            Return Me.Status
        End Get
        Set(value As String)
            ' The setter writes Status and then the LK model, in that order. ActivityStatusDsc
            ' reads the LK copy when no full model is loaded, so without the mirror the list would
            ' keep showing the old status. The LK copy is written only when an LK view model is set.
            If ChangePropertyValue(Me.Status, value, "") Then
                'Replicate in LK too (yuk!)
                If Me.LKStudyMemberViewModel IsNot Nothing Then Me.LKStudyMemberViewModel.LKStudyMemberModel.Status = value
                ' Both names are raised so that bindings to the raw status and to its formatted
                ' description refresh together.
                RaisePropertyChanged("ActivityStatus")
                RaisePropertyChanged("ActivityStatusDsc")
            End If
        End Set
    End Property

    Public Overrides Property ActivityLeaveReason As Guid?
        Get
            Return Me.LeaveReason
        End Get
        Set(value As Guid?)
            ' The leave reason is written straight to LeaveReason, and ActivityLeaveReason is
            ' notified only when the value differs. No lookup copy is kept for it.
            If ChangePropertyValue(Me.LeaveReason, value, "") Then
                RaisePropertyChanged("ActivityLeaveReason")
            End If
        End Set
    End Property

#End Region

End Class
