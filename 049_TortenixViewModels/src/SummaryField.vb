' A report field that summarises another field. FieldSummaryType picks the kind of summary,
' DetailFieldName names the field being summarised and BandName the band. DataValue holds a Double
' result and only raises a change notice. Both constructors hand BaseField the Decimal type, so
' every summary field starts with Format "#####.##" and right alignment. CloneSummaryField copies
' the base settings plus the three summary settings.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class SummaryField
    Inherits BaseField

    Private m_FieldSummaryType As FieldSummaryTypeEnum
    Private m_DetailFieldName As String
    Private m_DataValue As Double
    Private m_BandName As String

    ''' <summary>
    ''' A Double, unlike the Object DataValue of the other fields, and not marked modified when
    ''' changed.
    ''' </summary>
    <Browsable(False)>
    Public Property DataValue As Double
        Get
            Return m_DataValue
        End Get
        Set(value As Double)
            If ChangePropertyValue(m_DataValue, value) Then
                RaisePropertyChanged(NameOf(DataValue))
            End If
        End Set
    End Property


    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Summary Type")>
    Public Property FieldSummaryType As FieldSummaryTypeEnum
        Get
            Return m_FieldSummaryType
        End Get
        Set(value As FieldSummaryTypeEnum)
            If ChangePropertyValue(m_FieldSummaryType, value) Then
                RaisePropertyChanged(NameOf(FieldSummaryType))
                SetModified()
            End If
        End Set
    End Property

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Field being Summerised")>
    Public Property DetailFieldName As String
        Get
            Return m_DetailFieldName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DetailFieldName, value) Then
                RaisePropertyChanged(NameOf(DetailFieldName))
                SetModified()
            End If
        End Set
    End Property

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The Band being Summerised")>
    Public Property BandName As String
        Get
            Return m_BandName
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and an empty string as equal. Assigning "" while
            ' the band name is Nothing is therefore skipped entirely, and the field stays Nothing.
            If m_BandName <> value Then
                If ChangePropertyValue(m_BandName, value) Then
                    RaisePropertyChanged(NameOf(BandName))
                    SetModified()
                End If
            End If
        End Set
    End Property

    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.SummaryField, DefaultName, GetType(System.Decimal))
    End Sub

    ''' <summary>
    ''' The parameter order differs from the shorter constructor: the summary type and detail field
    ''' come before DefaultName, and BandName comes last.
    ''' </summary>
    Public Sub New(Parent As SubArea, FieldSummaryType As FieldSummaryTypeEnum, DetailFieldName As String, DefaultName As String, BandName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.SummaryField, DefaultName, GetType(System.Decimal))
        Me.FieldSummaryType = FieldSummaryType
        Me.DetailFieldName = DetailFieldName
        Me.BandName = BandName
    End Sub

    Public Sub CloneSummaryField(ClonedSummaryField As SummaryField)
        CloneBaseField(ClonedSummaryField)
        ' Set after CloneBaseField, so the target ends as SummaryField whatever CloneDisplayObject
        ' wrote.
        ClonedSummaryField.DisplayObjectType = DisplayObjectTypeEnum.SummaryField
        ClonedSummaryField.FieldSummaryType = FieldSummaryType
        ClonedSummaryField.DetailFieldName = DetailFieldName
        ClonedSummaryField.BandName = BandName
    End Sub

End Class
