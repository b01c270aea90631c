' Carries one validation message with its line and column position, and raises property change
' notifications so bound views can update. It also builds a display header and an icon name from
' the line number. A LineNo of -1 marks a message that belongs to no particular line. Any other
' LineNo is treated as zero-based and shown one higher.
Imports Tortenix.Xperios.ViewModels

Public Class ValidationProgressMsg
    Inherits BaseViewModel

    Private m_LineNo As Integer
    Private m_ColNo As Integer
    Private m_ColName As String
    Private m_Message As String

    Public Property LineNo As Integer
        Get
            Return m_LineNo
        End Get
        Set(value As Integer)
            ' The notification is raised only when ChangePropertyValue reports that the stored
            ' value actually changed. The other setters in this class follow the same pattern.
            If Me.ChangePropertyValue(Of Integer)(m_LineNo, value) Then Me.RaisePropertyChanged("LineNo")
        End Set
    End Property

    Public Property ColNo As Integer
        Get
            Return m_ColNo
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_ColNo, value) Then Me.RaisePropertyChanged("ColNo")
        End Set
    End Property

    Public Property ColName As String
        Get
            Return m_ColName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ColName, value) Then Me.RaisePropertyChanged("ColName")
        End Set
    End Property

    Public Property Message As String
        Get
            Return m_Message
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_Message, value) Then Me.RaisePropertyChanged("Message")
        End Set
    End Property

    Public ReadOnly Property MessageHeader As String
        Get
            Dim strMessageHeader As String
            ' With -1 the header is the message alone. Otherwise the line is shown one-based:
            ' LineNo 4 with Message "Bad date" gives "(5) - Bad date".
            If LineNo = -1 Then
                strMessageHeader = String.Format("{0}", Message)
            Else
                strMessageHeader = String.Format("({0}) - {1}", LineNo + 1, Message)
            End If

            Return strMessageHeader
        End Get

    End Property

    Public ReadOnly Property MessageIconPath As String
        Get
            Dim strMessageIconPath As String
            ' Uses the same -1 test as MessageHeader to choose one of two fixed icon names.
            If LineNo = -1 Then
                strMessageIconPath = "SpreadsheetImportMinusOne"
            Else
                strMessageIconPath = "SpreadsheetImportOther"

            End If
            Return strMessageIconPath
        End Get
    End Property

End Class
