' Finds the event lookup item for this delegate row and exposes its display name. The
' EventID_EventLK getter first uses the lookup item of a parent EventViewModel. Otherwise it
' searches for the item whose ID equals EventID, in the parent collection's EventLK list or, with
' no parent collection, in this object's own EventLK list, and caches the match. The setter copies
' a new item's ID into EventID and marks something modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System
Imports System.ComponentModel
Imports System.Data.Common
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModel
Imports System.Threading

Partial Public Class EventDelegateViewModel

#Region "Field Properties"

#Region "Deposit Invoice Line"

























#End Region

    ''' <summary>
    ''' Raised with a property's name just before its value is replaced (EventID_EventLK's setter),
    ''' ahead of the PropertyChanged that follows the change.
    ''' </summary>
    Public Event MVVMPropertyChanging(PropertyName As String)

    Public Property EventID_EventLK As LKEventViewModel
        Get
            ' The GetType Is test matches only an exact EventViewModel, not a subclass, and this
            ' branch never touches the cache.
            If (ParentCollection IsNot Nothing) AndAlso (ParentCollection.ParentUpdateableViewModel IsNot Nothing) AndAlso (ParentCollection.ParentUpdateableViewModel.GetType Is GetType(EventViewModel)) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, EventViewModel).LKEventViewModel
            End If

            ' When the list that would be searched is Nothing, the getter returns Nothing and
            ' leaves the cache as it was.
            If (ParentCollection IsNot Nothing) AndAlso (ParentCollection.EventLK Is Nothing) Then Return Nothing
            If (ParentCollection Is Nothing) AndAlso (EventLK Is Nothing) Then Return Nothing

            ' A cached item is reused only while its ID still equals EventID. Otherwise the search
            ' keeps the first match, and if nothing matches the result stays Nothing.
            If (m_EventID_EventLK Is Nothing) OrElse (m_EventID_EventLK.ID <> EventID) Then
                m_EventID_EventLK = Nothing
                If (ParentCollection IsNot Nothing) Then
                    For Each item As LKEventViewModel In ParentCollection.EventLK
                        If (item.ID = EventID) Then
                            m_EventID_EventLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As LKEventViewModel In EventLK
                        If (item.ID = EventID) Then
                            m_EventID_EventLK = item
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_EventID_EventLK
        End Get
        Set(ByVal value As LKEventViewModel)
            ' Assigning the same non-null instance raises no events, but assigning Nothing always
            ' raises both events.
            If (value IsNot Nothing) AndAlso (m_EventID_EventLK Is value) Then Return

            RaiseEvent MVVMPropertyChanging("EventID_EventLK")

            m_EventID_EventLK = value
            ' EventID changes only for a non-null item with a different ID. When the row is
            ' attached, ParentCollection is flagged modified instead of this object.
            If (m_EventID_EventLK IsNot Nothing) AndAlso (Me.EventID <> m_EventID_EventLK.ID) Then
                Me.EventID = m_EventID_EventLK.ID
                If (Me.Attached) Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If

            RaisePropertyChanged("EventID_EventLK")
        End Set
    End Property

    ''' <summary>
    ''' EventID_DisplayName
    ''' </summary>
    Public ReadOnly Property EventID_DisplayName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(DisplayName)"
            End If

            Dim itemLK = Me.EventID_EventLK
            ' The result is Nothing whenever the lookup finds no item for EventID.
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.DisplayName
        End Get
    End Property


























#End Region


End Class
