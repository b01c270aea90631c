Imports Tortenix.Models

Public Class TortenixEnums

    ''' <summary>
    ''' These are held as strings, not Guid values. A value compared against them as text must be in
    ''' the same upper-case, hyphenated form to match.
    ''' </summary>
    Public Const FrameworkProduct As String = "6F91ED84-CD8D-4B61-8F8C-6908E38C29D7"
    Public Const MeritProduct As String = "A580F276-B27B-4BF5-9E8B-2549D9527B76"
    Public Const TuitionProduct As String = "27BF9EFB-D40E-4817-90DF-2D18B7548BAE"
    Public Const RapportProduct As String = "451842AB-5991-4927-8B9D-2E4255A76B6A"
    Public Const AuditionProduct As String = "0536AFDE-6745-4931-AF85-5B775965CE0E"
    Public Const EncoreProduct As String = "B85F7BAF-F2F5-47ED-A4DC-8DED51B7EB23"
    Public Const VisionProduct As String = "A2A365DA-7C7C-4E6F-AD31-94ACC360CEE4"
    Public Const ResourceProduct As String = "99520DFC-36E7-46E8-996C-A1D6418BF919"
    Public Const GroupProduct As String = "0446009A-372B-4F83-85F9-DA106E1B9586"
    Public Const AppraiseProduct As String = "A981F734-8AE1-4690-A91D-F8B26C3F8450"

    ''' <summary>
    ''' Each category except Contact is a single bit, so one contact can hold several categories at
    ''' once. For example, Debtor Or School gives 2 Or 8 = 10. Contact is 0, so testing it with And
    ''' never finds it.
    ''' </summary>
    Public Enum ContactCategoryEnum
        ContactCategoryContact = 0
        ContactCategoryUser = 1
        ContactCategoryDebtor = 2
        ContactCategoryCreditor = 4
        ContactCategorySchool = 8
        ContactCategoryCentre = 16
        ContactCategoryTeacher = 32
        ContactCategoryBooker = 64
        ContactCategoryProspect = 128
        ContactCategoryPupil = 512
        ContactCategoryEmployee = 1024
        ContactCategoryBank = 2048
        ContactCategoryNTD = 4096 '- Non trade debtor contact category
        ContactCategoryNTC = 8192 '- Non trade creditors
        ContactCategoryRepairer = 16384
        ' The short names that the contact screens and lookups use.
        Contact = ContactCategoryContact
        None = ContactCategoryContact
        User = ContactCategoryUser
        Debtor = ContactCategoryDebtor
        Creditor = ContactCategoryCreditor
        School = ContactCategorySchool
        Centre = ContactCategoryCentre
        TestCentre = ContactCategoryCentre
        Teacher = ContactCategoryTeacher
        Booker = ContactCategoryBooker
        Prospect = ContactCategoryProspect
        Pupil = ContactCategoryPupil
        TuitionStudent = ContactCategoryPupil
        Repairer = ContactCategoryRepairer

    End Enum

    Public Enum OperationModeEnum
        SupportIssue = 0
        CustomerIssues = 1
    End Enum

    Public Enum TortenixCursors
        [Default] = 0
        Hand = 1
    End Enum

    Public Enum DisplayPanelMessagesEnum
        None = 0
        ShowContactActivity = 100001
    End Enum

    Public Enum BackgroundActionEnum
        DisplaySyncProgressWindow = 0
        KillSyncWindow = 1
        DisplaySyncMessage = 2
        ShowInformationPanel = 3
        HideInformationPanel = 4
        SetInformationMessage = 5
        SetProgressMessage = 6
        ExecuteRibbonCommand = 7
        CloseConsole = 8
        DisplayErrorMessage = 9
        DisplayInformation = 10
    End Enum

    Public Enum TaskPanelSizeEnum
        None = 0
        SmallTaskPanel = 1
        MediumTaskPanel = 2
    End Enum

    Public Enum QnADocumentTypeEnum
        QnADocument = 1
        QnASetofAnswers = 2
        ' The names the lookup view model formats by.
        Document = QnADocument
        SetOfAnswers = QnASetofAnswers
    End Enum

    ''' <summary>
    ''' The bits of a QnA document's QnADocumentAudience, as QnADocumentViewModel writes them into
    ''' the knowledge base's Audience metadata.
    ''' </summary>
    Public Enum QnADocumentAudienceEnum
        Parent = 1
        Teacher = 2
        User = 4
        Pupil = 8
    End Enum

    ''' <summary>
    ''' These values are fixed codes, not positions in a list. Adding a member does not shift the
    ''' others.
    ''' </summary>
    Public Enum TransTypeEnum
        DebtorLedgerInvoice = 110
        DebtorLedgerAdjustment = 120
        DebtorLedgerReceipt = 520
        DebtorLedgerRefund = 560
        ' The names the invoice card and finance manager use; Payment is the receipt a payment
        ' posts to the ledger.
        enumDebtorInvoice = DebtorLedgerInvoice
        enumDebtorAdjustment = DebtorLedgerAdjustment
        enumDebtorReceipt = DebtorLedgerReceipt
        enumDebtorRefund = DebtorLedgerRefund
        Payment = DebtorLedgerReceipt
    End Enum

    ''' <summary>
    ''' A resource's ResourceStatus: 0 to 2 are its states, 3 to 8 the kinds of hire and loan it is
    ''' out on (the numbers LKResourceViewModel formats and the instrument import writes).
    ''' </summary>
    Public Enum ResourceStatusEnum
        Available = 0
        InRepair = 1
        Disposed = 2
        PupilHire = 3
        PupilHireThruSchool = 4
        SchoolIssue = 5
        CentreLoan = 6
        GroupLoan = 7
        TeacherLoan = 8
    End Enum

    Public Enum SourceTypeEnum
        TuitionCharge = 1
        GroupMembership = 2
        HireCharge = 3
        SchoolContract = 4
        AuditionMember = 11
        EventDelegate = 12
        StudyMembership = 13
        ExamSessionApplicant = 15
        GroupMembershipExtra = 16
        EventExtra = 17
        ExamSessionAccompanist = 18
    End Enum

End Class
