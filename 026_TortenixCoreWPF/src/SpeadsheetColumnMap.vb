''' <summary>
''' Pairs a spreadsheet column number with a reflected property and a date format choice, either
''' None or one of three day, month and year orderings. The class only stores these three values
''' through plain properties with no checks, so ColNo and ColPropertyInfo keep whatever the caller
''' assigns, including zero or Nothing.
''' </summary>
Public Class SpeadsheetColumnMap
    Private _ColNo As Integer
    Private _ColPropertyInfo As Reflection.PropertyInfo
    Private _DateFormat As DateFormatEnum

    Public Enum DateFormatEnum
        None
        DD_MMM_YY
        DD_MM_YY
        MM_DD_YY
    End Enum


    Public Property ColNo As Integer
        Get
            Return _ColNo
        End Get
        Set(value As Integer)
            _ColNo = value
        End Set
    End Property

    Public Property ColPropertyInfo As Reflection.PropertyInfo
        Get
            Return _ColPropertyInfo
        End Get
        Set(value As Reflection.PropertyInfo)
            _ColPropertyInfo = value
        End Set
    End Property

    Public Property DateFormat As DateFormatEnum
        Get
            Return _DateFormat
        End Get
        Set(value As DateFormatEnum)
            _DateFormat = value
        End Set
    End Property

End Class
