''' <summary>
''' Same fields as Translation_SelectByLanguageCodeModel except ConfirmedDate and
''' ConfirmedZendevioID, so no confirmation state is carried or serialized.
''' </summary>
Public Class Translation_SelectUnconfirmedModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  ''' <summary>
  ''' Runs the base constructor first, then gives the language identifier a fresh GUID, the
  ''' translation identifier Guid.Empty and each string a zero-length value.
  ''' </summary>
  Public Sub New()
    MyBase.New

    'Default all property values...
    _TranslationLanguage = Guid.NewGuid
    _TranslationLanguageDsc = ""
    ' Translation is not generated here, so two new instances have equal Translation values while
    ' their TranslationLanguage values differ.
    _Translation = Guid.Empty
    _Source = ""
    _TranslationKey = ""
    _TranslationDsc = ""
  End Sub
#End Region

#Region "Properties"

  ''' <summary>
  ''' Each property is a direct read/write wrapper with no validation, so any value, including
  ''' Nothing for the strings, is stored as given.
  ''' </summary>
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

  ''' <summary>
  ''' Source, TranslationKey and TranslationDsc are separate fields, and setting one never changes
  ''' another.
  ''' </summary>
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

  ''' <summary>
  ''' The key is stored with no format check, and nothing here detects the same key on two
  ''' instances.
  ''' </summary>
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

#End Region

End Class
