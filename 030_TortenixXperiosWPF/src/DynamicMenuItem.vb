''' <summary>
''' Holds the data behind one entry of a menu built at run time: a kind from DynamicMenuTypeEnum, a
''' caption mask, and, depending on the constructor used, communication info, a document name and
''' ID, or a function key with arguments. The four constructors cover those combinations. Each sets
''' FunctionKey to an empty string unless one is passed in, so it is never left Nothing after
''' construction. DocumentStream can be read but never assigned from outside.
''' </summary>
Public Class DynamicMenuItem

    Public Property DynamicMenuType As DynamicMenuTypeEnum
    Public Property CommunicationInfo As ViewModels.CommunicationInfoViewModel

    Public Property CaptionMask As String

    Public Property FunctionKey As String

    ''' <summary>
    ''' Typed Object, but the function-key constructor stores an Object array here, so readers must
    ''' cast it back to use the items.
    ''' </summary>
    Public Property Arguments As Object
    Public Property DocumentName As String
    Public Property DocumentID As Guid
    ''' <summary>
    ''' Backing field for DocumentStream; the class offers no public way to assign it.
    ''' </summary>
    Private m_DocumentStream As IO.Stream
    Public ReadOnly Property DocumentStream As IO.Stream
        Get
            Return m_DocumentStream
        End Get
    End Property


    ''' <summary>
    ''' Use for entries tied to a communication target. DocumentName, DocumentID and Arguments keep
    ''' their default values.
    ''' </summary>
    Public Sub New(ByVal DynamicMenuType As DynamicMenuTypeEnum, ByVal CommunicationInfo As ViewModels.CommunicationInfoViewModel,
                   ByVal CaptionMask As String)


        Me.DynamicMenuType = DynamicMenuType
        Me.CommunicationInfo = CommunicationInfo
        Me.FunctionKey = ""
        Me.CaptionMask = CaptionMask


    End Sub
    ''' <summary>
    ''' Document-bound variant: it also records which stored document the entry refers to, by both
    ''' name and ID.
    ''' </summary>
    Public Sub New(ByVal DynamicMenuType As DynamicMenuTypeEnum, ByVal DocumentName As String, ByVal CommunicationInfo As ViewModels.CommunicationInfoViewModel,
               ByVal CaptionMask As String, ByVal DocumentID As Guid)


        Me.DynamicMenuType = DynamicMenuType
        Me.DocumentName = DocumentName
        Me.CommunicationInfo = CommunicationInfo
        Me.FunctionKey = ""
        Me.CaptionMask = CaptionMask
        Me.DocumentID = DocumentID


    End Sub
    ''' <summary>
    ''' Values are implicit, numbered from 0 in declaration order, so inserting a member shifts the
    ''' numeric value of every later member.
    ''' </summary>
    Public Enum DynamicMenuTypeEnum
        SingleWrite
        MultipleWrite
        SingleLabel
        MultipleLabel
        SingleExtract
        MultipleExtract
        SingleSMS
        MultipleSMS
        SingleEmail
        MultipleEmail

        Print
        SingleMailMerge
        MultipleMailMerge
        CreateSingleWriteDocument
        CreateMultipleWriteDocument
        CreateSingleLabelDocument
        CreateMultipleLabelDocument
        CreateSingleMailMergeDocument
        CreateMultipleMailMergeDocument
        ManageWriteMenus
        ManageLabelMenus
        ManageWordMenus
        SinglePhoneLandLine
        SinglePhoneMobile

    End Enum

    ''' <summary>
    ''' For entries with no communication target; CommunicationInfo is set to Nothing explicitly.
    ''' </summary>
    Public Sub New(ByVal DynamicMenuType As DynamicMenuTypeEnum, ByVal CaptionMask As String)


        Me.DynamicMenuType = DynamicMenuType
        Me.CommunicationInfo = Nothing
        Me.FunctionKey = ""
        Me.CaptionMask = CaptionMask


    End Sub
    ''' <summary>
    ''' Function-key variant: the key and its argument array travel together, and CommunicationInfo
    ''' is Nothing.
    ''' </summary>
    Public Sub New(ByVal DynamicMenuType As DynamicMenuTypeEnum, ByVal FunctionKey As String, ByVal CaptionMask As String, ByVal Arguments() As Object)


        Me.DynamicMenuType = DynamicMenuType
        Me.CommunicationInfo = Nothing
        Me.FunctionKey = FunctionKey
        Me.CaptionMask = CaptionMask
        Me.Arguments = Arguments


    End Sub

End Class
