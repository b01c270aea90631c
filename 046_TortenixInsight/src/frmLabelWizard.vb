' Holds the label document and data source for the wizard form in two read-write properties that
' store and return values without any checks.
Partial Public Class frmLabelWizard
    Inherits Tortenix.CoreV4.frmBase

    Public Property LabelDocument As LabelDocument
        Get
            Return m_LabelDocument
        End Get
        Set(value As LabelDocument)
            m_LabelDocument = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object, so any value, including Nothing, is stored and returned unchanged.
    ''' </summary>
    Public Property DataSource As Object
        Get
            Return m_DataSource
        End Get
        Set(value As Object)
            m_DataSource = value
        End Set
    End Property
End Class
