' Keeps the form and teacher lookup lists for the collection and fills them from the server at
' most once. When IsDependancyViewModel is True, both getters read the list from ParentViewModel
' by property name instead of the local field, and LoadLookups makes no server calls. Only a
' standalone collection fetches and stores its own lists. After each list is stored, change
' notifications go out for the available-list and display-name properties built from it.
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Partial Public Class ProspectusItemViewModelCollection


#Region "Lookup Values"

#Region "Locale Lookup Values"


    'Note: If this ViewModel is in List Mode then we need to keep a reference to the Teacher LK on the owning

    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

    ''' <summary>
    ''' The getter and setter do not match: while IsDependancyViewModel is True the getter returns
    ''' the parent's value, so a value set here is stored but not read back until the flag is False.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))(NameOf(TortenixFormLK))
            End If
            Return m_TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property


    Private m_TeacherLK As List(Of LKTeacherViewModel)

    ''' <summary>
    ''' Same pattern as TortenixFormLK, with the parent value looked up under the name TeacherLK.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))(NameOf(TeacherLK))
            End If
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property


#End Region

#Region "Load Lookups"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the first Await, so a second call returns at once without
            ' fetching again. This holds while the first fetch is still running and also after a
            ' failed fetch.
            Me.LookupsLoaded = True
            If Not Me.IsDependancyViewModel Then
                Dim FormProxy As New TortenixFormProxy
                Dim FormReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await FormProxy.TortenixFormLookupAsync("", False)
                Dim FormList As New List(Of LKTortenixFormViewModel)
                If FormReply.Success Then
                    For Each LKFormModel As LKTortenixFormModel In FormReply.ModelList
                        FormList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKFormModel})
                    Next
                    Me.TortenixFormLK = FormList
                Else
                    ' A failed reply still stores an empty list, so after a load this property
                    ' holds a list rather than Nothing.
                    Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
                End If
                Me.RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
                Me.RaisePropertyChanged("TortenixForm_DisplayName")
                Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")
                Me.RaisePropertyChanged("InstrumentInformationForm_DisplayName")

                Dim TeacherProxy As New TeacherProxy
                Dim TeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await TeacherProxy.TeacherLookupAsync("", False)
                Dim TeacherList As New List(Of LKTeacherViewModel)
                If TeacherReply.Success Then
                    For Each LKModel As LKTeacherModel In TeacherReply.ModelList
                        TeacherList.Add(New LKTeacherViewModel With {.LKTeacherModel = LKModel})
                    Next
                    Me.TeacherLK = TeacherList
                Else
                    Me.TeacherLK = New List(Of LKTeacherViewModel)
                End If
                Me.RaisePropertyChanged(NameOf(AvailableTeacherLK))
                Me.RaisePropertyChanged("Teacher_DisplayName")
                Me.RaisePropertyChanged("TeacherID_DisplayName")
            End If
        End If
        ' Always returns True, whether or not either server call succeeded; the load methods store
        ' this result back in LookupsLoaded.
        Return True
    End Function

#End Region

#End Region

End Class
