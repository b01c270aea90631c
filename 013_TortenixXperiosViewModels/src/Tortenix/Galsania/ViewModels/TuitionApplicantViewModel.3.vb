' Resolves a tuition applicant's leave-reason and ledger-code lookup records from their stored
' IDs, and exposes the lookups' fields, labels, formatted values and visibility flags for binding.
' Each lookup getter first tries a matching parent view model, then scans the parent collection's
' lookup list or the applicant's own list, and caches the match in a private field until the
' stored ID changes. Every derived read-only property reads through those getters, so an
' unresolved lookup yields Nothing or the type's default. Setting a lookup writes its ID back and
' flags the parent collection or the applicant as modified. Visibility first asks
' UserCodeCheckVisibility, and only a Code result applies the view-mode rules.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
    Partial Public Class TuitionApplicantViewModel
        Inherits PupilActivityViewModel



#Region " LeaveReason_ "
        ''' <summary>
        ''' Holds the last resolved or assigned lookup. The getter checks it against LeaveReason
        ''' before reusing it, so it never has to be cleared when LeaveReason changes elsewhere.
        ''' </summary>
        Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Public Property LeaveReason_LeaveReasonLK() As LKLeaveReasonViewModel
            Get
                ' With no LeaveReason the getter returns Nothing at once and leaves the cached
                ' field as it is.
                If (Me.LeaveReason Is Nothing = False) Then

                    'Check for ParentViewModel, if available will use its collection. No search required
                    If (Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(LeaveReasonViewModel)) Then
                        'ParentViewModel is of correct type, return PVM's corresponding FK
                        Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
                    ElseIf (Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.LeaveReasonLK Is Nothing) Then
                        'ParentCollection was not passed LK, LeaveReasonLK not initialized, fail gracefully (ParentCollection may not be intended to host LK)
                        Return Nothing
                    ElseIf (Me.ParentCollection Is Nothing AndAlso Me.LeaveReasonLK Is Nothing) Then
                        'LK does not exist, no search necessary
                        Return Nothing
                    Else
                        'No ParentViewModel, need to search ParentCollection if it exists, otherwise CurrentViewModel's LK. If one was found, short circuit
                        If (m_LeaveReason_LeaveReasonLK IsNot Nothing) Then
                            ' A stale cache, for example one holding ID 3 after LeaveReason became
                            ' 5, is dropped and the scan below runs again. The parent-view-model
                            ' branch above never reads or writes this cache.
                            If (m_LeaveReason_LeaveReasonLK.ID <> LeaveReason) Then
                                'Function was already searched but value no longer matches, continue search
                                m_LeaveReason_LeaveReasonLK = Nothing
                            Else
                                'Function was already searched and value exists, short circuit and return existing
                                Return m_LeaveReason_LeaveReasonLK
                            End If
                        End If


                        ' The earlier branches guarantee that whichever list is scanned here is
                        ' not Nothing: a parent collection that reaches this point has a
                        ' LeaveReasonLK list, and without a parent collection the applicant's own
                        ' LeaveReasonLK is set.
                        If (Me.ParentCollection IsNot Nothing) Then
                            For Each objItem In Me.ParentCollection.LeaveReasonLK
                                ' The first item whose ID matches wins; later items with the same
                                ' ID are ignored.
                                If (objItem.ID = LeaveReason) Then
                                    m_LeaveReason_LeaveReasonLK = objItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each objItem In Me.LeaveReasonLK
                                If (objItem.ID = LeaveReason) Then
                                    m_LeaveReason_LeaveReasonLK = objItem
                                    Exit For
                                End If
                            Next
                        End If

                        ' Nothing when no item matched; the cache then stays empty and the next
                        ' read scans again.
                        Return m_LeaveReason_LeaveReasonLK
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As LKLeaveReasonViewModel)
                ' Assigning Nothing only clears the cache and leaves LeaveReason unchanged, so the
                ' next read can find the same lookup again by searching.
                m_LeaveReason_LeaveReasonLK = value
                If (m_LeaveReason_LeaveReasonLK Is Nothing = False) Then  'Handles condition where record may previously have no reference, but no updated ViewModel
                    ' The Is Nothing test lets an empty LeaveReason take the new ID. When the ID
                    ' already matches, nothing is written and no Modified flag is raised.
                    If (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing) Then
                        LeaveReason = m_LeaveReason_LeaveReasonLK.ID
                        ' An attached applicant reports the change through its parent collection,
                        ' while a detached one marks itself.
                        If (Me.Attached) Then
                            'Send onto ParentCollection to handle
                            Me.ParentCollection.Modified = True
                        Else
                            Me.Modified = True
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Design mode returns a fixed placeholder; at runtime the result is the resolved lookup's
        ''' display name, or Nothing when none resolves.
        ''' </summary>
        Public ReadOnly Property LeaveReason_DisplayName() As String
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(DisplayName)"
                End If
                Return LeaveReason_LeaveReasonLK?.DisplayName()
            End Get
        End Property

























        ''' <summary>
        ''' In design mode Return Nothing on a Boolean yields False. At runtime an unresolved lookup
        ''' makes the null-conditional result Nothing, which also converts to False.
        ''' </summary>
        <VSEditor("tblLeaveReason", "Archive")>
        Public ReadOnly Property LeaveReason_Archive() As Boolean
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.Archive
            End Get
        End Property



