''' <summary>
''' Holds one activity section row, with its description, narrative and image flag. It maps them
''' onto the record-card base overrides: the description, the fixed table name and the Guid key.
''' </summary>
Public Class ActivitySectionModel
    Inherits Xperios.Core.RecordCardBaseModel

    ''' <summary>
    ''' Archive is an inherited member, cleared here so new records start unarchived; the Guid key
    ''' is set on its property instead.
    ''' </summary>
    Public Sub New()
        Me.Archive = False           'Turn off archive by default
    End Sub

#Region "Model Properties"

    <System.Runtime.Serialization.DataMember>
    Public Property ActivitySection As System.Guid = Guid.NewGuid          'Default a Guid Primary Key on Create Model

    <System.Runtime.Serialization.DataMember>
    Public Property ActivitySectionDsc As String = ""

    <System.Runtime.Serialization.DataMember>
    Public Property ActivitySectionNarrative As String = ""

    <System.Runtime.Serialization.DataMember>
    Public Property ImageExists As Boolean = False

#End Region

#Region "RecordCard"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ActivitySectionDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivitySection"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ActivitySection
        End Get
    End Property

#End Region

End Class
