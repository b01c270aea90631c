Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports Tortenix.Core.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region " Read Only Properties "


    Public ReadOnly Property TotalCharge As Decimal
        Get
            ' Zero when the item collection is null or empty. Otherwise it is the sum of the item
            ' charges.
            Dim ReturnValue As Decimal = 0
            If StudyMemberItemViewModelCollection IsNot Nothing Then
                For Each vm In StudyMemberItemViewModelCollection.VmList
                    ReturnValue += vm.TotalCharge
                Next
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TotalCharge_Formatted As String
        Get
            ' Currency format of the current culture, for example 12.5 gives "£12.50" under en-GB.
            Return String.Format("{0:c}", TotalCharge)
        End Get
    End Property
    Public ReadOnly Property TotalDiscount As Decimal
        Get
            ' Zero when the item collection is null or empty, like TotalCharge.
            Dim ReturnValue As Decimal = 0
            If StudyMemberItemViewModelCollection IsNot Nothing Then
                For Each vm In StudyMemberItemViewModelCollection.VmList
                    ReturnValue += vm.TotalDiscount
                Next
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property TotalDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", TotalDiscount)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' In design mode this is always Guid.Empty. Without a lookup it is the study default;
    ''' otherwise the "ServiceType" value is read by name from the lookup.
    ''' </summary>
    Public Overrides Property ServiceType As Guid
        Get
            If Not Bootstrapper.IsDesignMode Then
                If LKPupilActivityViewModel Is Nothing Then
                    Return Study_ServiceType
                End If
                Return LKPupilActivityViewModel.GetValue(Of Guid)("ServiceType")
            End If
            Return Guid.Empty
        End Get
        Set(value As Guid)
            ' ServiceType is derived, so any assignment throws, including the one in the
            ' ServiceType_ServiceTypeLK setter when the ID differs.
            Throw New Exception("Setting ServiceType Not Implemented")
        End Set
    End Property

    ''' <summary>
    ''' Uses the study description when a lookup exists, otherwise the study display name.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            If LKStudyMemberViewModel IsNot Nothing Then
                Return LKStudyMemberViewModel.StudyDsc
            End If
            Return Study_DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The start date is the accept date, and assignments are ignored.
    ''' </summary>
    Public Overrides Property StartDate As Date?
        Get
            Return AcceptDate
        End Get
        Set(value As Date?)
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityDate As Date
        Get
            Dim ReturnValue As Date
            If LKStudyMemberViewModel IsNot Nothing Then
                Try
                    ' Each status reads its own date. ".Value" on an empty nullable date throws,
                    ' so a status whose date is missing falls through to the Catch and shows the
                    ' application date.
                    Select Case LKStudyMemberViewModel.Status
                        Case "A"
                            ReturnValue = LKStudyMemberViewModel.AcceptDate.Value
                        Case "C"
                            ReturnValue = LKStudyMemberViewModel.FinishDate.Value
                        Case "R"
                            ReturnValue = LKStudyMemberViewModel.LeaveRequestDate.Value
                        Case "M"
                            ReturnValue = LKStudyMemberViewModel.ChangeRequestDate.Value
                        Case "P"
                            ReturnValue = LKStudyMemberViewModel.StartDate
                        Case "O"
                            ReturnValue = LKStudyMemberViewModel.OfferDate.Value
                        Case "E"
                            ReturnValue = LKStudyMemberViewModel.ApplicationDateTime
                        Case Else
                            ReturnValue = LKStudyMemberViewModel.ApplicationDateTime
                    End Select
                Catch ex As Exception
                    ' Fallback whenever the date for the status is unset.
                    ReturnValue = LKStudyMemberViewModel.ApplicationDateTime
                End Try
            Else
                ' Without a study member lookup, the date comes from the current ledger entry, or
                ' Date.MinValue when there is none. ParentCollection must be non-null here.
                ReturnValue = If(ParentCollection.ContactLedgerViewModelCollection IsNot Nothing AndAlso ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel IsNot Nothing, ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel.TransDate, Date.MinValue)
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Under an event parent the study default year is used even when a lookup exists.
    ''' </summary>
    Public Overrides Property AcademicYear As Guid?
        Get
            Return If(ParentCollection.ParentViewModelIsEvent, Study_AcademicYear, If(LKStudyMemberViewModel Is Nothing, Study_AcademicYear, LKStudyMemberViewModel.AcademicYear))
        End Get
        Set(value As Guid?)
        End Set
    End Property

    Public ReadOnly Property ChargeDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("ChargeDetails_Label", "Charge Details")
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            Select Case Status
                Case "A"
                    ' Status "A" with a finish date is treated as withdrawn and shown red,
                    ' matching the "Withdrawn" tooltip.
                    Return If(FinishDate.HasValue, TortenixCoreEnums.StandardColoursEnum.Red, TortenixCoreEnums.StandardColoursEnum.Green)
                Case "C"
                    Return TortenixCoreEnums.StandardColoursEnum.Red
                Case "M"
                    Return TortenixCoreEnums.StandardColoursEnum.Amber
                Case "E"
                    Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "O"
                    Return TortenixCoreEnums.StandardColoursEnum.Amber
                Case "P"
                    Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "R"
                    Return TortenixCoreEnums.StandardColoursEnum.Red
                ' Status "D" and any unknown status show green with an empty tooltip.
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.Green
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIcon As String
        Get
            If Status = "P" Then
                Return "TransferTo"
            End If
            Return "TransferNone"
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconToolTip As String
        Get
            Select Case Status
                Case "A"
                    Return If(FinishDate.HasValue, "Withdrawn", "Active")
                Case "C"
                    Return "Cancelled"
                Case "M"
                    Return "Modification Requested"
                Case "E"
                    Return "Evaluating"
                Case "R"
                    Return "Requested Cancellation"
                Case "O"
                    Return "Offer Placed"
                Case "P"
                    Return "Progressed to Next Study"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' The menu and toolbar depend on UseAs, so they are rebuilt only when the value
            ' actually changes.
            If ChangePropertyValue(m_UseAs, value, "") Then
                RaisePropertyChanged("UseAs")
                DefineMenuToolBar()
                RefreshToolBar(False)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyDetail_Label", "Study Detail")
        End Get
    End Property
    Public ReadOnly Property WebLinks_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("WebLinks_Label", "Web Links")
        End Get
    End Property
    Public ReadOnly Property TotalDiscount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalDiscount_Label", "Total Discount : ")
        End Get
    End Property
    Public ReadOnly Property TotalCharge_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalCharge_Label", "Total Charge : ")
        End Get
    End Property
    Public ReadOnly Property LastInvite_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastInvite_Label", "Last Invite : ")
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property
    Public ReadOnly Property PupilDetailsHeader_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property
    Public ReadOnly Property StudyItem_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyItem", "Study Detail")
        End Get
    End Property
    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property
    Public ReadOnly Property Discount_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property SubTotal_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Sub_Label", "Sub Total")
        End Get
    End Property
    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("VAT_Label", "Vat")
        End Get
    End Property
    Public ReadOnly Property Total_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Total_Label", "Total")
        End Get
    End Property
    Public ReadOnly Property Expires_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Expires", "Expires")
        End Get
    End Property
    Public ReadOnly Property OpenDate_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
        End Get
    End Property
    Public ReadOnly Property Info_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Info_ColLabel", "Info")
        End Get
    End Property

    ''' <summary>
    ''' Withdrawal is offered only for statuses A, E, D and R, and only while no finish date is set.
    ''' </summary>
    Public Overrides Function AllowWithdrawal() As Boolean
        If Status = "A" OrElse Status = "E" OrElse Status = "D" OrElse Status = "R" Then
            Return Not FinishDate.HasValue
        End If
        Return False
    End Function

    ''' <summary>
    ''' Always False, so labels use the default description.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Cancelled ("C") and unknown statuses are left out of the filtered list.
    ''' </summary>
    Public Overrides Function IncludeInFilteredList() As Boolean
        Return Status = "A" OrElse Status = "E" OrElse Status = "M" OrElse Status = "O" OrElse Status = "P" OrElse Status = "R" OrElse Status = "D"
    End Function

    ''' <summary>
    ''' Returning False leaves the default formatting in place. Only an "A" status with a finish
    ''' date is overridden.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
            Case "Status"
                Select Case Status
                    Case "A"
                        If FinishDate.HasValue Then
                            ' A finish date already past reads "Withdrawn". A date now or in the
                            ' future reads "Withdrawing".
                            FormattedValue = If(FinishDate < Now, "Withdrawn", "Withdrawing")
                            Return True
                        End If
                End Select
        End Select
        Return False
    End Function

    Public Sub New()
        ' New instances default to study member entry.
        m_UseAs = UseAsEnum.StudyMemberEntry
    End Sub

    Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            ' Consent visibility follows the pupil's consent collection, so it is re-raised when
            ' that collection changes.
            Case "ContactConsentViewModelCollection"
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

    ''' <summary>
    ''' When the parent is a ServiceTypeViewModel, its lookup wins outright. Otherwise the match by
    ''' ID from the parent's list, or from this model's own list when there is no parent, is cached.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ServiceTypeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is searched again only when it is empty or its ID no longer matches
                ' ServiceType.
                If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                    If ParentCollection IsNot Nothing Then
                        For Each vm In ParentCollection.ServiceTypeLK
                            If vm.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        For Each vm In ServiceTypeLK
                            If vm.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached item marks its parent collection modified instead of itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            ' Resolved through ServiceType_ServiceTypeLK, so the same parent and cache rules
            ' apply.
            Return ServiceType_ServiceTypeLK
        End Get
    End Property

    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            ' Always Study for this view model.
            Return ServiceTypeModel.ServiceTypeCategoryEnum.Study
        End Get
    End Property

End Class
