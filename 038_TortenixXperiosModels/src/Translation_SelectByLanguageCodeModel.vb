''' <summary>
''' Holds one translation entry together with its language: the language's identifier and
''' description, the translation's identifier, its source and key text, the translated description,
''' and an optional confirmation date and confirming identifier. The constructor runs the base
''' constructor, gives TranslationLanguage a fresh GUID, sets Translation to Guid.Empty and every
''' string to a zero-length string, and leaves both confirmation fields without a value. The
''' properties pass values straight through to their fields with no checks, and all of them are
''' marked as data members.
''' </summary>
Public Class Translation_SelectByLanguageCodeModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _TranslationLanguage = Guid.NewGuid
    _TranslationLanguageDsc = ""
    ' Only the language identifier is generated, so two new instances share the same Translation
    ' value but differ in TranslationLanguage.
    _Translation = Guid.Empty
    _Source = ""
    _TranslationKey = ""
    _TranslationDsc = ""
    ' Both confirmation fields start as Nothing and are independent, so a confirmed date can exist
    ' without a confirming identifier, and the reverse.
    _ConfirmedDate = Nothing
    _ConfirmedZendevioID = Nothing
  End Sub
#End Region

#Region "Properties"

  Private _TranslationLanguage As System.Guid
  <System.Runtime.Serialization.DataMember()>
  Public Property TranslationLanguage() As System.Guid
    Get
      Return Me._TranslationLanguage
    End Get
    Set(ByVal value As System.Guid)
      Me._TranslationLanguage = value
    End Set
  End Property

  Private _TranslationLanguageDsc As String
  <System.Runtime.Serialization.DataMember()>
  Public Property TranslationLanguageDsc() As String
    Get
      Return Me._TranslationLanguageDsc
    End Get
    Set(ByVal value As String)
      Me._TranslationLanguageDsc = value
    End Set
  End Property

  Private _Translation As System.Guid
  <System.Runtime.Serialization.DataMember()>
  Public Property Translation() As System.Guid
    Get
      Return Me._Translation
    End Get
    Set(ByVal value As System.Guid)
      Me._Translation = value
    End Set
  End Property

  Private _Source As String
  <System.Runtime.Serialization.DataMember()>
  Public Property Source() As String
    Get
      Return Me._Source
    End Get
    Set(ByVal value As String)
      Me._Source = value
    End Set
  End Property

  Private _TranslationKey As String
  <System.Runtime.Serialization.DataMember()>
  Public Property TranslationKey() As String
    Get
      Return Me._TranslationKey
    End Get
    Set(ByVal value As String)
      Me._TranslationKey = value
    End Set
  End Property

  Private _TranslationDsc As String
  <System.Runtime.Serialization.DataMember()>
  Public Property TranslationDsc() As String
    Get
      Return Me._TranslationDsc
    End Get
    Set(ByVal value As String)
      Me._TranslationDsc = value
    End Set
  End Property

  Private _ConfirmedDate As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property ConfirmedDate() As System.Nullable(Of System.DateTime)
    Get
      Return Me._ConfirmedDate
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._ConfirmedDate = value
    End Set
  End Property

  Private _ConfirmedZendevioID As System.Nullable(Of System.Guid)
  <System.Runtime.Serialization.DataMember()>
  Public Property ConfirmedZendevioID() As System.Nullable(Of System.Guid)
    Get
      Return Me._ConfirmedZendevioID
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      Me._ConfirmedZendevioID = value
    End Set
  End Property

#End Region

End Class
