''' <summary>
''' Holds one row of a teacher's contract summary: a contract identifier, area and faculty text, a
''' contract description, a primary-contract flag, contracted weeks, programmed and unprogrammed
''' hours and a contract basis. The constructor runs the base constructor first and then sets every
''' backing field. Each property reads and writes its field directly, with no validation or
''' conversion, and every property is marked for data-contract serialization. No property depends on
''' another, so they may be set in any order.
''' </summary>
Public Class Teacher_SelectContractSummaryModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _TeacherContract = Guid.NewGuid
    ' AreaDsc and FacultyDsc start as Nothing, unlike TeacherContractDsc, which starts as a
    ' zero-length string, so code that reads the first two before they are assigned must allow for
    ' a null reference.
    _AreaDsc = Nothing
    _FacultyDsc = Nothing
    _TeacherContractDsc = ""
    _PrimaryContract = False
    ' Nothing leaves the nullable Byte without a value, so HasValue is False until a count is
    ' assigned; any count given must fit a Byte, 0 through 255.
    _ContractedWeeks = Nothing
    _ProgrammedHours = 0
    _UnprogrammedHours = 0
    _ContractBasis = 0
  End Sub
#End Region

#Region "Properties"

  Private _TeacherContract As System.Guid
  <System.Runtime.Serialization.DataMember()>
  Public Property TeacherContract() As System.Guid
    Get
      Return Me._TeacherContract
    End Get
    Set(ByVal value As System.Guid)
      Me._TeacherContract = value
    End Set
  End Property

  Private _AreaDsc As String
  <System.Runtime.Serialization.DataMember()>
  Public Property AreaDsc() As String
    Get
      Return Me._AreaDsc
    End Get
    Set(ByVal value As String)
      Me._AreaDsc = value
    End Set
  End Property

  Private _FacultyDsc As String
  <System.Runtime.Serialization.DataMember()>
  Public Property FacultyDsc() As String
    Get
      Return Me._FacultyDsc
    End Get
    Set(ByVal value As String)
      Me._FacultyDsc = value
    End Set
  End Property

  Private _TeacherContractDsc As String
  <System.Runtime.Serialization.DataMember()>
  Public Property TeacherContractDsc() As String
    Get
      Return Me._TeacherContractDsc
    End Get
    Set(ByVal value As String)
      Me._TeacherContractDsc = value
    End Set
  End Property

  Private _PrimaryContract As Boolean
  <System.Runtime.Serialization.DataMember()>
  Public Property PrimaryContract() As Boolean
    Get
      Return Me._PrimaryContract
    End Get
    Set(ByVal value As Boolean)
      Me._PrimaryContract = value
    End Set
  End Property

  Private _ContractedWeeks As System.Nullable(Of Byte)
  <System.Runtime.Serialization.DataMember()>
  Public Property ContractedWeeks() As System.Nullable(Of Byte)
    Get
      Return Me._ContractedWeeks
    End Get
    Set(ByVal value As System.Nullable(Of Byte))
      Me._ContractedWeeks = value
    End Set
  End Property

  Private _ProgrammedHours As Integer
  <System.Runtime.Serialization.DataMember()>
  Public Property ProgrammedHours() As Integer
    Get
      Return Me._ProgrammedHours
    End Get
    Set(ByVal value As Integer)
      Me._ProgrammedHours = value
    End Set
  End Property

  Private _UnprogrammedHours As Integer
  <System.Runtime.Serialization.DataMember()>
  Public Property UnprogrammedHours() As Integer
    Get
      Return Me._UnprogrammedHours
    End Get
    Set(ByVal value As Integer)
      Me._UnprogrammedHours = value
    End Set
  End Property

  ''' <summary>
  ''' Byte limits the basis to 0 through 255; converting a larger number such as 300 with CByte
  ''' before assigning it throws OverflowException.
  ''' </summary>
  Private _ContractBasis As Byte
  <System.Runtime.Serialization.DataMember()>
  Public Property ContractBasis() As Byte
    Get
      Return Me._ContractBasis
    End Get
    Set(ByVal value As Byte)
      Me._ContractBasis = value
    End Set
  End Property

#End Region

End Class
