' Holds a named section and its list of QuerySubSectionViewModel children. Each setter hands its
' backing field to the inherited ChangePropertyValue and raises PropertyChanged for that property
' only when that call returns True.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core


Public Class QuerySectionViewModel
    Inherits BaseViewModel
    Public Sub New()
    End Sub

    Private m_SectionName As String
    Public Property SectionName As String
        Get
            Return m_SectionName
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_SectionName, value, "") Then
                Me.RaisePropertyChanged("SectionName")
            End If
        End Set
    End Property

    Private m_SubSectionList As List(Of QuerySubSectionViewModel)
    ''' <summary>
    ''' Only assigning a new list notifies, because List(Of T) raises no change events. Adding or
    ''' removing items in the current list sends nothing.
    ''' </summary>
    Public Property SubSectionList As List(Of QuerySubSectionViewModel)
        Get
            Return m_SubSectionList
        End Get
        Set(ByVal value As List(Of QuerySubSectionViewModel))
            If Me.ChangePropertyValue(Me.m_SubSectionList, value, "") Then
                Me.RaisePropertyChanged("SubSectionList")
            End If
        End Set
    End Property
End Class
