Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' The columns of tblAuditionApplicant that the other pieces read but none declares, the typed
''' ItemModel and ParentCollection, and the lookups of the foreign keys they resolve.
''' </summary>
Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Members "

    Private m_ParentCollection As AuditionApplicantViewModelCollection
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel

#End Region

    Public Property ParentCollection As AuditionApplicantViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As AuditionApplicantViewModelCollection)
            ' The base ParentListCollection follows only a real change of reference.
            If ChangePropertyValue(Of AuditionApplicantViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>A typed view over ItemModelBase.</summary>
    Public Shadows Property ItemModel() As AuditionApplicantModel
        Get
            Return CType(MyBase.ItemModelBase, AuditionApplicantModel)
        End Get
        Set(ByVal value As AuditionApplicantModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region " Standard Properties for SQL Table  "

    <VSEditor("tblAuditionApplicant", "AuditionApplicant")>
    Public Property [AuditionApplicant]() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.AuditionApplicant
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid)("ID")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim OldValue As Guid = Me.ItemModel.AuditionApplicant
            If Me.ChangePropertyValue(Me.ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
                RaisePropertyChanged("AuditionApplicant")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("AuditionApplicant", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant", sysCol) Then
                sysCol = Me.GetTextString("AuditionApplicant", "Audition Applicant")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If AuditionApplicant = Guid.Empty Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("AuditionApplicant")
            If sysCol = "" Then
                Return "Enter AuditionApplicant"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Audition")>
    Public Property [Audition]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Audition
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("Audition")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.Audition
            If Me.ChangePropertyValue(Me.ItemModel.Audition, value, "Audition") Then
                RaisePropertyChanged("Audition")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Audition", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Audition_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Audition", sysCol) Then
                sysCol = Me.GetTextString("Audition", "Audition")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Audition_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Audition Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Audition")
            If sysCol = "" Then
                Return "Enter Audition"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public Property [PupilID]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.PupilID
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("PupilID")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.PupilID
            If Me.ChangePropertyValue(Me.ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PupilID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("PupilID", sysCol) Then
                sysCol = Me.GetTextString("PupilID", "Pupil ID")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If PupilID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("PupilID")
            If sysCol = "" Then
                Return "Enter PupilID"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public Property [Debtor]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Debtor
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("Debtor")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.Debtor
            If Me.ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Debtor", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Debtor", sysCol) Then
                sysCol = Me.GetTextString("Debtor", "Debtor")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Debtor Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Debtor")
            If sysCol = "" Then
                Return "Enter Debtor"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Booker")>
    Public Property [Booker]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Booker
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("Booker")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.Booker
            If Me.ChangePropertyValue(Me.ItemModel.Booker, value, "Booker") Then
                RaisePropertyChanged("Booker")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Booker", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Booker", sysCol) Then
                sysCol = Me.GetTextString("Booker", "Booker")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Booker Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Booker")
            If sysCol = "" Then
                Return "Enter Booker"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public Property [InvoiceTransID]() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.InvoiceTransID
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            Dim OldValue As Guid? = Me.ItemModel.InvoiceTransID
            If Me.ChangePropertyValue(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("InvoiceTransID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID", sysCol) Then
                sysCol = Me.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If InvoiceTransID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("InvoiceTransID")
            If sysCol = "" Then
                Return "Enter InvoiceTransID"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public Property [Status]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Status
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("Status")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim OldValue As String = Me.ItemModel.Status
            If Me.ChangePropertyValue(Me.ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
                RaisePropertyChanged("Status_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Status", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Status", sysCol) Then
                sysCol = Me.GetTextString("Status", "Status")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Status = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Status")
            If sysCol = "" Then
                Return "Enter Status"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Experience")>
    Public Property [Experience]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Experience Value)"
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Experience
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("Experience")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim OldValue As String = Me.ItemModel.Experience
            If Me.ChangePropertyValue(Me.ItemModel.Experience, value, "Experience") Then
                RaisePropertyChanged("Experience")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Experience", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Experience_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Experience", sysCol) Then
                sysCol = Me.GetTextString("Experience", "Experience")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Experience_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Experience = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Experience_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Experience")
            If sysCol = "" Then
                Return "Enter Experience"
            End If
            Return sysCol
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Reason")>
    Public Property [Reason]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Reason Value)"
            Else
                ' The loaded model first; without one, the lookup row read by column name.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Reason
                ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                    Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("Reason")
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim OldValue As String = Me.ItemModel.Reason
            If Me.ChangePropertyValue(Me.ItemModel.Reason, value, "Reason") Then
                RaisePropertyChanged("Reason")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Reason", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Reason_Label() As String
        Get
            Dim sysCol As String = ""
            If Not Me.UserGetLabelDsc("Reason", sysCol) Then
                sysCol = Me.GetTextString("Reason", "Reason")
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Reason_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OverridePropertyValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Reason = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Reason_ToolTip() As String
        Get
            Dim sysCol As String = Me.UserDefinedToolTip("Reason")
            If sysCol = "" Then
                Return "Enter Reason"
            End If
            Return sysCol
        End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Status", retVal) Then
                ' The same codes as LKAuditionApplicantViewModel.Status_Formatted.
                Select Case Status
                    Case "A" : retVal = "Active"
                    Case "C" : retVal = "Cancelled"
                    Case "G" : retVal = "Transferred to Group"
                    Case "M" : retVal = "Modification Requested"
                    Case "R" : retVal = "RequestedCancellation"
                    Case "S" : retVal = "Transferred to Study"
                    Case Else : retVal = ""
                End Select
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region " Foreign key lookups "

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            If PupilID IsNot Nothing AndAlso (m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsurePupilID_PupilLKLoaded()
                         End Function)
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing AndAlso (PupilID <> m_PupilID_PupilLK.ID OrElse PupilID Is Nothing) Then
                PupilID = m_PupilID_PupilLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            If Debtor IsNot Nothing AndAlso (m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsureDebtor_DebtorLKLoaded()
                         End Function)
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso (Debtor <> m_Debtor_DebtorLK.ID OrElse Debtor Is Nothing) Then
                Debtor = m_Debtor_DebtorLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#End Region

End Class
