' Resolves a teacher lookup row from the nullable Partner ID and exposes that row's fields as
' read-only values, each with label text and a visibility flag, some also with formatted text.
' Partner_TeacherLK finds the row in one of three places: a parent teacher card whose row has the
' same ID, the parent collection's TeacherLK list, or this instance's own TeacherLK list. A match
' from a list is cached in m_Partner_TeacherLK until Partner changes. Every Partner_ value
' property reads through that getter, so its result follows the current Partner. Label properties
' ask UserGetLabelDsc before falling back to EnsembleViewModel.GetTextString, formatted properties
' ask UserGetFormattedValue before formatting locally, and visibility properties map the answer of
' UserCodeCheckVisibility, with CheckMaybe hiding empty values only in Detail view mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Resolves the lookup row for the Partner ID. It returns Nothing when Partner is empty, when
    ''' the list that would be searched is Nothing, or when no row in that list has the ID. Every
    ''' Partner_ value property below reads through this getter, so a change to Partner shows in
    ''' their values on the next read.
    ''' </summary>
    Public Property Partner_TeacherLK As LKTeacherViewModel
        Get
            ' Partner is nullable. With no value the getter skips every branch, returns Nothing
            ' and leaves m_Partner_TeacherLK as it was.
            If Me.Partner.HasValue Then
                ' A teacher record card as parent is checked before every lookup. The card's own
                ' LKTeacherViewModel is returned when its ID equals Partner, and the cache field is
                ' neither read nor written.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherViewModel) AndAlso CType(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel IsNot Nothing AndAlso CType(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel.ID = Me.Partner Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TeacherLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached row is reused only while its ID still equals Partner. Example:
                    ' the cache holds the row with ID 5 and Partner is changed to 7, so the cache
                    ' is dropped and the list is scanned for 7. A second read with Partner still 7
                    ' returns the cached row without a scan.
                    If m_Partner_TeacherLK Is Nothing OrElse m_Partner_TeacherLK.ID <> Me.Partner Then
                        ' Cleared before scanning so that a Partner with no matching row yields
                        ' Nothing instead of the row cached for an earlier ID.
                        m_Partner_TeacherLK = Nothing
                        ' When a parent collection exists, its TeacherLK list is the only one
                        ' searched, even if this instance also has its own TeacherLK. The instance
                        ' list is used only for an item with no parent collection.
                        If ParentCollection IsNot Nothing Then
                            ' Linear scan that stops at the first row whose ID equals Partner. If
                            ' two rows share an ID, the earlier one in list order is cached and
                            ' the later one is never returned.
                            For Each i As LKTeacherViewModel In ParentCollection.TeacherLK
                                If i.ID = Me.Partner Then
                                    m_Partner_TeacherLK = i
                                    Exit For
                                End If
                            Next
                        Else
                            ' The same first-match scan over this instance's own list. It is
                            ' reached only when ParentCollection is Nothing and Me.TeacherLK is
                            ' set.
                            For Each i As LKTeacherViewModel In Me.TeacherLK
                                If i.ID = Me.Partner Then
                                    m_Partner_TeacherLK = i
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' The result is the reused cache, the row just found, or Nothing after a scan
                    ' without a match.
                    Return m_Partner_TeacherLK
                End If
            End If
            ' Reached only when Partner has no value.
            Return Nothing
        End Get
        Set(value As LKTeacherViewModel)

            ' The assigned row is cached at once, even when Partner ends up unchanged. Assigning
            ' Nothing only empties the cache: Partner keeps its ID and nothing is flagged
            ' modified, so the next read scans again and returns the row for that ID.
            m_Partner_TeacherLK = value
            ' Partner and the modified flag change only for a non-Nothing row whose ID differs
            ' from Partner. Comparing an empty Partner with an ID does not give True in Visual
            ' Basic, so the Is Nothing test is what lets the first assignment write Partner.
            ' Assigning the row that is already selected changes nothing beyond the cache.
            If m_Partner_TeacherLK IsNot Nothing AndAlso (Me.Partner <> m_Partner_TeacherLK.ID OrElse Me.Partner Is Nothing) Then
                Me.Partner = m_Partner_TeacherLK.ID
                ' The change is flagged on the parent collection when Attached is set and on this
                ' item otherwise.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a fixed placeholder in design mode. Otherwise it returns the resolved row's
    ''' DisplayName, or Nothing when no row resolves. The getter is read twice here. Once the first
    ''' read has found a row, the second read takes the parent card branch or the cached row and
    ''' does not rescan the list.
    ''' </summary>
    Public ReadOnly Property Partner_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.DisplayName
            End If
        End Get
    End Property



    ''' <summary>
    ''' Read-only projection of the resolved row's LastName. Design mode yields a placeholder string
    ''' and an unresolved partner yields Nothing. The attribute names tblContact with MaxLength 30,
    ''' while the other value properties here name tblTeacher.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Partner_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.LastName
            End If
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, strRet is returned in whatever state the call left it.
    ''' Only a False result brings in the text lookup with key LastName and the default Last Name.
    ''' Every other _Label property follows the same order with its own key and default.
    ''' </summary>
    Public ReadOnly Property Partner_LastName_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_LastName", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Maps the user code's visibility answer: CheckNo hides, CheckYes shows, and any value not
    ''' listed hides. CheckMaybe shows the field in every view mode except Detail, where it is
    ''' hidden when the value is empty. Example: in Detail with no resolved partner,
    ''' Partner_LastName is Nothing, and Visual Basic treats a Nothing string as equal to an empty
    ''' one, so the field is hidden. The other _Visible properties share this shape with their own
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property Partner_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_LastName = "" Then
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
    ''' Nullable date taken from the resolved row, or Nothing when no row resolves. Design mode
    ''' returns a fixed date built by CDate from a string rather than Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Partner_DateStarted() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.DateStarted
            End If
        End Get
    End Property

    ''' <summary>
    ''' A True result from UserGetFormattedValue returns strRet as the call left it. Otherwise an
    ''' empty date leaves the empty string. A set date is written as day, abbreviated month and
    ''' two-digit year in the current UI culture rather than the current culture. Example: 3 March
    ''' 2021 under an English UI culture gives 03-Mar-21.
    ''' </summary>
    Public ReadOnly Property Partner_DateStarted_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("Partner_DateStarted", strRet) = False Then
                If Me.Partner_DateStarted Is Nothing Then
                Else
                    strRet = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_DateStarted)
                End If
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Partner_DateStarted_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_DateStarted", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Under CheckMaybe in Detail the field is hidden only when the date is Nothing, and that
    ''' includes the case where no partner row resolves.
    ''' </summary>
    Public ReadOnly Property Partner_DateStarted_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_DateStarted Is Nothing Then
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
    ''' Same pattern as Partner_DateStarted, applied to the row's DateFinished, with the same
    ''' design-mode date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Partner_DateFinished() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.DateFinished
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted the same way as Partner_DateStarted_Formatted: text from UserGetFormattedValue
    ''' when it returns True, an empty string for no date, otherwise dd-MMM-yy in the UI culture.
    ''' </summary>
    Public ReadOnly Property Partner_DateFinished_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("Partner_DateFinished", strRet) = False Then
                If Me.Partner_DateFinished Is Nothing Then
                Else
                    strRet = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_DateFinished)
                End If
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Partner_DateFinished_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_DateFinished", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' A resolved row whose DateFinished is Nothing hides this field under CheckMaybe in Detail,
    ''' exactly as an unresolved partner does.
    ''' </summary>
    Public ReadOnly Property Partner_DateFinished_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_DateFinished Is Nothing Then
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
    ''' String projection whose attribute carries MaxLength 20. The getter does not apply that
    ''' length and passes the row's value through unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Partner_PayReference() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PayReference Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.PayReference
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_PayReference_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_PayReference", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' The string comparison treats an empty PayReference and a Nothing one alike, so either one
    ''' hides the field in Detail under CheckMaybe.
    ''' </summary>
    Public ReadOnly Property Partner_PayReference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_PayReference = "" Then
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
    ''' Integer result, so design mode and an unresolved partner both return 0. Those cases cannot
    ''' be told apart from a row whose ContractBasis is 0.
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property Partner_ContractBasis() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            ElseIf Partner_TeacherLK Is Nothing Then
                Return 0
            Else
                Return Partner_TeacherLK.ContractBasis
            End If
        End Get
    End Property


    ''' <summary>
    ''' Turns the code into text: 0 gives Claims, 1 gives Contract, 2 gives Sub Contract, and any
    ''' other number gives an empty string, unless UserGetFormattedValue supplies the text. Example:
    ''' with no resolved partner, Partner_ContractBasis is 0, so this shows Claims.
    ''' </summary>
    Public ReadOnly Property Partner_ContractBasis_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("Partner_ContractBasis", strRet) = False Then
                Select Case Me.Partner_ContractBasis
                    Case 0
                        strRet = "Claims"
                    Case 1
                        strRet = "Contract"
                    Case 2
                        strRet = "Sub Contract"
                    Case Else
                        strRet = ""
                End Select
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Partner_ContractBasis_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_ContractBasis", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Under CheckMaybe in Detail the test is against 0. A row whose basis is 0, which formats as
    ''' Claims, is therefore hidden just like an unresolved partner, while codes 1 and 2 are shown.
    ''' </summary>
    Public ReadOnly Property Partner_ContractBasis_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_ContractBasis = 0 Then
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
    ''' Boolean result, so Return Nothing gives False. An unresolved partner reads the same as a row
    ''' whose QualifiedTeacher is False.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Partner_QualifiedTeacher() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.QualifiedTeacher
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_QualifiedTeacher_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_QualifiedTeacher", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Both the Detail and the non-Detail branch of CheckMaybe return True. For this field only
    ''' CheckNo or a value outside the listed ones hides it, and the flag's own value plays no part.
    ''' </summary>
    Public ReadOnly Property Partner_QualifiedTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Passes the row's DfEENo through unchanged. The MaxLength 12 in the attribute is not checked
    ''' here.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Partner_DfEENo() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DfEENo Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.DfEENo
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_DfEENo_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_DfEENo", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Detail under CheckMaybe when the value is Nothing or an empty string.
    ''' </summary>
    Public ReadOnly Property Partner_DfEENo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_DfEENo = "" Then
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
    ''' String projection whose attribute carries MaxLength 30. It is Nothing when no partner row
    ''' resolves and a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Partner_TravelBase() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TravelBase Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.TravelBase
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_TravelBase_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_TravelBase", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' The same emptiness rule as the other string fields: Nothing or an empty string hides the
    ''' field in Detail under CheckMaybe.
    ''' </summary>
    Public ReadOnly Property Partner_TravelBase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_TravelBase = "" Then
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
    ''' StdPayCode, BackPayCode, SickPayCode and ExpensesCode each carry MaxLength 10 in their
    ''' attributes and follow the same value, label and visibility pattern as the other string
    ''' fields.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property Partner_StdPayCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StdPayCode Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.StdPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_StdPayCode_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_StdPayCode", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Under CheckMaybe, an empty or Nothing StdPayCode hides the field only in Detail and is shown
    ''' in other view modes.
    ''' </summary>
    Public ReadOnly Property Partner_StdPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_StdPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_StdPayCode = "" Then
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
    ''' Passes the row's BackPayCode through, or returns Nothing when no partner row resolves.
    ''' </summary>
    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property Partner_BackPayCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BackPayCode Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.BackPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_BackPayCode_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_BackPayCode", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Same emptiness rule as Partner_StdPayCode_Visible, applied to BackPayCode.
    ''' </summary>
    Public ReadOnly Property Partner_BackPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_BackPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_BackPayCode = "" Then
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
    ''' Passes the row's SickPayCode through, or returns Nothing when no partner row resolves.
    ''' </summary>
    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property Partner_SickPayCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SickPayCode Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.SickPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_SickPayCode_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_SickPayCode", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Same emptiness rule as the other pay codes, applied to SickPayCode.
    ''' </summary>
    Public ReadOnly Property Partner_SickPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_SickPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_SickPayCode = "" Then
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
    ''' Passes the row's ExpensesCode through, or returns Nothing when no partner row resolves.
    ''' </summary>
    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property Partner_ExpensesCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExpensesCode Value)"
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.ExpensesCode
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_ExpensesCode_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_ExpensesCode", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Same emptiness rule as the pay code fields, applied to ExpensesCode.
    ''' </summary>
    Public ReadOnly Property Partner_ExpensesCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_ExpensesCode = "" Then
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
    ''' Nullable Guid reference taken from the row. Design mode returns a parsed Guid rather than
    ''' Nothing, so in design mode the Detail test in Partner_Area_Visible sees a value.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Partner_Area() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.Area
            End If
        End Get
    End Property


    Public ReadOnly Property Partner_Area_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_Area", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("Area", "Area")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Only a Nothing Guid counts as empty here. Any Guid that is present shows the field under
    ''' CheckMaybe in Detail.
    ''' </summary>
    Public ReadOnly Property Partner_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_Area Is Nothing Then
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
    ''' Same nullable Guid projection as Partner_Area, applied to the row's Faculty.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Partner_Faculty() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.Faculty
            End If
        End Get
    End Property


    Public ReadOnly Property Partner_Faculty_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_Faculty", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden under CheckMaybe in Detail only when Faculty is Nothing, including when no partner
    ''' row resolves.
    ''' </summary>
    Public ReadOnly Property Partner_Faculty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_Faculty Is Nothing Then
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
    ''' Same nullable Guid projection as Partner_Area, applied to the row's TeacherContract.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property Partner_TeacherContract() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.TeacherContract
            End If
        End Get
    End Property


    Public ReadOnly Property Partner_TeacherContract_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_TeacherContract", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden under CheckMaybe in Detail only when TeacherContract is Nothing.
    ''' </summary>
    Public ReadOnly Property Partner_TeacherContract_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_TeacherContract Is Nothing Then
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
    ''' Same nullable Guid projection as Partner_Area, applied to the row's LineManager.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Partner_LineManager() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.LineManager
            End If
        End Get
    End Property


    Public ReadOnly Property Partner_LineManager_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_LineManager", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden under CheckMaybe in Detail only when LineManager is Nothing.
    ''' </summary>
    Public ReadOnly Property Partner_LineManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        If Me.Partner_LineManager Is Nothing Then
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
    ''' Boolean projection like Partner_QualifiedTeacher. Design mode and an unresolved partner both
    ''' return False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Partner_VisionModerator() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.VisionModerator
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_VisionModerator_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_VisionModerator", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' As with Partner_QualifiedTeacher_Visible, CheckMaybe shows the field in every view mode
    ''' regardless of the flag's value.
    ''' </summary>
    Public ReadOnly Property Partner_VisionModerator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Partner_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNo
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckYes
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMaybe
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean projection of VisionAdministrator. It returns False in design mode, for an
    ''' unresolved partner, and for a row whose flag is False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Partner_VisionAdministrator() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf Partner_TeacherLK Is Nothing Then
                Return Nothing
            Else
                Return Partner_TeacherLK.VisionAdministrator
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same label order as the others: text from UserGetLabelDsc first, then the shared
    ''' text lookup.
    ''' </summary>
    Public ReadOnly Property Partner_VisionAdministrator_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Partner_VisionAdministrator", strRet) = False Then
                strRet = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            End If
            Return strRet
        End Get
    End Property

End Class
