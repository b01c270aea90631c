Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports CoreTortenixComponentEnums = Tortenix.Core.ViewModels.TortenixCoreEnums
Imports TortenixCoreEnums = Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region "Public Properties"

#Region "Remission Property Group"
    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            ' Resolves the lookup record for the Remission key. With no key there is nothing to
            ' resolve, so every Remission_ property below reports its empty value.
            If Not Remission.HasValue() Then
                Return Nothing
            End If

            Dim i As LKRemissionViewModel

            ' This is an exact type match, so a subclass of RemissionViewModel does not take this
            ' branch. When it matches, the parent's own lookup is returned directly and the cached
            ' field below is neither read nor updated.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(RemissionViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
            Else
                ' When attached to a collection, only the collection's lookup list is searched. If
                ' that list has not been loaded the result is Nothing, even if this view model has
                ' its own RemissionLK list.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                End If

                ' Standalone view models search their own list instead, so they need RemissionLK
                ' loaded before this returns anything.
                If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
                    Return Nothing
                End If
            End If

            ' The cached record is reused while its ID still equals Remission, which avoids a scan
            ' on every property read. A change of key forces a fresh search.
            If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                ' This is a linear scan and the first matching ID wins. If the list has duplicate
                ' IDs, later entries are never returned. The cache is cleared first, so it stays
                ' empty when no match is found.
                m_Remission_RemissionLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each i In ParentCollection.RemissionLK
                        If i.ID = Remission Then
                            m_Remission_RemissionLK = i
                            Exit For
                        End If
                    Next
                Else
                    For Each i In RemissionLK
                        If i.ID = Remission Then
                            m_Remission_RemissionLK = i
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Remission_RemissionLK
        End Get
        Set
            ' The record is stored before the key is compared, so a later get with the same key
            ' returns exactly this instance.
            m_Remission_RemissionLK = Value

            ' Assigning Nothing clears the cached record but leaves Remission unchanged. The next
            ' get searches the list again for the old key.
            If m_Remission_RemissionLK Is Nothing Then Exit Property

            ' The key is written and the record flagged as modified only when the ID actually
            ' differs. Reassigning the same record leaves the modified state as it is.
            If Remission Is Nothing OrElse Remission <> m_Remission_RemissionLK.ID Then
                Remission = m_Remission_RemissionLK.ID
                ' When Attached, the change is recorded on the parent collection rather than on
                ' this item. This relies on ParentCollection being set, because it is dereferenced
                ' without a check.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder, so designers can render the field without a
            ' lookup list.
            If IsDesignMode Then Return "(DisplayName)"

            ' Reading Remission_RemissionLK runs the full resolution above, so each dependent
            ' property repeats the key and collection checks.
            Dim l = Remission_RemissionLK
            If l Is Nothing Then Return Nothing

            Return l.DisplayName
        End Get
    End Property












































#End Region
#End Region

End Class
