Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels

Namespace Global.Tortenix.Galsania.ViewModels
    Partial Public Class TuitionApplicantViewModel
        Inherits PupilActivityViewModel

        Public ReadOnly Property InterestSource_Archive_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("InterestSource_Archive", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Archive", "Archive")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property InterestSource_Archive_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("InterestSource_Archive"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

#Region " LeaveReason_ "
        ''' <summary>
        ''' Resolves the leave reason record for LeaveReason. The order is: the owning parent's own
        ''' entry, then the cached match, then a linear search of the lookup list. Returns Nothing
        ''' when LeaveReason is empty or when no lookup list is available to search.
        ''' </summary>
        Public Property LeaveReason_LeaveReasonLK() As LKLeaveReasonViewModel
            Get
                ' With no LeaveReason set there is nothing to match, so no list is touched.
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
                            ' LeaveReason is known to be set here, so this comparison always
                            ' yields True or False. The cache is only reused while its ID still
                            ' equals the current LeaveReason.
                            If (m_LeaveReason_LeaveReasonLK.ID <> LeaveReason) Then
                                'Function was already searched but value no longer matches, continue search
                            Else
                                'Function was already searched and value exists, short circuit and return existing
                                Return m_LeaveReason_LeaveReasonLK
                            End If
                        End If


                        ' When a ParentCollection exists, only its shared list is searched and
                        ' this record's own LeaveReasonLK is ignored.
                        If (Me.ParentCollection IsNot Nothing) Then
                            For Each objItem In Me.ParentCollection.LeaveReasonLK
                                ' The first item with a matching ID wins, so duplicate IDs in the
                                ' list resolve to the earliest one.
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

                        Return m_LeaveReason_LeaveReasonLK
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As LKLeaveReasonViewModel)
                ' Assigning Nothing only clears the cache and leaves LeaveReason as it was. The
                ' next read searches again for the stored ID.
                m_LeaveReason_LeaveReasonLK = value
                If (m_LeaveReason_LeaveReasonLK Is Nothing = False) Then  'Handles condition where record may previously have no reference, but no updated ViewModel
                    ' LeaveReason is nullable, so comparing a Nothing value yields Nothing, which
                    ' If treats as False. The OrElse branch is what lets the first assignment onto
                    ' an empty record go through. Assigning the record that is already linked
                    ' changes nothing and raises no Modified flag.
                    If (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing) Then
                        LeaveReason = m_LeaveReason_LeaveReasonLK.ID
                        ' An attached record reports its change through the ParentCollection
                        ' instead of flagging itself.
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

        Public ReadOnly Property LeaveReason_DisplayName() As String
            Get
                ' Design surfaces get a fixed placeholder so no lookup runs without loaded data.
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(DisplayName)"
                End If
                ' The null-conditional call yields Nothing when no leave reason resolves.
                Return LeaveReason_LeaveReasonLK?.DisplayName()
            End Get
        End Property

        ''' <summary>
        ''' MaxLength 30 is carried on the attribute for editors of this column.
        ''' </summary>
        <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
        Public ReadOnly Property LeaveReason_LeaveReasonDsc() As String
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(LeaveReasonDsc Value)"
                End If
                Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
            End Get
        End Property
        ''' <summary>
        ''' A per-user label for this field key takes priority. Otherwise the language string is
        ''' used, with the English text as its default.
        ''' </summary>
        Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
                End If

                Return strOut
            End Get
        End Property


        Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
            Get
                ' Forbidden and Allowed are per-user decisions that override the rules below. Code
                ' defers to this property's own logic, and any other result hides the field.
                Select Case (UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        If (Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            ' VB string equality treats Nothing as "". An unlinked leave reason
                            ' therefore hides this field in Output mode as well as an empty
                            ' description does.
                            If (Me.LeaveReason_LeaveReasonDsc = "") Then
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

        <VSEditor("tblLeaveReason", "ApplyToTuition")>
        Public ReadOnly Property LeaveReason_ApplyToTuition() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    ' Returning Nothing from a Boolean property yields False, so the designer
                    ' shows an unchecked box.
                    Return Nothing
                End If
                ' When no leave reason resolves, the Nothing from ?. converts to False. An
                ' unlinked record therefore reads the same as one whose flag is off.
                Return LeaveReason_LeaveReasonLK?.ApplyToTuition
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToTuition_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToTuition", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToTuition_Visible() As Boolean
            Get
                ' Under Code visibility this flag is shown in every view mode, including when no
                ' leave reason is linked.
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToTuition"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
        Public ReadOnly Property LeaveReason_ApplyToGroupMemberships() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "ApplyToHires")>
        Public ReadOnly Property LeaveReason_ApplyToHires() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.ApplyToHires
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToHires_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToHires", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToHires_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToHires"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "ApplyToEvents")>
        Public ReadOnly Property LeaveReason_ApplyToEvents() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.ApplyToEvents
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToEvents_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToEvents", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToEvents_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToEvents"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "ApplyToAuditions")>
        Public ReadOnly Property LeaveReason_ApplyToAuditions() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.ApplyToAuditions
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToAuditions_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToAuditions", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToAuditions"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "ApplyToExams")>
        Public ReadOnly Property LeaveReason_ApplyToExams() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.ApplyToExams
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToExams_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToExams", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToExams_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToExams"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "ApplyToStudies")>
        Public ReadOnly Property LeaveReason_ApplyToStudies() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.ApplyToStudies
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToStudies_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_ApplyToStudies", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_ApplyToStudies_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_ApplyToStudies"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblLeaveReason", "Archive")>
        Public ReadOnly Property LeaveReason_Archive() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                Return LeaveReason_LeaveReasonLK?.Archive
            End Get
        End Property

        Public ReadOnly Property LeaveReason_Archive_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LeaveReason_Archive", strOut) = False Then
                    ' The language key "Archive" is shared with InterestSource_Archive_Label. The
                    ' per-user override key differs, so each field can still be relabelled
                    ' separately.
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Archive", "Archive")
                End If

                Return strOut
            End Get
        End Property

        Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LeaveReason_Archive"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        Select Case (Me.ViewMode)
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

