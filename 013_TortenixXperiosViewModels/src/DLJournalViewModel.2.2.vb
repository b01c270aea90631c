' Extends the journal ledger view model with a visibility rule for the transaction value, a
' passthrough for loading linked tables, and lookups that resolve the AcademicYear and
' AcademicYearTerm GUID fields to their lookup view models. Each resolver reads a lookup list,
' either from the ParentCollection or from this instance, and caches the match in a backing field
' until the stored GUID changes. The read-only display, description, progression and archive
' properties all derive from those resolved lookups. The label properties prefer text that user
' code supplies and otherwise fall back to a localised language string with an English default.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel


#Region " User Code Properties "

    ''Start of Default Code
    Public Overrides ReadOnly Property TransValue_Visible As Boolean
        Get
            ' User code can force this field hidden or shown. Only the Else branch applies the
            ' built-in rule.
            Select Case UserCodeCheckVisibility("TransValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    ' In Browse mode a zero value is hidden, so 0 hides the field and 12.5 shows
                    ' it. In any other view mode the field is always shown, even when the value is
                    ' 0.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        If TransValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''End of Default Code

#End Region



#Region " Constructor "

#End Region

#Region " GetItemAsync "




#End Region

#Region " GetLinkedTablesAsync "

    ''' <summary>
    ''' Delegates straight to LoadLinkedTablesAsync and hands back its ServerReplyContext unchanged,
    ''' so callers get the same status the base load produced.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Dim Ret = Await LoadLinkedTablesAsync()
        Return Ret

    End Function

#End Region

#Region " SaveDataAsync "


#End Region

#Region " UpdateLKDataAsync "

#End Region

#Region " InitLookupViewModel "


#End Region

#Region " LoadLookupsAsync "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        '' 1. Create Tasks
        Dim AcademicYearLKTask As Task(Of List(Of LKAcademicYearViewModel)) = Nothing
        Dim AcademicYearTermLKTask As Task(Of List(Of LKAcademicYearTermViewModel)) = Nothing
        '' 2. Populate Tasks
        '' 3. Exec Tasks
        '' 4. Return Status

    End Function

#End Region

#Region "LKAcademicYearViewModel"

    ''' <summary>
    ''' Resolves the AcademicYear GUID to its lookup row and caches it in
    ''' m_AcademicYear_AcademicYearLK. The getter returns Nothing when the GUID is unset or no
    ''' lookup list is available.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            'Field Name is AcademicYear below
            If AcademicYear Is Nothing Then Return Nothing
            ' GetType Is matches only an exact AcademicYearViewModel parent, not a derived type.
            ' In that case the parent's own lookup view model is returned directly, bypassing the
            ' cache and the ID match.
            If ParentCollection IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
            Else
                ' Rows inside a collection read the collection's shared lookup list, while
                ' standalone instances use their own AcademicYearLK. A missing list returns
                ' Nothing without touching the cache.
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.AcademicYearLK Is Nothing Then Return Nothing
                Else
                    If AcademicYearLK Is Nothing Then Return Nothing
                End If
            End If

            ' The cached row is reused while its ID still equals AcademicYear. If the GUID changes
            ' from G1 to G2, the next read re-queries and replaces the cache.
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                If m_AcademicYear_AcademicYearLK.ID <> CType(AcademicYear, System.Guid) Then
                    ' SingleOrDefault yields Nothing when no row has the GUID, which then becomes
                    ' the cached value. It throws if two rows share the same ID.
                    Dim MatchedItem =
                        (From lk As LKAcademicYearViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK IsNot Nothing, ParentCollection.AcademicYearLK, AcademicYearLK)
                            Where lk.ID = CType(AcademicYear, System.Guid)
                            Select lk).SingleOrDefault
                    m_AcademicYear_AcademicYearLK = MatchedItem
                End If
            Else
                Dim MatchedItem =
                        (From lk As LKAcademicYearViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK IsNot Nothing, ParentCollection.AcademicYearLK, AcademicYearLK)
                            Where lk.ID = CType(AcademicYear, System.Guid)
                            Select lk).SingleOrDefault
                m_AcademicYear_AcademicYearLK = MatchedItem
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set
            ' The value is cached first. The GUID is written back and the row marked dirty only
            ' for a non-null lookup whose ID differs or when AcademicYear is still unset.
            ' Assigning Nothing clears the cache but leaves AcademicYear as it was.
            m_AcademicYear_AcademicYearLK = Value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso (AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse AcademicYear Is Nothing) Then

                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                ' Attached rows flag their ParentCollection as modified rather than themselves, so
                ' the change is tracked at collection level.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' Design-time surfaces get a fixed placeholder. At runtime the value comes from the
            ' resolved lookup, or is Nothing when no lookup is found.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property

#Region " AcademicYearDsc "

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            '' Returns the Value of AcademicYearDsc from the selected LKAcademicYearViewModel.AcademicYearDsc value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_AcademicYearDsc_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' Passes through the lookup's description, so the value follows whatever AcademicYear
            ' currently resolves to.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc returns True when user code has filled LabelDsc. Only when it
            ' returns False is the language string looked up, with "Academic Year" as the default.
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    ''End of Default Code

#End Region

#Region " AcademicYearNo "



    ''End of Default Code

#End Region

#Region " DefaultFirstSession "




    ''End of Default Code

#End Region

#Region " DefaultSessions "



    ''End of Default Code

#End Region

#Region " OpenSchedule "



    ''End of Default Code

#End Region

#Region " OpenPupilProgression "

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            '' Returns the Value of OpenPupilProgression from the selected LKAcademicYearViewModel.OpenPupilProgression value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_OpenPupilProgression_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' Reads the lookup's OpenProgression member. If no lookup resolves, the
            ' null-conditional produces Nothing before it is returned as Boolean.
            Return AcademicYear_AcademicYearLK?.OpenProgression

        End Get
    End Property

    ''Start of Default Code
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Follows the same label rule: user-supplied text first, then the language string with
            ' an English default.
            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            ' Only a user-code Hidden result hides this field. Both view-mode branches return
            ' True, so it is otherwise always visible.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''End of Default Code

#End Region

#Region " Archive "

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            '' Returns the Value of Archive from the selected LKAcademicYearViewModel.Archive value
            '' table.name will be used to find fields in the Localisation section (AcademicYear_Archive_Label)
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            ' Mirrors the lookup's Archive flag, and tracks the current AcademicYear through the
            ' cached resolver.
            Return AcademicYear_AcademicYearLK?.Archive

        End Get
    End Property


    ''End of Default Code

#End Region

#End Region

#Region "LKAcademicYearTermViewModel"

    ''' <summary>
    ''' Mirrors the academic-year resolver for AcademicYearTerm, with its own cache field, lookup
    ''' lists and parent-type shortcut.
    ''' </summary>
    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            'Field Name is AcademicYearTerm below
            If AcademicYearTerm Is Nothing Then Return Nothing
            ' The parent shortcut applies only when the parent's exact type is
            ' AcademicYearTermViewModel, and it returns that parent's lookup view model directly.
            If ParentCollection IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearTermViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearTermViewModel).LKAcademicYearTermViewModel
            Else
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.AcademicYearTermLK Is Nothing Then Return Nothing
                Else
                    If AcademicYearTermLK Is Nothing Then Return Nothing
                End If
            End If

            ' The cached term row is kept while its ID matches AcademicYearTerm and re-queried
            ' once the GUID changes.
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing Then
                If m_AcademicYearTerm_AcademicYearTermLK.ID <> CType(AcademicYearTerm, System.Guid) Then
                    ' A term GUID missing from the list caches Nothing, and duplicate IDs make
                    ' SingleOrDefault throw.
                    Dim MatchedItem =
                        (From lk As LKAcademicYearTermViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearTermLK IsNot Nothing, ParentCollection.AcademicYearTermLK, AcademicYearTermLK)
                            Where lk.ID = CType(AcademicYearTerm, System.Guid)
                            Select lk).SingleOrDefault
                    m_AcademicYearTerm_AcademicYearTermLK = MatchedItem
                End If
            Else
                Dim MatchedItem =
                        (From lk As LKAcademicYearTermViewModel In If(ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearTermLK IsNot Nothing, ParentCollection.AcademicYearTermLK, AcademicYearTermLK)
                            Where lk.ID = CType(AcademicYearTerm, System.Guid)
                            Select lk).SingleOrDefault
                m_AcademicYearTerm_AcademicYearTermLK = MatchedItem
            End If
            Return m_AcademicYearTerm_AcademicYearTermLK
        End Get
        Set
            ' A non-null term lookup writes its ID back to AcademicYearTerm and marks either the
            ' parent collection or this row modified. Assigning Nothing only clears the cache.
            m_AcademicYearTerm_AcademicYearTermLK = Value
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso (AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID OrElse AcademicYearTerm Is Nothing) Then

                AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_DisplayName As String
        Get
            ' Returns a placeholder at design time. Otherwise it returns the resolved term's
            ' DisplayName, or Nothing when none resolves.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return AcademicYearTerm_AcademicYearTermLK?.DisplayName
        End Get
    End Property

#Region " AcademicYearTermDsc "



    ''End of Default Code

#End Region

#Region " AcademicYear "



    ''End of Default Code

#End Region

#End Region

End Class
