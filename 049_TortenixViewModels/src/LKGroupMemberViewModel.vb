Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKGroupMemberViewModel
    Inherits LKBaseViewModel

    Implements ILKGroupMemberViewModel


    Public Property LKGroupMemberModel As LKGroupMemberModel Implements ILKGroupMemberViewModel.LKGroupMemberModel

#Region "Mapped to a column"

    'GroupMemberID - uniqueidentifier
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupMemberModel.ID
            End If
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("GroupMemberID", label) = False Then
                label = EnsembleViewModel.GetTextString("GroupMemberID", "Group Member ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    Return True
            End Select
            Return False
        End Get
    End Property

    'GroupID - uniqueidentifier
    Public ReadOnly Property GroupID As Guid Implements ILKGroupMemberViewModel.GroupID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupMemberModel.GroupID
            End If
        End Get
    End Property
    Public ReadOnly Property GroupID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("GroupID", label) = False Then
                label = EnsembleViewModel.GetTextString("GroupID", "Group ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    Return True
            End Select
            Return False
        End Get
    End Property

    'PupilID - uniqueidentifier
    Public ReadOnly Property PupilID As Guid Implements ILKGroupMemberViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupMemberModel.PupilID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilID", label) = False Then
                label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Status - char
    Public ReadOnly Property Status As String Implements ILKGroupMemberViewModel.Status
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "A"
            Else
                Return Me.LKGroupMemberModel.Status
            End If
        End Get
    End Property
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("Status", formattedValue) = False Then
                If Me.Status Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case Me.Status
                        Case "A" : formattedValue = "Active"
                        Case "C" : formattedValue = "Cancelled"
                        Case "R" : formattedValue = "Requested Cancellation"
                        Case "W" : formattedValue = "Waiting List"
                        Case Else : formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Status", label) = False Then
                label = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Status = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'StartDate - date
    Public ReadOnly Property StartDate As Date? Implements ILKGroupMemberViewModel.StartDate
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Me.LKGroupMemberModel.StartDate.HasValue Then
                    Return Me.LKGroupMemberModel.StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("StartDate", formattedValue) = False Then
                If Me.StartDate.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("StartDate", label) = False Then
                label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.StartDate.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'FinishDate - date
    Public ReadOnly Property FinishDate As Date? Implements ILKGroupMemberViewModel.FinishDate
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Me.LKGroupMemberModel.FinishDate.HasValue Then
                    Return Me.LKGroupMemberModel.FinishDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("FinishDate", formattedValue) = False Then
                If Me.FinishDate.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FinishDate)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("FinishDate", label) = False Then
                label = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.FinishDate.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Subject - uniqueidentifier
    Public ReadOnly Property Subject As Guid? Implements ILKGroupMemberViewModel.Subject
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.Subject.HasValue Then
                    Return Me.LKGroupMemberModel.Subject
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Subject_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Subject", label) = False Then
                label = EnsembleViewModel.GetTextString("Subject", "Subject")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Subject.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Part - varchar
    Public ReadOnly Property Part As String Implements ILKGroupMemberViewModel.Part
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(Part Value)"
            Else
                Return Me.LKGroupMemberModel.Part
            End If
        End Get
    End Property
    Public ReadOnly Property Part_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Part", label) = False Then
                label = EnsembleViewModel.GetTextString("Part", "Part")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Part_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Part = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'MemberNo - varchar
    Public ReadOnly Property MemberNo As String Implements ILKGroupMemberViewModel.MemberNo
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(MemberNo Value)"
            Else
                Return Me.LKGroupMemberModel.MemberNo
            End If
        End Get
    End Property
    Public ReadOnly Property MemberNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("MemberNo", label) = False Then
                label = EnsembleViewModel.GetTextString("MemberNo", "Member No")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property MemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.MemberNo = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Notes - varchar
    Public ReadOnly Property Notes As String Implements ILKGroupMemberViewModel.Notes
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(Notes Value)"
            Else
                Return Me.LKGroupMemberModel.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Notes", label) = False Then
                label = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Notes = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Booker - uniqueidentifier
    Public ReadOnly Property Booker As Guid? Implements ILKGroupMemberViewModel.Booker
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.Booker.HasValue Then
                    Return Me.LKGroupMemberModel.Booker
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Booker", label) = False Then
                label = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Booker.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'LeaveReason - uniqueidentifier
    Public ReadOnly Property LeaveReason As Guid? Implements ILKGroupMemberViewModel.LeaveReason
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.LeaveReason.HasValue Then
                    Return Me.LKGroupMemberModel.LeaveReason
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LeaveReason", label) = False Then
                label = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.LeaveReason.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'ApplicationDateTime - datetime
    Public ReadOnly Property ApplicationDateTime As DateTime Implements ILKGroupMemberViewModel.ApplicationDateTime
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.LKGroupMemberModel.ApplicationDateTime
            End If
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ApplicationDateTime", formattedValue) = False Then
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ApplicationDateTime)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ApplicationDateTime", label) = False Then
                label = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.ApplicationDateTime = #12:00:00 AM# Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'ApplicationRef - varchar
    Public ReadOnly Property ApplicationRef As String Implements ILKGroupMemberViewModel.ApplicationRef
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(ApplicationRef Value)"
            Else
                Return Me.LKGroupMemberModel.ApplicationRef
            End If
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ApplicationRef", label) = False Then
                label = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.ApplicationRef = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'AdditionalInformationForm - uniqueidentifier
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKGroupMemberViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.AdditionalInformationForm.HasValue Then
                    Return Me.LKGroupMemberModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", label) = False Then
                label = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.AdditionalInformationForm.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'AdditionalInformationXML - varchar
    Public ReadOnly Property AdditionalInformationXML As String Implements ILKGroupMemberViewModel.AdditionalInformationXML
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(AdditionalInformationXML Value)"
            Else
                Return Me.LKGroupMemberModel.AdditionalInformationXML
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("AdditionalInformationXML", formattedValue) = False Then
                formattedValue = CoreFunctions.FormatXMLContent(Me.AdditionalInformationXML)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AdditionalInformationXML", label) = False Then
                label = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.AdditionalInformationXML = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'AuditionApplicant - uniqueidentifier
    Public ReadOnly Property AuditionApplicant As Guid? Implements ILKGroupMemberViewModel.AuditionApplicant
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.AuditionApplicant.HasValue Then
                    Return Me.LKGroupMemberModel.AuditionApplicant
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant", label) = False Then
                label = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.AuditionApplicant.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'InvoiceTransID - uniqueidentifier
    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKGroupMemberViewModel.InvoiceTransID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.InvoiceTransID.HasValue Then
                    Return Me.LKGroupMemberModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("InvoiceTransID", label) = False Then
                label = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.InvoiceTransID.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Debtor - uniqueidentifier
    Public ReadOnly Property Debtor As Guid? Implements ILKGroupMemberViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKGroupMemberModel.Debtor.HasValue Then
                    Return Me.LKGroupMemberModel.Debtor
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Debtor", label) = False Then
                label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Debtor.HasValue = False Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'Tags - varchar
    Public ReadOnly Property Tags As String Implements ILKGroupMemberViewModel.Tags
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(Tags Value)"
            Else
                Return Me.LKGroupMemberModel.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property Tags_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Tags", label) = False Then
                label = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.Tags = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Mapped to relations"

    'GroupDsc - varchar
    Public ReadOnly Property GroupDsc As String Implements ILKGroupMemberViewModel.GroupDsc
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(GroupDsc Value)"
            Else
                Return Me.LKGroupMemberModel.GroupDsc
            End If
        End Get
    End Property
    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("GroupDsc", label) = False Then
                label = EnsembleViewModel.GetTextString("GroupDsc", "Group")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.GroupDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'ServiceType - uniqueidentifier
    Public ReadOnly Property ServiceType As Guid Implements ILKGroupMemberViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupMemberModel.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType", label) = False Then
                label = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    Return True
            End Select
            Return False
        End Get
    End Property

    'FirstName - varchar
    Public ReadOnly Property FirstName As String Implements ILKGroupMemberViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return Me.LKGroupMemberModel.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("FirstName", label) = False Then
                label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.FirstName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'LastName - varchar
    Public ReadOnly Property LastName As String Implements ILKGroupMemberViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return Me.LKGroupMemberModel.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LastName", label) = False Then
                label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    If Me.LastName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    'BlockAllCommunication - bit
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKGroupMemberViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberModel Is Nothing Then
                Return Nothing
            Else
                Return Me.LKGroupMemberModel.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("BlockAllCommunication", label) = False Then
                label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckData
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Ensemble Display Properties"

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strRet As String = Me.GetAbbrv
            If strRet = "" Then strRet = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return strRet
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strRet As String = Me.GetDisplayName
            Return strRet
        End Get
    End Property

#End Region

#Region "User Code"


#Region "Autogenerated - Do Not Edit"
    Public Overloads Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New DataProxy.GroupMemberProxy
        Dim srvReply = Await proxy.GroupMemberLookupItemAsync(ID, False)
        If srvReply.Success = False Then Return srvReply.ToServerReplyContext
        Me.LKGroupMemberModel = srvReply.Model : Return New ServerReplyContext
    End Function
#End Region

#End Region

End Class
