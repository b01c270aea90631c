''' <summary>
''' Carries the same term fields as LKAcademicYearTermModel, with each property tagged DataMember
''' for data-contract serialization. Unlike that class and the other sync models shown, it has no
''' Archive flag and no ID, and it implements no interface. It therefore cannot be passed where an
''' ILKRowBaseModel is expected.
''' </summary>
Public Class syncAcademicYearTermModel
    Inherits Tortenix.Xperios.Core.BaseModel
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYearTerm As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYearTermDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYear As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property TermNo As Byte
    <System.Runtime.Serialization.DataMember()>
    Public Property FromDate As System.DateTime
    <System.Runtime.Serialization.DataMember()>
    Public Property ToDate As System.DateTime
    ''' <summary>
    ''' Both break dates are nullable, so a term with no break carries Nothing in them instead of a
    ''' placeholder date.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property BreakFromDate As System.DateTime?
    <System.Runtime.Serialization.DataMember()>
    Public Property BreakToDate As System.DateTime?
    <System.Runtime.Serialization.DataMember()>
    Public Property DefaultFirstSession As System.DateTime
    <System.Runtime.Serialization.DataMember()>
    Public Property DefaultSessions As Byte
    <System.Runtime.Serialization.DataMember()>
    Public Property OpenReporting As Boolean

    ''' <summary>
    ''' The Academic Year Term holds different term dates based on the Academic Yer
    ''' </summary>
    Public Sub New()
    End Sub


End Class
