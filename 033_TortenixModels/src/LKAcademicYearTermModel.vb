''' <summary>
''' Holds one academic year term row: its key, description, parent year, term number, date range,
''' optional break range and session defaults. It also exposes its key and archive flag through
''' ILKRowBaseModel, so code written against that interface can handle it.
''' </summary>
Public Class LKAcademicYearTermModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property AcademicYearTerm As System.Guid
    Public Property AcademicYearTermDsc As String
    Public Property AcademicYear As System.Guid
    Public Property TermNo As Byte
    Public Property FromDate As System.DateTime
    Public Property ToDate As System.DateTime
    Public Property BreakFromDate As System.DateTime?
    Public Property BreakToDate As System.DateTime?
    Public Property DefaultFirstSession As System.DateTime
    Public Property DefaultSessions As Byte
    Public Property OpenReporting As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The Academic Year Term holds different term dates based on the Academic Yer
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads straight from AcademicYearTerm with no backing value of its own, so setting
    ''' AcademicYearTerm changes ID as well.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AcademicYearTerm
        End Get
    End Property

End Class
