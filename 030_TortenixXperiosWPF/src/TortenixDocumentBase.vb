''' <summary>
''' Holds a document's data source, typed Object, and the file name of its design; DesignFileName
''' starts as an empty string, not Nothing.
''' </summary>
Public Class TortenixDocumentBase




    Private m_DataSource As Object
    Property DataSource As Object
        Get
            Return m_DataSource
        End Get
        Set(value As Object)
            m_DataSource = value
        End Set
    End Property

    Private m_DesignFileName As String = ""
    Property DesignFileName() As String
        Get
            Return m_DesignFileName
        End Get
        Set(Value As String)
            m_DesignFileName = Value
        End Set
    End Property


End Class
