''' <summary>
''' Holds one translation-language record: its own identifier, the translation it belongs to, a
''' language code, descriptions for the language and for the translation, and an optional
''' confirmation date and confirming identifier. The constructor gives TranslationLanguage a fresh
''' GUID but sets Translation to Guid.Empty, so the link to a translation is not generated and has
''' to be assigned by the caller. The properties are unchecked read/write wrappers over their
''' fields.
''' </summary>
Public Class TranslationLanguage_SelectByTranslationDscModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _TranslationLanguage = Guid.NewGuid
    _Translation = Guid.Empty
    ' LanguageCode is free text with no format or length check here, so any string is accepted, an
    ' empty one included.
    _LanguageCode = ""
    _TranslationLanguageDsc = ""
    ' ConfirmedDate and ConfirmedZendevioID start without a value; nothing here keeps them in
    ' step, so one can be set while the other stays empty.
    _ConfirmedDate = Nothing
    _ConfirmedZendevioID = Nothing
    _TranslationDsc = ""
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

  Private _LanguageCode As String
  <System.Runtime.Serialization.DataMember()>
  Public Property LanguageCode() As String
    Get
      Return Me._LanguageCode
    End Get
    Set(ByVal value As String)
      Me._LanguageCode = value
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
