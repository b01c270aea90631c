' Exposes read-only display data for an exam session applicant row, drawn from its related
' remission, subject and subsidy lookup records, with a caption and a visibility flag for each
' shown field. Subject and subsidy lookups are found by matching the row's stored key against a
' lookup list. That list belongs to the parent collection when there is one, and to the row
' otherwise. The match is cached and written back to the key when set. Each value getter first
' checks the designer flag and returns a placeholder, then reads through the resolved lookup with
' null propagation. For captions and visibility, a user hook decides first, and only then do the
' language table or the view mode rules apply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

Partial Public Class ExamSessionApplicantViewModel

#Region "UI Model"







    ''' <summary>
    ''' Outside edit view this field shows only when a remission service type is present. In edit
    ''' view the user-visible case always shows it, so the value can be entered.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            ' The user hook decides first. Hidden and Visible are final answers, and only
            ' UserVisible defers to the view mode and the current value.
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' Outside edit view the field is hidden when no service type is set,
                            ' so read-only screens skip empty entries.
                            If Remission_ServiceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                ' Any hook result other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            ' The designer check must come first so a form can render with no remission loaded.
            ' The placeholder year here is 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Remission_RemissionLK?.FromSchoolYear
        End Get
    End Property


    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim label As String = ""

            ' The hook fills label ByRef and returns True to override the caption. Otherwise the
            ' language table is asked for the key, with the English text as fallback.
            If UserGetLabelDsc("Remission_FromSchoolYear", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    ' Under UserVisible both branches return True, so this Byte field shows in
                    ' every view mode and only the hook can hide it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            ' The same design-time placeholder rule applies. Otherwise the year comes straight
            ' from the resolved remission lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Remission_RemissionLK?.ToSchoolYear
        End Get
    End Property


    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Remission_ToSchoolYear", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    ' As with the start year, both view mode branches show the field, so
                    ' UserVisible behaves like Visible here.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            ' Design mode yields False, so a checkbox bound to this flag renders unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            Return Remission_RemissionLK?.Archive
        End Get
    End Property


    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Remission_Archive", label) Then
                Return label
            End If

            ' The key "Archive" is shared with Subject_Archive_Label, so one translation entry
            ' changes both captions unless a hook overrides either.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    ' A Boolean always has a value, so no emptiness test is needed and every view
                    ' mode shows the flag.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Resolves the subject lookup for the Subject key in a fixed order. A parent SubjectViewModel
    ''' wins outright. A missing lookup list yields Nothing: the collection's list when attached,
    ''' the row's own list when detached. Otherwise the cached entry or a fresh search supplies the
    ''' result.
    ''' </summary>
    Public Property Subject_SubjectLK As LKSubjectViewModel
        Get
            ' With no Subject key set, the getter returns Nothing without consulting any list or
            ' the cache.
            If Subject IsNot Nothing Then
                ' The test is an exact type check with GetType Is, so a parent of a type derived
                ' from SubjectViewModel falls through to the list search. A matching parent's
                ' lookup is returned without touching the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubjectViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, SubjectViewModel).LKSubjectViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
                    Return Nothing
                End If

                ' The cache is dropped when Subject changed since the last read. For example, if
                ' the cached entry has ID A and Subject is now B, the cache is cleared and the
                ' list is searched for B.
                If m_Subject_SubjectLK IsNot Nothing AndAlso m_Subject_SubjectLK.ID <> Subject Then m_Subject_SubjectLK = Nothing

                If m_Subject_SubjectLK Is Nothing Then
                    ' The search is linear and takes the first entry whose ID equals Subject. The
                    ' collection's shared list is used when the row belongs to one, and the row's
                    ' own list otherwise.
                    If ParentCollection IsNot Nothing Then
                        For Each l In ParentCollection.SubjectLK
                            If l.ID = Subject Then
                                m_Subject_SubjectLK = l
                                Exit For
                            End If
                        Next
                    Else
                        For Each l In SubjectLK
                            If l.ID = Subject Then
                                m_Subject_SubjectLK = l
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' If no entry matches, Nothing is returned and the cache stays empty, so every
                ' later read repeats the search.
                Return m_Subject_SubjectLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKSubjectViewModel)
            ' Assigning Nothing clears only the cache and leaves Subject unchanged, so the next
            ' read resolves the old key again.
            m_Subject_SubjectLK = value
            If m_Subject_SubjectLK IsNot Nothing Then
                ' The Is Nothing test makes an unset Subject take the lookup's ID even when the
                ' inequality alone would not report a difference. When the ID already matches,
                ' both the write and the modified flag are skipped.
                If Subject <> m_Subject_SubjectLK.ID OrElse Subject Is Nothing Then
                    Subject = m_Subject_SubjectLK.ID
                    ' For an attached row the change is flagged on the owning collection rather
                    ' than on the row.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            ' Returns Nothing whenever no subject lookup resolves, because the null-conditional
            ' stops at the missing entry.
            Return Subject_SubjectLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            ' Design mode shows a bracketed placeholder, so the layout has text to size against.
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            Return Subject_SubjectLK?.SubjectDsc
        End Get
    End Property


    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subject_SubjectDsc", label) Then
                Return label
            End If

            ' The language key drops the "Dsc" suffix from the caption; the English fallback is
            ' just "Subject".
            Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' In Visual Basic a Nothing string compares equal to "". The field is
                            ' therefore hidden outside edit view both when no subject resolves and
                            ' when its description is empty.
                            If Subject_SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The property is Guid?, so it stays Nothing when no subject resolves, and the
            ' visibility rule below can test for that.
            Return Subject_SubjectLK?.ResourceGroup
        End Get
    End Property


    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subject_ResourceGroup", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' Outside edit view a missing resource group hides the field.
                            If Subject_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The If fallback turns an unresolved subject into False instead of passing Nothing on
            ' to a Boolean.
            Return If(Subject_SubjectLK?.Archive, False)
        End Get
    End Property


    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subject_Archive", label) Then
                Return label
            End If

            ' This shares the "Archive" language key with the remission flag's caption.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            ' The flag is never empty, so under UserVisible it shows in every view mode.
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Works like Subject_SubjectLK, but uses the Subsidy key, the SubsidyLK lists and a parent
    ''' SubsidyViewModel. The cache invalidation, first-match search and modified-flag routing are
    ''' the same.
    ''' </summary>
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Subsidy IsNot Nothing Then
                ' An exact type match on the parent returns its own lookup and bypasses the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubsidyLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso SubsidyLK Is Nothing Then
                    Return Nothing
                End If

                ' The cached entry is cleared whenever its ID no longer equals the Subsidy key,
                ' which forces a new search.
                If m_Subsidy_SubsidyLK IsNot Nothing AndAlso m_Subsidy_SubsidyLK.ID <> Subsidy Then m_Subsidy_SubsidyLK = Nothing

                If m_Subsidy_SubsidyLK Is Nothing Then
                    If ParentCollection IsNot Nothing Then
                        For Each l In ParentCollection.SubsidyLK
                            If l.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = l
                                Exit For
                            End If
                        Next
                    Else
                        For Each l In SubsidyLK
                            If l.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = l
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' An unmatched key returns Nothing and leaves the cache empty, so the next read
                ' searches again.
                Return m_Subsidy_SubsidyLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKSubsidyViewModel)
            ' Setting Nothing clears only the cache, so the Subsidy key and the modified flags
            ' stay as they were.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing Then
                ' An equal ID neither rewrites the key nor marks anything modified. An unset key
                ' always adopts the new ID.
                If Subsidy <> m_Subsidy_SubsidyLK.ID OrElse Subsidy Is Nothing Then
                    Subsidy = m_Subsidy_SubsidyLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            ' Returns Nothing when no subsidy resolves.
            Return Subsidy_SubsidyLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            Return Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property


    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subsidy_SubsidyDsc", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' A Nothing description also counts as "" here, so an unresolved
                            ' subsidy hides the field outside edit view.
                            If Subsidy_SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            ' The long description is read from the same resolved lookup and is Nothing when none
            ' resolves.
            Return Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property


    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subsidy_SubsidyFullDsc", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' The long description is hidden outside edit view when it is Nothing
                            ' or empty, as with the short one.
                            If Subsidy_SubsidyFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Falls back to Guid.Empty when no subsidy resolves, so the value is never Nothing and
            ' the visibility rule has no emptiness test.
            Return If(Subsidy_SubsidyLK?.SchoolID, Guid.Empty)
        End Get
    End Property


    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subsidy_SchoolID", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' Under UserVisible the school field shows in every view mode.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            ' Design mode returns "P", so the formatted text below reads "Percentage Subsidy" in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim p As String = ""
            ' A hook returning True supplies the whole text in p. Otherwise the one-letter code
            ' maps to a fixed English phrase; for example "V" gives "Value Subsidy".
            If Not UserGetFormattedValue("Subsidy_SubsidyType", p) Then
                If Subsidy_SubsidyType Is Nothing Then
                    Return ""
                Else
                    Select Case Subsidy_SubsidyType
                        Case "P"
                            Return "Percentage Subsidy"

                        Case "V"
                            Return "Value Subsidy"

                        ' Any other code, such as "X", gives an empty string rather than the raw
                        ' code.
                        Case Else
                            Return ""

                    End Select
                End If
            End If

            ' This line is reached only when the hook returned True, with p holding its text.
            Return p
        End Get
    End Property


    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("Subsidy_SubsidyType", label) Then
                Return label
            End If

            Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                            Return True

                        Case Else
                            ' A Nothing or empty type code hides the field outside edit view.
                            If Subsidy_SubsidyType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' These are flags for the individual choices of the type code. Under UserVisible they show in
    ''' every view mode, unlike the field-level rule, so only the hook can hide one.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            ' The hook key adds the choice name to the field name, so each choice can be hidden on
            ' its own.
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Falls back to 0.0F when no subsidy resolves, so the value is never Nothing.
            Return If(Subsidy_SubsidyLK?.SubsidyValue, 0.0F)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim p As String = ""

            If Not UserGetFormattedValue("Subsidy_SubsidyValue", p) Then
                ' Formats the Single with the current culture's default format, so 12.5 becomes
                ' "12.5" or "12,5" depending on the decimal separator. An unresolved subsidy gives
                ' "0", and design mode gives "1".
                Return String.Format("{0}", Subsidy_SubsidyValue)
            End If

            Return p
        End Get
    End Property


#End Region

End Class
