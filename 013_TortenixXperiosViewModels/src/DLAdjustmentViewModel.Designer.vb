Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel


    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            'if the parent viewmodel is not null and is of type BursaryViewModel and does contain an instance of 
            'LKBursaryViewModel then use it rather than use the lookup list
            If Bursary1 IsNot Nothing Then
                If ParentCollection IsNot Nothing AndAlso
                    ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                  ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    'Try to fetch the lookup from the parent's LKBursaryViewModel
                    Return CType(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    'we have no lookup list, so fall over and return nothing
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                    'we have no lookup list, so fall over and return nothing
                    Return Nothing
                Else
                    If m_Bursary1_BursaryLK Is Nothing OrElse
                         (m_Bursary1_BursaryLK IsNot Nothing AndAlso m_Bursary1_BursaryLK.ID <> Bursary1) Then
                        If ParentCollection IsNot Nothing Then
                            For Each lked As LKBursaryViewModel In ParentCollection.BursaryLK
                                If lked.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = lked
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lked As LKBursaryViewModel In Me.BursaryLK
                                If lked.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = lked
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso
                 (Bursary1 Is Nothing OrElse (Bursary1 IsNot Nothing AndAlso Bursary1 <> m_Bursary1_BursaryLK.ID)) Then
                Bursary1 = m_Bursary1_BursaryLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.Bursary1_BursaryLK?.DisplayName
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property





    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.Bursary1_BursaryLK?.Archive
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property




    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            'if the parent viewmodel is not null and is of type BursaryViewModel and does contain an instance of 
            'LKBursaryViewModel then use it rather than use the lookup list
            If Bursary2 IsNot Nothing Then
                If ParentCollection IsNot Nothing AndAlso
                    ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                  ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    'Try to fetch the lookup from the parent's LKBursaryViewModel
                    Return CType(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    'we have no lookup list, so fall over and return nothing
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                    'we have no lookup list, so fall over and return nothing
                    Return Nothing
                Else
                    If m_Bursary2_BursaryLK Is Nothing OrElse
                         (m_Bursary2_BursaryLK IsNot Nothing AndAlso m_Bursary2_BursaryLK.ID <> Bursary2) Then
                        If ParentCollection IsNot Nothing Then
                            For Each lked As LKBursaryViewModel In ParentCollection.BursaryLK
                                If lked.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = lked
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lked As LKBursaryViewModel In Me.BursaryLK
                                If lked.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = lked
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso
                 (Bursary2 Is Nothing OrElse (Bursary2 IsNot Nothing AndAlso Bursary2 <> m_Bursary2_BursaryLK.ID)) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.Bursary2_BursaryLK?.DisplayName
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property




    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Bursary2_BursaryDsc = "" AndAlso 1 = 1 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.Bursary2_BursaryLK?.Archive
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2_Archive), _result) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _result
        End Get
    End Property


    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If 1 = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property CreditReason_CreditReasonLK As LKCreditReasonViewModel
        Get
            'if the parent viewmodel is not null and is of type CreditReasonViewModel and does contain an instance of 
            'LKCreditReasonViewModel then use it rather than use the lookup list
            If CreditReason IsNot Nothing Then
                If ParentCollection IsNot Nothing AndAlso
                    ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                  ParentCollection.ParentUpdateableViewModel.GetType Is GetType(CreditReasonViewModel) Then
                    'Try to fetch the lookup from the parent's LKCreditReasonViewModel
                    Return CType(ParentCollection.ParentUpdateableViewModel, CreditReasonViewModel).LKCreditReasonViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.CreditReasonLK Is Nothing Then
                    'we have no lookup list, so fall over and return nothing
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.CreditReasonLK Is Nothing Then
                    'we have no lookup list, so fall over and return nothing
                    Return Nothing
                Else
                    If m_CreditReason_CreditReasonLK Is Nothing OrElse
                         (m_CreditReason_CreditReasonLK IsNot Nothing AndAlso m_CreditReason_CreditReasonLK.ID <> CreditReason) Then
                        If ParentCollection IsNot Nothing Then
                            For Each lked As LKCreditReasonViewModel In ParentCollection.CreditReasonLK
                                If lked.ID = CreditReason Then
                                    m_CreditReason_CreditReasonLK = lked
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lked As LKCreditReasonViewModel In Me.CreditReasonLK
                                If lked.ID = CreditReason Then
                                    m_CreditReason_CreditReasonLK = lked
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_CreditReason_CreditReasonLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKCreditReasonViewModel)
            m_CreditReason_CreditReasonLK = value
            If m_CreditReason_CreditReasonLK IsNot Nothing AndAlso
                 (CreditReason Is Nothing OrElse (CreditReason IsNot Nothing AndAlso CreditReason <> m_CreditReason_CreditReasonLK.ID)) Then
                CreditReason = m_CreditReason_CreditReasonLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property CreditReason_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.CreditReason_CreditReasonLK?.DisplayName
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    <VSEditor("tblCreditReason", "CreditReasonDsc", MaxLength:=100)>
    Public ReadOnly Property CreditReason_CreditReasonDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(CreditReasonDsc Value)"
            Else
                Return Me.CreditReason_CreditReasonLK?.CreditReasonDsc
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    Public ReadOnly Property CreditReason_CreditReasonDsc_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc(NameOf(CreditReason_CreditReasonDsc), _result) Then
                Return XperiosLanguage.GetLanguageString("CreditReasonDsc", "Credit Reason")
            End If
            Return _result
        End Get
    End Property


    Public ReadOnly Property CreditReason_CreditReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreditReason_CreditReasonDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If CreditReason_CreditReasonDsc = "" AndAlso 1 = 1 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCreditReason", "Archive")>
    Public ReadOnly Property CreditReason_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.CreditReason_CreditReasonLK?.Archive
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    Public ReadOnly Property CreditReason_Archive_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc(NameOf(CreditReason_Archive), _result) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _result
        End Get
    End Property


    Public ReadOnly Property CreditReason_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreditReason_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If 1 = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            If Debtor = Nothing Then
                'den hard set the lookup to nothing so the underlying lookup get resets
                m_Debtor_DebtorLK = Nothing
                Return m_Debtor_DebtorLK
            End If
            If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                Task.Run(Async Function()
                             Await DebtorLoader.Load(Me.Debtor, Me.LoggedInDataProxy, AddressOf LoadDebtorLKAsync, AddressOf ClearDebtorLK)
                         End Function)
            End If

            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso
                 Debtor <> m_Debtor_DebtorLK.ID Then
                Debtor = m_Debtor_DebtorLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.Debtor_DebtorLK?.DisplayName
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                Return Me.Debtor_DebtorLK?.AccountNo
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_AccountNo), _result) Then
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return _result
        End Get
    End Property


    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Debtor_AccountNo = "" AndAlso 1 = 1 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Return Me.Debtor_DebtorLK?.DebtorStatus
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get

            Dim _result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DebtorStatus), _result) Then
                If Debtor_DebtorStatus Is Nothing Then
                    Return ""
                Else
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            Return "Closed"
                        Case "H"
                            Return "Held"
                        Case "N"
                            Return "Normal"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return _result
            End If

        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DebtorStatus), _result) Then
                Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return _result
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtorStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Debtor_DebtorStatus = "" AndAlso 1 = 1 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCoreSettings
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.Debtor_DebtorLK?.DebtAllowanceDate
            End If
        End Get
        '!! NOTE ! We cannot set here, as it is a ReadOnly property (from a lookup)
    End Property


End Class
