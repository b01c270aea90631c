Imports System.IO
Imports Tortenix.DataObject.Models

''' <summary>
''' Describes one right-click menu entry; each constructor fills a different set of fields and
''' leaves the rest at their defaults.
''' </summary>
Public Class DynamicMenuItem

    ''' <summary>
    ''' This enum is used to determine resources for the right-click menu.
    ''' </summary>
    Public Enum DynamicMenuTypeEnum
        ''' <summary>
        ''' The provided Communication type will be written to and proceed individually.
        ''' </summary>
        SingleWrite
        ''' <summary>
        ''' All Communication of the provided type will be written to and proceed first individually, then together.
        ''' </summary>
        MultipleWrite
        ''' <summary>
        ''' The provided Communication type will be used for a single label.
        ''' </summary>
        SingleLabel
        ''' <summary>
        ''' All Communication of the provided type will be used for a single label.
        ''' </summary>
        MultipleLabel
        ''' <summary>
        ''' The provided Communication type will be extracted to and proceed individually.
        ''' </summary>
        SingleExtract
        ''' <summary>
        ''' All Communication of the provided type will be extracted to and proceed first individually, then together.
        ''' </summary>
        MultipleExtract
        ''' <summary>
        ''' The provided Communication type will be used to send a single SMS.
        ''' </summary>
        SingleSMS
        ''' <summary>
        ''' The provided Communication type will be used to send multiple SMS.
        ''' </summary>
        MultipleSMS
        ''' <summary>
        ''' The provided Communication type will be used to send a single Email.
        ''' </summary>
        SingleEmail
        ''' <summary>
        ''' The provided Communication type will be used to send multiple Emails.
        ''' </summary>
        MultipleEmail
        ''' <summary>
        ''' The provided Communication type will be used to print a document.
        ''' </summary>
        Print
        ''' <summary>
        ''' The provided Communication type will be used to mail merge a single document.
        ''' </summary>
        SingleMailMerge
        ''' <summary>
        ''' The provided Communication type will be used to mail merge a multiple documents.
        ''' </summary>
        MultipleMailMerge
        ''' <summary>
        ''' A single write document will be created.
        ''' </summary>
        CreateSingleWriteDocument
        ''' <summary>
        ''' Multiple write documents will be created.
        ''' </summary>
        CreateMultipleWriteDocument
        ''' <summary>
        ''' A single label document will be created.
        ''' </summary>
        CreateSingleLabelDocument
        ''' <summary>
        ''' Multiple label documents will be created.
        ''' </summary>
        CreateMultipleLabelDocument
        ''' <summary>
        ''' A single mail merge document will be created.
        ''' </summary>
        CreateSingleMailMergeDocument
        ''' <summary>
        ''' Multiple mail merge documents will be created.
        ''' </summary>
        CreateMultipleMailMergeDocument
        ''' <summary>
        ''' Write menus will be managed/added.
        ''' </summary>
        ManageWriteMenus
        ''' <summary>
        ''' Label menus will be managed/added.
        ''' </summary>
        ManageLabelMenus
        ''' <summary>
        ''' Word menus will be managed/added.
        ''' </summary>
        ManageWordMenus
        ''' <summary>
        ''' Single phone lines will be dialled
        ''' </summary>
        SinglePhoneLandLine
        ''' <summary>
        ''' Single phone mobile will be dialed
        ''' </summary>
        SinglePhoneMobile
        ' Names the Insight designer (046) uses for the kinds above.
        Letter = SingleWrite
        LetterNoArchive = CreateSingleWriteDocument
        GroupedLetter = MultipleWrite
        CombinedLetter = CreateMultipleWriteDocument
        PrintWALetterArchive = Print
        Label = SingleLabel
        Labels = MultipleLabel
        LabelsNoArchive = CreateMultipleLabelDocument
        GroupedLabels = MultipleLabel
        CombinedLabels = CreateMultipleLabelDocument
        SMS = SingleSMS
        ' The names the dashboard's callers use, as aliases.
        [Actions] = SingleExtract
        [ActionsUpgrade] = SingleExtract
        [AddRemoveMenuItems] = ManageWriteMenus
        [CommunicationMailMergeMultiple] = MultipleMailMerge
        [CommunicationMailMergeMultipleOther] = MultipleMailMerge
        [CommunicationMailMergeSingle] = SingleMailMerge
        [CommunicationMailMergeSingleOther] = MultipleMailMerge
        [DashboardSQL] = SingleExtract
        [DashboardSQLOverview] = SingleExtract
        [DocumentLabelIndividual] = SingleLabel
        [DocumentLabelModifyMenu] = SingleLabel
        [DocumentLabelSelection] = MultipleLabel
        [DynamicMenuEmailRecord] = SingleEmail
        [DynamicMenuMailMerge] = SingleMailMerge
        [DynamicMenuMultiMailMerge] = MultipleMailMerge
        [DynamicMenuProduceLableCustom] = MultipleLabel
        [DynamicMenuProduceLableRecord] = SingleLabel
        [DynamicMenuSMSCustom] = MultipleSMS
        [DynamicMenuWriteToCustom] = MultipleWrite
        [DynamicMenuWriteToRecord] = SingleWrite
        [EMail] = SingleEmail
        [EmailCSVExtract] = SingleEmail
        [EmailOther] = MultipleEmail
        [EmailSelection] = MultipleEmail
        [Excel] = SingleExtract
        [ExpressMailMerge] = SingleMailMerge
        [Extract] = SingleExtract
        [ExtractCommunicationEngine] = SingleExtract
        [ExtractCommunicationEngineSingle] = SingleExtract
        [ExtractFromRecordCard] = SingleExtract
        [ExtractMenu] = SingleExtract
        [Forms] = SingleExtract
        [Full] = SingleExtract
        [FullSelection] = MultipleExtract
        [Insight] = SingleExtract
        [JustRecords] = SingleExtract
        [JustRecordsWeb] = SingleExtract
        [LabelIndividual] = SingleLabel
        [LabelMaker] = SingleLabel
        [LabelSelection] = MultipleLabel
        [LabelSortCustomer] = MultipleLabel
        [LabelTransition] = SingleLabel
        [LetterHead] = SingleWrite
        [MENU_EXTRACT_COLLECTION_DATA] = SingleExtract
        [MENU_EXTRACT_DATA] = SingleExtract
        [MENU_EXTRACT_REPORT] = SingleExtract
        [MailMerge] = SingleMailMerge
        [MailMergeSelection] = MultipleMailMerge
        [MailMergeTransition] = SingleMailMerge
        [MailMergeWithInvoiceFile] = SingleMailMerge
        [ManageItemInRibbonMenu] = ManageWriteMenus
        [ManageLabelMenu] = ManageLabelMenus
        [ManageWordMenu] = ManageWordMenus
        [ManageWriteField] = ManageWriteMenus
        [Mobile] = SingleExtract
        [MobileSelection] = MultipleExtract
        [ODBC] = SingleExtract
        [ODBCLabels] = SingleLabel
        [OutputEMailLabels] = SingleLabel
        [OutputMailMerge] = SingleMailMerge
        [OutputMailMergeWeb] = SingleMailMerge
        [OutputPostalLabels] = SingleLabel
        [OutputPostalLabelsWeb] = SingleLabel
        [OutputSMS] = SingleSMS
        [PersonInsight] = SingleExtract
        [RecordCardInsight] = SingleExtract
        [RecordCardSingle] = SingleWrite
        [SCORM] = SingleExtract
        [SendSMS] = SingleSMS
        [SingleLetter] = SingleWrite
        [TelecomActionsPhone] = SinglePhoneLandLine
        [TelecomActionsSMS] = SingleSMS
        [Text] = SingleSMS
        [TextMessage] = SingleSMS
        [TextReport] = SingleSMS
        [TextSelectionOf] = MultipleSMS
        [WordLabel] = SingleLabel
        [WordMailMerge] = SingleMailMerge
        [WordReport] = SingleExtract
        [Write] = SingleWrite
        [WriteCommLetter] = SingleWrite
        [WriteMultipleEmailToCommRecord_FromUserDoc] = MultipleEmail
        [WriteToField] = SingleWrite
        [WriteTransition] = SingleWrite
        [WriteUserDocMulipleToCommRecord] = MultipleWrite
        [WriteUserDocToCommLetter] = SingleWrite
        [groupProduceLabels] = MultipleLabel
        [groupProduceReports] = MultipleExtract
        [groupWriteTo] = MultipleWrite
        [memberEmail] = SingleEmail
        [memberProduceLabels] = SingleLabel
        [memberProduceReports] = SingleExtract
        [memberSMS] = SingleSMS
        [memberWriteTo] = SingleWrite
    End Enum

    Public Property DynamicMenuType As DynamicMenuTypeEnum
    Public Property CommunicationInfo As CommunicationInfo
    Public Property CaptionMask As String
    Public Property FunctionKey As String
    Public Property Arguments As Object
    Public Property DocumentName As String
    Public Property DocumentID As Guid
    Private m_DocumentStream As Stream
    Public ReadOnly Property DocumentStream As Stream
        Get
            ' A Guid compared with Nothing means Guid.Empty, so an item without a document ID
            ' never touches the database and returns Nothing. The stream is loaded once and
            ' cached, so versions saved after the first read are not picked up.
            If DocumentID <> Nothing AndAlso m_DocumentStream Is Nothing Then
                'no stream object is available, need to go and get the stream from the database
                Using DM As New DocumentManager(ConnectionKey)
                    Dim dv As tblDocumentVersion = DM.GetLatestDocumentVersion(DocumentID)
                    ' The stream stays usable after the DocumentManager is disposed because it
                    ' holds the version's bytes, not the connection.
                    m_DocumentStream = New MemoryStream(dv.DocumentImage)
                End Using
            End If
            ' Every read returns the same instance, so its position is shared by all callers;
            ' rewind it before reading again.
            Return m_DocumentStream
        End Get
    End Property

    ''' <summary>
    ''' Entry tied to a communication but with no document. Every constructor but the last sets
    ''' FunctionKey to an empty string.
    ''' </summary>
    Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, CommunicationInfo As CommunicationInfo, CaptionMask As String)
        Me.DynamicMenuType = DynamicMenuType
        Me.CommunicationInfo = CommunicationInfo
        Me.FunctionKey = ""
        Me.CaptionMask = CaptionMask
    End Sub
    ''' <summary>
    ''' Entry backed by a stored document; only the ID is kept here, and the contents are fetched on
    ''' the first read of DocumentStream.
    ''' </summary>
    Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, DocumentName As String, CommunicationInfo As CommunicationInfo, CaptionMask As String, DocumentID As Guid)
        Me.DynamicMenuType = DynamicMenuType
        Me.DocumentName = DocumentName
        Me.CommunicationInfo = CommunicationInfo
        Me.FunctionKey = ""
        Me.CaptionMask = CaptionMask
        Me.DocumentID = DocumentID
    End Sub
    ''' <summary>
    ''' Entry with neither a communication nor a document; CommunicationInfo is Nothing.
    ''' </summary>
    Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, CaptionMask As String)
        Me.DynamicMenuType = DynamicMenuType
        Me.CommunicationInfo = Nothing
        Me.FunctionKey = ""
        Me.CaptionMask = CaptionMask
    End Sub
    ''' <summary>
    ''' Arguments is stored as Object, so readers must cast it back to Object() to use the values.
    ''' </summary>
    Public Sub New(DynamicMenuType As DynamicMenuTypeEnum, FunctionKey As String, CaptionMask As String, Arguments As Object())
        Me.DynamicMenuType = DynamicMenuType
        Me.CommunicationInfo = Nothing
        Me.FunctionKey = FunctionKey
        Me.CaptionMask = CaptionMask
        Me.Arguments = Arguments
    End Sub

End Class
