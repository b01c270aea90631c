''' <summary>
''' Holds one tuition applicant's term summary: the applicant identifier, an optional identifier it
''' progressed from, an earliest date, a start date and an optional count of active terms. The
''' constructor gives the applicant a fresh GUID and leaves the other four fields without a value.
''' The properties store values as given, and nothing here relates StartDate to EarliestDate.
''' </summary>
Public Class TuitionApplicant_GetActiveTermsModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _TuitionApplicant = Guid.NewGuid
    ' ProgressedFrom may stay without a value, while TuitionApplicant gets a generated GUID at
    ' construction.
    _ProgressedFrom = Nothing
    _EarliestDate = Nothing
    _StartDate = Nothing
    ' ActiveTerms is a nullable Integer, so an unset count (HasValue False) stays distinct from a
    ' count of 0 assigned by a caller.
    _ActiveTerms = Nothing
  End Sub
#End Region

#Region "Properties"

  Private _TuitionApplicant As System.Guid
  <System.Runtime.Serialization.DataMember()>
  Public Property TuitionApplicant() As System.Guid
    Get
      Return Me._TuitionApplicant
    End Get
    Set(ByVal value As System.Guid)
      Me._TuitionApplicant = value
    End Set
  End Property

  Private _ProgressedFrom As System.Nullable(Of System.Guid)
  <System.Runtime.Serialization.DataMember()>
  Public Property ProgressedFrom() As System.Nullable(Of System.Guid)
    Get
      Return Me._ProgressedFrom
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      Me._ProgressedFrom = value
    End Set
  End Property

  Private _EarliestDate As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property EarliestDate() As System.Nullable(Of System.DateTime)
    Get
      Return Me._EarliestDate
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._EarliestDate = value
    End Set
  End Property

  Private _StartDate As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property StartDate() As System.Nullable(Of System.DateTime)
    Get
      Return Me._StartDate
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._StartDate = value
    End Set
  End Property

  Private _ActiveTerms As System.Nullable(Of Integer)
  <System.Runtime.Serialization.DataMember()>
  Public Property ActiveTerms() As System.Nullable(Of Integer)
    Get
      Return Me._ActiveTerms
    End Get
    Set(ByVal value As System.Nullable(Of Integer))
      Me._ActiveTerms = value
    End Set
  End Property

#End Region

End Class
