' Resolves the TransferedFrom ID of an application into a lookup view model that carries the other
' application's summary columns. The resolved lookup is kept in
' m_TransferedFrom_TuitionApplicantLK, and lookups are shared through the cache collection
' _TransferedFrom_TuitionApplicantLKTableLKCache. Both the awaitable Ensure method and the
' property getter check that cache first and query vwTuitionApplicant only on a miss. The getter
' does this in the background and raises change notifications when it finishes, so bound views
' update later. The setter runs the other way, writing the lookup's ID back into TransferedFrom
' and flagging the record as modified.
Imports Microsoft
Imports Microsoft.SqlServer
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.Models

Partial Public Class TuitionApplicantViewModel


#Region "Properties"

#Region "ProgressedFrom"
#Region "ProgressedFrom.ContactTimeEquiv"





#End Region
#Region "ProgressedFrom.BandTimeEquivType"




#End Region
#Region "ProgressedFrom.ContactTimeBand1Pupils"




#End Region
#Region "ProgressedFrom.ContactTimeBand1Duration"




#End Region
#Region "ProgressedFrom.ContactTimeBand2Duration"




#End Region

#Region "ProgressedFrom.ActivityDsc"





#End Region

#End Region



#End Region
#Region "Accessor method"
    ''' <summary>
    ''' Awaitable form of the getter's load. Callers that need the lookup filled before reading it,
    ''' without waiting for a change notification, should await this first.
    ''' </summary>
    Public Async Function EnsureTransferedFrom_TuitionApplicantLKLoadedAsync() As Task
        If TransferedFrom IsNot Nothing Then
            ' A reload happens only when the held lookup is missing or points at another record.
            ' For example, if TransferedFrom is 42 and the field holds ID 17, the field is
            ' re-resolved for 42; if it already holds 42, nothing is done.
            If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom.Value Then

                ' In this program the table of applications is the class, which holds the rows' shared
                ' lookup cache (TuitionApplicantViewModel.TableLK); the row itself stands for it.
                Dim tableViewModel As TuitionApplicantViewModel = Me
                If tableViewModel IsNot Nothing Then
                    Dim LKCacheCol As TablesLKCacheCollection = tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache

                    ' The cache result overwrites the field directly, so on a miss the field
                    ' becomes Nothing until the query below fills it.
                    m_TransferedFrom_TuitionApplicantLK = LKCacheCol.GetCache(TransferedFrom)

                    If m_TransferedFrom_TuitionApplicantLK Is Nothing Then
                        ' The query filters on ID equal to TransferedFrom and reads the twelve
                        ' listed columns, which are the ones the lookup view model is built from.
                        Dim mySelectStatement As New SelectStatement("vwTuitionApplicant", False, "")
                        With mySelectStatement
                            .AddSingleCriteria("ID", OperandConstants.Equals, TransferedFrom)
                            mySelectStatement.AddColumn("ID")
                            mySelectStatement.AddColumn("ApplicationType")
                            mySelectStatement.AddColumn("DisplayName")
                            mySelectStatement.AddColumn("PupilID")
                            mySelectStatement.AddColumn("Booker")
                            mySelectStatement.AddColumn("ServiceType")
                            mySelectStatement.AddColumn("VenueContactID")
                            mySelectStatement.AddColumn("Debtor")
                            mySelectStatement.AddColumn("ActivityPlan")
                            mySelectStatement.AddColumn("ApplicationDateTime")
                            mySelectStatement.AddColumn("ApplicationRef")
                            mySelectStatement.AddColumn("Status")

                            Dim oTable As Tortenix.Core.DataProxy.Table = Await _TortenixContext.RunSelectStatementReturnTableAsync(mySelectStatement)
                            ' The lookup is built only when exactly one row comes back. With zero
                            ' rows, or more than one, the field stays Nothing and nothing is added
                            ' to the cache.
                            If oTable IsNot Nothing AndAlso oTable.Count = 1 Then
                                ' The first row is cast to the lookup row type, so the table
                                ' returned must hold rows of that type.
                                Dim dr As TablesLK.DataRow = CType(oTable.Rows(0), TablesLK.DataRow)

                                ' The lookup receives the same cache collection that it is then
                                ' added to, so other rows reading the same ID reuse this instance.
                                m_TransferedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel(Nothing, dr, _TortenixContext, UserSecurityGroups, tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache)
                                m_TransferedFrom_TuitionApplicantLK.LoadFromRow(dr)
                                ' Adding to the cache only after LoadFromRow means later cache
                                ' hits return a fully populated lookup.
                                tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache.AddCache(m_TransferedFrom_TuitionApplicantLK)
                            End If

                        End With
                    Else
                        ' A cache hit is not used as it stands: Load is called on the shared
                        ' instance before it is kept.
                        m_TransferedFrom_TuitionApplicantLK.Load()
                    End If


                End If
            End If
        Else
            ' A Nothing TransferedFrom clears any lookup left over from an earlier ID.
            m_TransferedFrom_TuitionApplicantLK = Nothing
        End If
    End Function

    ''' <summary>
    ''' Reading this property never waits. It returns whatever lookup is held now, which may be
    ''' Nothing or one for a previous ID, and triggers the same resolution as the Ensure method on a
    ''' background task.
    ''' </summary>
    Public Property TransferedFrom_TuitionApplicantLK() As LKTuitionApplicantViewModel
        Get
            If TransferedFrom IsNot Nothing Then
                If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom Then
                    ' The background load is started and not awaited, so the Return below runs
                    ' before it finishes. Each read while the field is missing or holds a
                    ' different ID schedules another load, so several reads in a row can run
                    ' several loads at once.
                    Task.Run(Async Function()
                                 ' TransferedFrom is checked again inside the task because it may
                                 ' have changed between scheduling and running.
                                 If TransferedFrom IsNot Nothing Then
                                     If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom.Value Then

                                         ' In this program the table of applications is the class, which holds the rows' shared
                                         ' lookup cache (TuitionApplicantViewModel.TableLK); the row itself stands for it.
                                         Dim tableViewModel As TuitionApplicantViewModel = Me
                                         If tableViewModel IsNot Nothing Then
                                             Dim LKCacheCol As TablesLKCacheCollection = tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache

                                             ' This is the same cache-then-query sequence as the
                                             ' Ensure method. It writes the shared field from a
                                             ' background thread, while other code may be reading
                                             ' it.
                                             m_TransferedFrom_TuitionApplicantLK = LKCacheCol.GetCache(TransferedFrom)

                                             If m_TransferedFrom_TuitionApplicantLK Is Nothing Then
                                                 Dim mySelectStatement As New SelectStatement("vwTuitionApplicant", False, "")
                                                 With mySelectStatement
                                                     .AddSingleCriteria("ID", OperandConstants.Equals, TransferedFrom)
                                                     mySelectStatement.AddColumn("ID")
                                                     mySelectStatement.AddColumn("ApplicationType")
                                                     mySelectStatement.AddColumn("DisplayName")
                                                     mySelectStatement.AddColumn("PupilID")
                                                     mySelectStatement.AddColumn("Booker")
                                                     mySelectStatement.AddColumn("ServiceType")
                                                     mySelectStatement.AddColumn("VenueContactID")
                                                     mySelectStatement.AddColumn("Debtor")
                                                     mySelectStatement.AddColumn("ActivityPlan")
                                                     mySelectStatement.AddColumn("ApplicationDateTime")
                                                     mySelectStatement.AddColumn("ApplicationRef")
                                                     mySelectStatement.AddColumn("Status")

                                                     ' The await happens inside the task, so the getter's
                                                     ' caller is never blocked by the query.
                                                     Dim oTable As Tortenix.Core.DataProxy.Table = Await _TortenixContext.RunSelectStatementReturnTableAsync(mySelectStatement)
                                                     If oTable IsNot Nothing AndAlso oTable.Count = 1 Then
                                                         Dim dr As TablesLK.DataRow = CType(oTable.Rows(0), TablesLK.DataRow)

                                                         m_TransferedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel(Nothing, dr, _TortenixContext, UserSecurityGroups, tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache)
                                                         m_TransferedFrom_TuitionApplicantLK.LoadFromRow(dr)
                                                         tableViewModel._TransferedFrom_TuitionApplicantLKTableLKCache.AddCache(m_TransferedFrom_TuitionApplicantLK)
                                                     End If

                                                 End With
                                             Else
                                                 m_TransferedFrom_TuitionApplicantLK.Load()
                                             End If


                                             ' The lookup is read in the background, so the bindings of the field and its name are
                                             ' told once it is held.
                                             If m_TransferedFrom_TuitionApplicantLK IsNot Nothing Then
                                                 Me.RaisePropertyChanged("TransferedFrom_TuitionApplicantLK")
                                                 Me.RaisePropertyChanged("TransferedFrom_DisplayName")
                                             End If
                                         End If
                                     End If
                                 Else
                                     ' This branch runs when TransferedFrom became Nothing after
                                     ' the load was scheduled, so the stale lookup is dropped.
                                     m_TransferedFrom_TuitionApplicantLK = Nothing
                                 End If
                             End Function)
                End If

            Else
                ' This clears the lookup synchronously when there is no ID, so the Return below
                ' gives Nothing at once.
                m_TransferedFrom_TuitionApplicantLK = Nothing
            End If

            ' This returns the value held at the moment of the read, not the result of the load
            ' just scheduled.
            Return m_TransferedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' The lookup is stored first; assigning Nothing clears it but leaves TransferedFrom
            ' unchanged.
            m_TransferedFrom_TuitionApplicantLK = value
            If m_TransferedFrom_TuitionApplicantLK IsNot Nothing Then
                ' The ID is written, and the record marked as changed, only when the ID actually
                ' differs. Assigning a lookup whose ID already matches TransferedFrom therefore
                ' does not flag a modification.
                If TransferedFrom Is Nothing OrElse TransferedFrom <> m_TransferedFrom_TuitionApplicantLK.ID Then
                    TransferedFrom = m_TransferedFrom_TuitionApplicantLK.ID
                    ' When the row is attached, the change is recorded on its parent collection
                    ' rather than on the row itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If

                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' A display-only projection of the lookup, refreshed through the TransferedFrom_DisplayName
    ''' notification raised after a background load.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DisplayName() As String
        Get
            ' In design mode a fixed placeholder is returned, so the designer never reaches the
            ' getter and never starts a query.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' While the lookup is still loading this yields Nothing. Bindings read it again
                ' when the background task raises the change notification.
                Return TransferedFrom_TuitionApplicantLK?.DisplayName
            End If

        End Get
    End Property




































#End Region
End Class
