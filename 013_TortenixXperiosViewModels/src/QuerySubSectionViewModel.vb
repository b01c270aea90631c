' Holds a named subsection and its LKQueryViewModel list, and serves as the child item in
' QuerySectionViewModel.SubSectionList. Setters raise PropertyChanged under the property's own
' name only when the inherited ChangePropertyValue returns True.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core


Public Class QuerySubSectionViewModel
    Inherits BaseViewModel
    Public Sub New()
    End Sub

    Private m_SubSectionName As String
    Public Property SubSectionName As String
        Get
            Return m_SubSectionName
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Me.m_SubSectionName, value, "") Then
                Me.RaisePropertyChanged("SubSectionName")
            End If
        End Set
    End Property

    Private m_LKQueryViewModelList As List(Of LKQueryViewModel)
    ''' <summary>
    ''' The list is Nothing until assigned, since the constructor is empty. Changing its contents in
    ''' place raises no notification; only setting a new list does.
    ''' </summary>
    Public Property LKQueryViewModelList As List(Of LKQueryViewModel)
        Get
            Return m_LKQueryViewModelList
        End Get
        Set(ByVal value As List(Of LKQueryViewModel))
            If Me.ChangePropertyValue(Me.m_LKQueryViewModelList, value, "") Then
                Me.RaisePropertyChanged("LKQueryViewModelList")
            End If
        End Set
    End Property
End Class
