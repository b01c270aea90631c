' Holds one row of a teacher payment extract as an object derived from DataObjectRowBase: teacher
' identity, name, NI number, ledger and pay codes, amounts, duration, pay scale and source type.
' Each property setter passes its name, its backing field and the new value to the inherited
' SetDataValue instead of assigning the field. The constructor seeds its defaults through those
' same setters, so the initial values also pass through that base-class call. Getters return the
' backing fields directly.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Public Class dtoTeacherPaymentExtract
    Inherits DataObjectRowBase

    ''' <summary>
    ''' Defaults are set through the properties after the base constructor has run. Title is the
    ''' only property not given one here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Nothing assigned to a Guid yields Guid.Empty, the same value PayScale is given
        ' explicitly below.
        TeacherID = Nothing
        PayReference = ""
        FirstName = ""
        LastName = ""
        NINumber = ""
        LedgerCodeDsc = ""
        PayCode = ""
        ' The literal 0 widens to Decimal here. For the Byte and Short properties below it
        ' narrows, which compiles because the constant fits their range.
        PayDue = 0
        VAT = 0
        PayType = 0
        Duration = 0
        PayScale = System.Guid.Empty
        PayScaleDsc = ""
        PayScalePoint = 0
        FinancialCode = ""
        SourceType = 0
    End Sub

    ''' <summary>
    ''' The getter reads this field. The setter hands it to SetDataValue and never assigns it
    ''' itself.
    ''' </summary>
    Private m_TeacherID As System.Guid
    <DataMember()>
    Public Property TeacherID() As System.Guid
        Get
            Return Me.m_TeacherID
        End Get
        Set(ByVal value As System.Guid)
            ' The property name is passed as a string literal, so renaming the property does not
            ' update it; change both together.
            Me.SetDataValue("TeacherID", Me.m_TeacherID, value)
        End Set
    End Property

    ''' <summary>
    ''' Byte limits PayType to 0 to 255, so a wider value converted into it outside that range
    ''' overflows before the setter runs.
    ''' </summary>
    Private m_PayType As Byte
    <DataMember()>
    Public Property PayType() As Byte
        Get
            Return Me.m_PayType
        End Get
        Set(ByVal value As Byte)
            Me.SetDataValue("PayType", Me.m_PayType, value)
        End Set
    End Property

    Private m_PayReference As String
    <DataMember()>
    Public Property PayReference() As String
        Get
            Return Me.m_PayReference
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("PayReference", Me.m_PayReference, value)
        End Set
    End Property

    ''' <summary>
    ''' Title gets no default in the constructor, so on a fresh row its field keeps Nothing, and
    ''' readers must allow for that.
    ''' </summary>
    Private m_Title As String
    <DataMember()>
    Public Property Title() As String
        Get
            Return Me.m_Title
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("Title", Me.m_Title, value)
        End Set
    End Property

    Private m_FirstName As String
    <DataMember()>
    Public Property FirstName() As String
        Get
            Return Me.m_FirstName
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("FirstName", Me.m_FirstName, value)
        End Set
    End Property

    Private m_LastName As String
    <DataMember()>
    Public Property LastName() As String
        Get
            Return Me.m_LastName
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("LastName", Me.m_LastName, value)
        End Set
    End Property

    Private m_NINumber As String
    <DataMember()>
    Public Property NINumber() As String
        Get
            Return Me.m_NINumber
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("NINumber", Me.m_NINumber, value)
        End Set
    End Property

    Private m_LedgerCodeDsc As String
    <DataMember()>
    Public Property LedgerCodeDsc() As String
        Get
            Return Me.m_LedgerCodeDsc
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("LedgerCodeDsc", Me.m_LedgerCodeDsc, value)
        End Set
    End Property

    Private m_PayCode As String
    <DataMember()>
    Public Property PayCode() As String
        Get
            Return Me.m_PayCode
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("PayCode", Me.m_PayCode, value)
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps PayDue and VAT exact in base ten, so sums of pay and tax do not pick up binary
    ''' floating-point rounding.
    ''' </summary>
    Private m_PayDue As Decimal
    <DataMember()>
    Public Property PayDue() As Decimal
        Get
            Return Me.m_PayDue
        End Get
        Set(ByVal value As Decimal)
            Me.SetDataValue("PayDue", Me.m_PayDue, value)
        End Set
    End Property

    Private m_VAT As Decimal
    <DataMember()>
    Public Property VAT() As Decimal
        Get
            Return Me.m_VAT
        End Get
        Set(ByVal value As Decimal)
            Me.SetDataValue("VAT", Me.m_VAT, value)
        End Set
    End Property

    ''' <summary>
    ''' Short limits Duration to the range -32768 to 32767.
    ''' </summary>
    Private m_Duration As Short
    <DataMember()>
    Public Property Duration() As Short
        Get
            Return Me.m_Duration
        End Get
        Set(ByVal value As Short)
            Me.SetDataValue("Duration", Me.m_Duration, value)
        End Set
    End Property

    Private m_PayScale As System.Guid
    <DataMember()>
    Public Property PayScale() As System.Guid
        Get
            Return Me.m_PayScale
        End Get
        Set(ByVal value As System.Guid)
            Me.SetDataValue("PayScale", Me.m_PayScale, value)
        End Set
    End Property

    Private m_PayScaleDsc As String
    <DataMember()>
    Public Property PayScaleDsc() As String
        Get
            Return Me.m_PayScaleDsc
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("PayScaleDsc", Me.m_PayScaleDsc, value)
        End Set
    End Property

    ''' <summary>
    ''' Like PayType, PayScalePoint is a Byte, so it holds 0 to 255.
    ''' </summary>
    Private m_PayScalePoint As Byte
    <DataMember()>
    Public Property PayScalePoint() As Byte
        Get
            Return Me.m_PayScalePoint
        End Get
        Set(ByVal value As Byte)
            Me.SetDataValue("PayScalePoint", Me.m_PayScalePoint, value)
        End Set
    End Property

    Private m_FinancialCode As String
    <DataMember()>
    Public Property FinancialCode() As String
        Get
            Return Me.m_FinancialCode
        End Get
        Set(ByVal value As String)
            Me.SetDataValue("FinancialCode", Me.m_FinancialCode, value)
        End Set
    End Property

    ''' <summary>
    ''' SourceType is an Integer, unlike the Byte-sized PayType, so the two codes do not share a
    ''' range.
    ''' </summary>
    Private m_SourceType As Integer
    <DataMember()>
    Public Property SourceType() As Integer
        Get
            Return Me.m_SourceType
        End Get
        Set(ByVal value As Integer)
            Me.SetDataValue("SourceType", Me.m_SourceType, value)
        End Set
    End Property

End Class
