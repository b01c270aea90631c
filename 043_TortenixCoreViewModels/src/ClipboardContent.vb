' Holds one clipboard read as a typed payload. An enum names the kind of content, and separate
' properties carry the audio stream, image bytes, file list, text or raw object. Name turns the
' kind into a display label.
Imports System.IO

Public Class ClipboardContent

  ''' <summary>
  ''' The first twelve members take the values 0 to 11 in order. Each later name reuses one of those
  ''' values.
  ''' </summary>
  Public Enum ClipboardObjectTypeEnum
    Unknown
    AudioStream
    FileList
    Image
    TextHTML
    TextRTF
    TextCSV
    TextPlain
    TextUnicode
    TextXml
    DataObject
    ClipboardError
    ' The names the platform helpers and the issue view models give the same payloads.
    Audio = AudioStream
    ''' <summary>
    ''' An alias compares equal to its target, so Csv = TextCSV is True and Name gives "CSV" for
    ''' both.
    ''' </summary>
    File = FileList
    PNG = Image
    HTML = TextHTML
    RTF = TextRTF
    Rft = TextRTF
    CommaSeparatedValue = TextCSV
    Csv = TextCSV
    Text = TextPlain
    Txt = TextPlain
    UnicodeText = TextUnicode
    UniCodeTxt = TextUnicode
    Xaml = TextXml
    NonText = DataObject
    ClipboardException = ClipboardError
    [Error] = ClipboardError
  End Enum


  ''' <summary>
  ''' Name reads only this property; none of the payload properties is checked against it.
  ''' </summary>
  Public Property ClipboardObjectType As ClipboardObjectTypeEnum

  Public Property AudioStream As Stream

  Public Property ImageByteArray As Byte()

  Public Property FileList As List(Of String)

  Public Property Text As String

  Public Property DataObject As Object

  Public ReadOnly Property Name As String
    Get
      ' ClipboardError and Unknown have no case of their own and both show as "Unknown".
      Select Case ClipboardObjectType
        Case ClipboardObjectTypeEnum.AudioStream
          Return "Audio"

        Case ClipboardObjectTypeEnum.DataObject
          Return "Object"

        Case ClipboardObjectTypeEnum.FileList
          Return "File List"

        Case ClipboardObjectTypeEnum.Image
          Return "Image"

        Case ClipboardObjectTypeEnum.TextCSV
          Return "CSV"

        Case ClipboardObjectTypeEnum.TextHTML
          Return "HTML"

        Case ClipboardObjectTypeEnum.TextRTF
          Return "RTF"

        Case ClipboardObjectTypeEnum.TextPlain
          Return "Text"

        Case ClipboardObjectTypeEnum.TextUnicode
          Return "Unicode Text"

        Case ClipboardObjectTypeEnum.TextXml
          Return "XML"

        ' This branch also catches integers cast to the enum that match no member, such as 99.
        Case Else
          Return "Unknown"

      End Select
    End Get
  End Property


End Class