#End Region




#Region " LedgerCode_ "
        ''' <summary>
        ''' Same caching contract as the leave-reason field, checked against LedgerCode instead.
        ''' </summary>
        Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Public Property LedgerCode_LedgerCodeLK() As LKLedgerCodeViewModel
            Get
                ' Resolution follows the same order as LeaveReason_LeaveReasonLK: parent view
                ' model of type LedgerCodeViewModel, then a guard for a missing list, then the
                ' cache, then a linear scan.
                If (Me.LedgerCode Is Nothing = False) Then

                    'Check for ParentViewModel, if available will use its collection. No search required
                    If (Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(LedgerCodeViewModel)) Then
                        'ParentViewModel is of correct type, return PVM's corresponding FK
                        Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
                    ElseIf (Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.LedgerCodeLK Is Nothing) Then
                        'ParentCollection was not passed LK, LedgerCodeLK not initialized, fail gracefully (ParentCollection may not be intended to host LK)
                        Return Nothing
                    ElseIf (Me.ParentCollection Is Nothing AndAlso Me.LedgerCodeLK Is Nothing) Then
                        'LK does not exist, no search necessary
                        Return Nothing
                    Else
                        'No ParentViewModel, need to search ParentCollection if it exists, otherwise CurrentViewModel's LK. If one was found, short circuit
                        If (m_LedgerCode_LedgerCodeLK IsNot Nothing) Then
                            ' A cached lookup whose ID no longer equals LedgerCode is discarded so
                            ' the scan below runs again.
                            If (m_LedgerCode_LedgerCodeLK.ID <> LedgerCode) Then
                                'Function was already searched but value no longer matches, continue search
                                m_LedgerCode_LedgerCodeLK = Nothing
                            Else
                                'Function was already searched and value exists, short circuit and return existing
                                Return m_LedgerCode_LedgerCodeLK
                            End If
                        End If


                        ' Scans the parent collection's LedgerCodeLK when there is a parent
                        ' collection, otherwise the applicant's own list. The first matching ID is
                        ' kept.
                        If (Me.ParentCollection IsNot Nothing) Then
                            For Each objItem In Me.ParentCollection.LedgerCodeLK
                                If (objItem.ID = LedgerCode) Then
                                    m_LedgerCode_LedgerCodeLK = objItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each objItem In Me.LedgerCodeLK
                                If (objItem.ID = LedgerCode) Then
                                    m_LedgerCode_LedgerCodeLK = objItem
                                    Exit For
                                End If
                            Next
                        End If

                        ' Returns Nothing when the scan found no match, so every LedgerCode_
                        ' property below falls back to its empty value.
                        Return m_LedgerCode_LedgerCodeLK
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As LKLedgerCodeViewModel)
                ' As with the leave reason, assigning Nothing clears only the cache and leaves the
                ' LedgerCode ID in place.
                m_LedgerCode_LedgerCodeLK = value
                If (m_LedgerCode_LedgerCodeLK Is Nothing = False) Then  'Handles condition where record may previously have no reference, but no updated ViewModel
                    ' A new ID, or an empty LedgerCode, is written back and raises Modified;
                    ' re-assigning the same lookup changes nothing.
                    If (LedgerCode <> m_LedgerCode_LedgerCodeLK.ID OrElse LedgerCode Is Nothing) Then
                        LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                        If (Me.Attached) Then
                            'Send onto ParentCollection to handle
                            Me.ParentCollection.Modified = True
                        Else
                            Me.Modified = True
                        End If
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property LedgerCode_DisplayName() As String
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(DisplayName)"
                End If
                Return LedgerCode_LedgerCodeLK?.DisplayName()
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when no ledger code resolves. The Visible check below treats that as
        ''' empty, because VB string equality counts Nothing as equal to "".
        ''' </summary>
        <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
        Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(LedgerCodeDsc Value)"
                End If
                Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
            End Get
        End Property
        Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label() As String
            Get
                Dim strOut As String = ""
                ' A True result from UserGetLabelDsc means strOut, as passed to it, is returned;
                ' otherwise the language string for LedgerCodeDsc is used, with "Ledger Code" as
                ' its default text.
                If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", strOut) = False Then
                    strOut = GalsaniaLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
                End If

                Return strOut
            End Get
        End Property


        Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible() As Boolean
            Get
                ' Forbidden hides the field and Allowed shows it. Code shows it in every view mode
                ' except Output, where an empty or unresolved description hides it. Any other
                ' result hides it.
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        If (Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            If (Me.LedgerCode_LedgerCodeDsc = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Same lookup-backed pattern as the description: Nothing when unresolved, a placeholder in
        ''' design mode.
        ''' </summary>
        <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
        Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(LedgerCodeRef Value)"
                End If
                Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
            End Get
        End Property
        Public ReadOnly Property LedgerCode_LedgerCodeRef_Label() As String
            Get
                Dim strOut As String = ""
                ' Falls back to the LedgerCodeRef language string, with default text "Ledger Code
                ' Ref", when no user label is supplied.
                If UserGetLabelDsc("LedgerCode_LedgerCodeRef", strOut) = False Then
                    strOut = GalsaniaLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
                End If

                Return strOut
            End Get
        End Property


        Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible() As Boolean
            Get
                ' Same visibility rules as the description, keyed on the reference value: in
                ' Output mode an empty or unresolved reference hides the field.
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeRef"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        If (Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            If (Me.LedgerCode_LedgerCodeRef = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLedgerCode", "LedgerCodeType")>
        Public ReadOnly Property LedgerCode_LedgerCodeType() As Integer
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    ' Design mode shows the Asset type. At runtime an unresolved lookup gives
                    ' Nothing, which becomes 0 as an Integer.
                    Return LedgerCodeModel.LedgerCodeTypeEnum.Asset
                End If
                Return LedgerCode_LedgerCodeLK?.LedgerCodeType
            End Get
        End Property

        Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted() As String
            Get
                Dim strOut As String = ""
                ' A user-supplied formatted value takes precedence. Otherwise only Asset and
                ' Income get text, and any other value, including the 0 from an unresolved lookup,
                ' formats as "".
                If UserGetFormattedValue("LedgerCode_LedgerCodeType", strOut) = False Then
                    Select Case (LedgerCode_LedgerCodeType)
                        Case LedgerCodeModel.LedgerCodeTypeEnum.Asset
                            strOut = "Asset"
                        Case LedgerCodeModel.LedgerCodeTypeEnum.Income
                            strOut = "Income"
                        Case Else
                            strOut = ""
                    End Select
                End If
                Return strOut
            End Get
        End Property

        Public ReadOnly Property LedgerCode_LedgerCodeType_Label() As String
            Get
                Dim strOut As String = ""
                ' Falls back to the LedgerCodeType language string, with default text "Ledger Code
                ' Type", when no user label is supplied.
                If UserGetLabelDsc("LedgerCode_LedgerCodeType", strOut) = False Then
                    strOut = GalsaniaLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
                End If

                Return strOut
            End Get
        End Property


        Public ReadOnly Property LedgerCode_LedgerCodeType_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeType"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        If (Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            ' In Output mode a type of 0 (no value) hides the field. Every other
                            ' value, including ones with no formatted text, stays visible.
                            If (Me.LedgerCode_LedgerCodeType = 0) Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Unlike the field-level flags, a Code result here returns True in every view mode, so
        ''' only Forbidden or an unlisted result hides the Asset option.
        ''' </summary>
        Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Same rule as the Asset option, keyed on "LedgerCode_LedgerCodeType_Income".
        ''' </summary>
        Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Archive flag of the resolved ledger code. Both design mode and an unresolved lookup give
        ''' False.
        ''' </summary>
        <VSEditor("tblLedgerCode", "Archive")>
        Public ReadOnly Property LedgerCode_Archive() As Boolean
            Get
                If (Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LedgerCode_LedgerCodeLK?.Archive
            End Get
        End Property


#End Region

    End Class
End Namespace