#End Region




#Region " LedgerCode_ "
        ''' <summary>
        ''' Same resolution order and caching rules as LeaveReason_LeaveReasonLK, applied to
        ''' LedgerCode and LedgerCodeViewModel.
        ''' </summary>
        Public Property LedgerCode_LedgerCodeLK() As LKLedgerCodeViewModel
            Get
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
                            ' LedgerCode is set here, so the cache is reused only while its ID
                            ' equals LedgerCode.
                            If (m_LedgerCode_LedgerCodeLK.ID <> LedgerCode) Then
                                'Function was already searched but value no longer matches, continue search
                            Else
                                'Function was already searched and value exists, short circuit and return existing
                                Return m_LedgerCode_LedgerCodeLK
                            End If
                        End If


                        If (Me.ParentCollection IsNot Nothing) Then
                            For Each objItem In Me.ParentCollection.LedgerCodeLK
                                ' The first matching ID wins when the list holds duplicates.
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

                        Return m_LedgerCode_LedgerCodeLK
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As LKLedgerCodeViewModel)
                ' Assigning Nothing clears the cache only, and LedgerCode keeps its stored value.
                m_LedgerCode_LedgerCodeLK = value
                If (m_LedgerCode_LedgerCodeLK Is Nothing = False) Then  'Handles condition where record may previously have no reference, but no updated ViewModel
                    ' LedgerCode is nullable. The Is Nothing test catches the first assignment
                    ' that the <> comparison alone would treat as False.
                    If (LedgerCode <> m_LedgerCode_LedgerCodeLK.ID OrElse LedgerCode Is Nothing) Then
                        LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                        ' An attached record marks its ParentCollection as modified instead of
                        ' itself.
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
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(DisplayName)"
                End If
                Return LedgerCode_LedgerCodeLK?.DisplayName()
            End Get
        End Property

        ''' <summary>
        ''' MaxLength 50 here, against 30 for the leave reason description.
        ''' </summary>
        <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
        Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(LedgerCodeDsc Value)"
                End If
                Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
            End Get
        End Property
        Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
                End If

                Return strOut
            End Get
        End Property


        Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        If (Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            ' Nothing compares equal to "" in VB, so an unlinked ledger code is
                            ' also hidden in Output mode.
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

        <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
        Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return "(LedgerCodeRef Value)"
                End If
                Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
            End Get
        End Property
        Public ReadOnly Property LedgerCode_LedgerCodeRef_Label() As String
            Get
                Dim strOut As String = ""
                If UserGetLabelDsc("LedgerCode_LedgerCodeRef", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
                End If

                Return strOut
            End Get
        End Property


        Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible() As Boolean
            Get
                Select Case (UserCodeCheckVisibility("LedgerCode_LedgerCodeRef"))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Forbidden
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Allowed
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Code
                        If (Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            ' As with the description, a missing link and a blank reference both
                            ' hide the field in Output mode.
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
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    ' The designer shows the Asset case so the formatted text has a value to
                    ' render.
                    Return Enums.LedgerCodeTypeEnum.Asset
                End If
                ' The property is Integer, so a Nothing from ?. becomes 0 when no ledger code
                ' resolves. Callers cannot tell "unlinked" apart from whatever type has the value
                ' 0.
                Return LedgerCode_LedgerCodeLK?.LedgerCodeType
            End Get
        End Property

        Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted() As String
            Get
                Dim strOut As String = ""
                ' A per-user formatted value takes priority. The built-in text applies only when
                ' none is defined.
                If UserGetFormattedValue("LedgerCode_LedgerCodeType", strOut) = False Then
                    ' Only Asset and Income have built-in text.
                    Select Case (LedgerCode_LedgerCodeType)
                        Case Enums.LedgerCodeTypeEnum.Asset
                            strOut = "Asset"
                        Case Enums.LedgerCodeTypeEnum.Income
                            strOut = "Income"
                        ' Any other type value, including the 0 from an unlinked record, formats
                        ' as blank.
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
                If UserGetLabelDsc("LedgerCode_LedgerCodeType", strOut) = False Then
                    strOut = [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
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
                        If (Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Output) Then
                            ' In Output mode a type equal to nvm hides the field. Every other
                            ' value, including ones with no formatted text, stays visible.
                            If (Me.LedgerCode_LedgerCodeType = Enums.LedgerCodeTypeEnum.nvm) Then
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

        Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible() As Boolean
            Get
                ' Visibility of the individual Asset option is decided per user. Under Code it is
                ' always shown.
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

        Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible() As Boolean
            Get
                ' Same per-user rule as the Asset option, for Income.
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

        <VSEditor("tblLedgerCode", "Archive")>
        Public ReadOnly Property LedgerCode_Archive() As Boolean
            Get
                If (Core.ViewModels.Bootstrapper.IsDesignMode) Then
                    Return Nothing
                End If
                ' An unlinked ledger code reads as False here, the same as an entry that is not
                ' archived.
                Return LedgerCode_LedgerCodeLK?.Archive
            End Get
        End Property


#End Region

    End Class
End Namespace
