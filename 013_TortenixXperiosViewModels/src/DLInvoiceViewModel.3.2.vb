' Resolves the lookup rows behind this invoice's academic year and academic year term keys, and
' exposes display text, flags, a label and a visibility value that depend on them. Each lookup
' getter first takes the lookup view model of a parent record of the matching type. Failing that,
' it searches the lookup list on the parent collection, or on the item itself when it has no
' collection, and caches the match in a backing field. The setters write the chosen lookup's ID
' back into the key and mark the collection or the item as modified.
Imports Tortenix.Core
Imports Tortenix.Xperios.Core.ServerReplyContext
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel














#Region "LK Columns"
    ''' <summary>
    ''' Resolves the academic year lookup in three stages: the parent record's own lookup, then the
    ''' cached entry, then a linear search of the available lookup list.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            'check if we have entry in AcademicYearLK table
            If Me.ParentCollection IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                ' When the collection belongs to an academic year record, that record's lookup is
                ' returned directly, without checking its ID against AcademicYear and without
                ' touching the cache.
                Return (CType(Me.ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel)).LKAcademicYearViewModel

            Else
                ' With no lookup list to search, Nothing is returned rather than a possibly stale
                ' cached entry.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.AcademicYearLK Is Nothing Then Return Nothing
                If Me.ParentCollection Is Nothing AndAlso Me.AcademicYearLK Is Nothing Then Return Nothing
            End If

            'check if we have can resuse current entry
            Dim Reuse As Boolean
            ' The cache is kept only while its ID still equals the key, for example a cached ID of
            ' 5 with AcademicYear 5 skips the search.
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso m_AcademicYear_AcademicYearLK.ID = Me.AcademicYear Then

                Reuse = True
            End If

            'get LK
            If Not Reuse Then
                ' Items in a collection search the list shared by the collection; a standalone
                ' item searches its own list.
                If Me.ParentCollection IsNot Nothing Then
                    For Each LK In Me.ParentCollection.AcademicYearLK
                        If LK.ID = Me.AcademicYear Then
                            m_AcademicYear_AcademicYearLK = LK
                            Exit For
                        End If
                    Next
                Else
                    For Each LK In Me.AcademicYearLK
                        If LK.ID = Me.AcademicYear Then
                            m_AcademicYear_AcademicYearLK = LK
                            Exit For
                        End If
                    Next
                End If
            End If

            ' When no entry matches the key, the field keeps whatever it held before the search.
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Assigning Nothing clears the cache but leaves AcademicYear unchanged.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                If Me.AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                    Me.AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' An attached item reports its change through the parent collection, otherwise
                    ' the item itself is flagged.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Dim m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder, so the lookup is never resolved there.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.AcademicYear_AcademicYearLK?.DisplayName
            End If
        End Get
    End Property

















    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup yields Nothing, which converts to False for this Boolean
                ' property.
                Return Me.AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label takes precedence, otherwise the language string is used with an
            ' English default.
            If Not Me.UserGetLabelDsc("AcademicYear_OpenPupilProgression", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            ' The visibility rule is resolved by user code for this column name.
            Dim Visibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")

            Select Case Visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                ' This case returns True in both branches, so the view mode does not change the
                ' result.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotDefaultValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If

                ' Any rule not listed above hides the column.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.AcademicYear_AcademicYearLK?.Archive
            End If
        End Get
    End Property



#End Region

#Region "LKAcademicYearTerm Columns"
    ''' <summary>
    ''' The term key can be Nothing; in that case the getter returns Nothing without checking the
    ''' parent or the lookup lists.
    ''' </summary>
    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            'check if we have entry in AcademicYearTermLK table
            If Me.AcademicYearTerm IsNot Nothing Then
                If Me.ParentCollection IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
            AndAlso
            Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearTermViewModel) Then
                    ' A parent academic year term record supplies its own lookup directly,
                    ' bypassing the ID check and the cache.
                    Return (CType(Me.ParentCollection.ParentUpdateableViewModel, AcademicYearTermViewModel)).LKAcademicYearTermViewModel

                Else
                    If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.AcademicYearTermLK Is Nothing Then Return Nothing
                    If Me.ParentCollection Is Nothing AndAlso Me.AcademicYearTermLK Is Nothing Then Return Nothing
                End If

                'check if we have can resuse current entry
                If m_AcademicYearTerm_AcademicYearTermLK Is Nothing OrElse
                m_AcademicYearTerm_AcademicYearTermLK.ID <> Me.AcademicYearTerm Then

                    'get LK
                    If Me.ParentCollection IsNot Nothing Then
                        ' The search replaces the cache only on a match, the same as the academic
                        ' year lookup.
                        For Each LK In Me.ParentCollection.AcademicYearTermLK
                            If LK.ID = Me.AcademicYearTerm Then
                                m_AcademicYearTerm_AcademicYearTermLK = LK
                                Exit For
                            End If
                        Next
                    Else
                        For Each LK In Me.AcademicYearTermLK
                            If LK.ID = Me.AcademicYearTerm Then
                                m_AcademicYearTerm_AcademicYearTermLK = LK
                                Exit For
                            End If
                        Next
                    End If
                End If

                Return m_AcademicYearTerm_AcademicYearTermLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAcademicYearTermViewModel)
            m_AcademicYearTerm_AcademicYearTermLK = value
            ' The explicit Is Nothing test is needed because comparing a Nothing key with an ID
            ' gives Nothing, which the If treats as False, so an unset term would otherwise never
            ' be assigned.
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso
                (Me.AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID OrElse Me.AcademicYearTerm Is Nothing) Then
                Me.AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing cache for the term lookup, valid only while its ID matches AcademicYearTerm.
    ''' </summary>
    Dim m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel

    Public ReadOnly Property AcademicYearTerm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Returns Nothing when the term key is unset or no lookup is resolved.
                Return Me.AcademicYearTerm_AcademicYearTermLK?.DisplayName
            End If
        End Get
    End Property









#End Region
End Class
