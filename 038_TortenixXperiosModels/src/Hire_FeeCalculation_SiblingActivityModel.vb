''' <summary>
''' Holds one sibling activity record: a nullable debtor, a sibling activity number, a nullable
''' pupil identifier, an academic year number and a nullable start date. Each property simply reads
''' or writes its backing field with no checks, and each carries DataMember for serialization.
''' </summary>
Public Class Hire_FeeCalculation_SiblingActivityModel
    Inherits Tortenix.Xperios.Core.BaseModel

    Private _Debtor As Nullable(Of Guid) = Nothing
    Private _SiblingActivity As Long = 0
    ''' <summary>
    ''' Nullable, so a record may have no pupil; readers must check HasValue before using Value,
    ''' which throws InvalidOperationException when empty.
    ''' </summary>
    Private _PupilID As Nullable(Of Guid) = Nothing
    Private _AcademicYearNo As Integer = 0
    ''' <summary>
    ''' Declared as Nullable(Of DateTime) while the property uses Nullable(Of Date); in Visual Basic
    ''' these are the same type, so no conversion happens.
    ''' </summary>
    Private _StartDate As Nullable(Of DateTime) = Nothing

    <System.Runtime.Serialization.DataMember()>
    Public Property Debtor As Nullable(Of Guid)
        Get
            Return _Debtor
        End Get
        Set(value As Nullable(Of Guid))
            _Debtor = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property SiblingActivity As Long
        Get
            Return _SiblingActivity
        End Get
        Set(value As Long)
            _SiblingActivity = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilID As Nullable(Of Guid)
        Get
            Return _PupilID
        End Get
        Set(value As Nullable(Of Guid))
            _PupilID = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYearNo As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(value As Integer)
            _AcademicYearNo = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property StartDate As Nullable(Of Date)
        Get
            Return _StartDate
        End Get
        Set(value As Nullable(Of Date))
            _StartDate = value
        End Set
    End Property
End Class
