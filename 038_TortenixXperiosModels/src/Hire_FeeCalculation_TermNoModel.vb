''' <summary>
''' Describes one term of an academic year for a debtor: term number, year number, description, term
''' identifier, the term's from and to dates, and an optional break window given by two nullable
''' dates. Properties are unvalidated pass-throughs marked DataMember, so nothing enforces that
''' FromDate precedes ToDate or that the break falls inside the term.
''' </summary>
Public Class Hire_FeeCalculation_TermNoModel
    Inherits Tortenix.Xperios.Core.BaseModel

    Private _Debtor As Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Byte, so term numbers are limited to 0 to 255.
    ''' </summary>
    Private _TermNo As Byte = 0
    Private _AcademicYearNo As Integer = 0
    Private _AcademicYearTermDsc As String = ""
    Private _AcademicYearTerm As Guid = Guid.Empty
    ''' <summary>
    ''' FromDate and ToDate each default to Date.Now, evaluated separately at construction, so an
    ''' unset pair gives a range around the construction time rather than a fixed sentinel, and the
    ''' two values need not be equal.
    ''' </summary>
    Private _FromDate As Date = Date.Now
    Private _ToDate As Date = Date.Now
    ''' <summary>
    ''' The break dates are independent nullables, so either one may be set without the other;
    ''' callers need to handle a break with only one end.
    ''' </summary>
    Private _BreakFromDate As Nullable(Of Date) = Nothing
    Private _BreakToDate As Nullable(Of Date) = Nothing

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
    Public Property TermNo As Byte
        Get
            Return _TermNo
        End Get
        Set(value As Byte)
            _TermNo = value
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
    Public Property AcademicYearTermDsc As String
        Get
            Return _AcademicYearTermDsc
        End Get
        Set(value As String)
            _AcademicYearTermDsc = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYearTerm As Guid
        Get
            Return _AcademicYearTerm
        End Get
        Set(value As Guid)
            _AcademicYearTerm = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property FromDate As Date
        Get
            Return _FromDate
        End Get
        Set(value As Date)
            _FromDate = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property ToDate As Date
        Get
            Return _ToDate
        End Get
        Set(value As Date)
            _ToDate = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property BreakFromDate As Nullable(Of Date)
        Get
            Return _BreakFromDate
        End Get
        Set(value As Nullable(Of Date))
            _BreakFromDate = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property BreakToDate As Nullable(Of Date)
        Get
            Return _BreakToDate
        End Get
        Set(value As Nullable(Of Date))
            _BreakToDate = value
        End Set
    End Property
End Class
