' Exposes read-only fields of a linked invoice record on the exam-session applicant view model,
' together with their display text, labels and visibility flags, and resolves the applicant's exam
' centre to a lookup entry. Every field follows the same pattern: a value read through
' InvoiceTransID_DLInvoiceLK, a _Formatted text where codes need decoding, a _Label from a user
' hook or the language table, and a _Visible flag from a user hook or the view mode. The
' exam-centre lookup is cached in a private field and refreshed whenever the stored ExamCentre no
' longer matches the cached entry's ID.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ExamSessionApplicantViewModel


#Region "Investigation Fields"


    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' UserGetFormattedValue lets user code supply the text; only when it returns False is
            ' the built-in code-to-text mapping used.
            If Not UserGetFormattedValue("InvoiceTransID_Status", formattedValue) Then

                If InvoiceTransID_Status Is Nothing Then
                    formattedValue = ""
                Else
                    ' Decodes the single-letter status code, so "P" becomes "Pending"; any code
                    ' outside D, N, P and R, or a missing status, yields an empty string.
                    Select Case InvoiceTransID_Status
                        Case "D"
                            formattedValue = "Disputed"
                        Case "N"
                            formattedValue = "Normal"
                        Case "P"
                            formattedValue = "Pending"
                        Case "R"
                            formattedValue = "Review"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim labelDsc As String = ""
            ' A label supplied by user code wins; otherwise the language table is queried with the
            ' field key, and the English text is passed as the second argument.
            If Not UserGetLabelDsc("InvoiceTransID_Status", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return labelDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            ' The user hook decides first, and only an Indeterminate answer falls through to the
            ' view-mode rule below.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' VB treats Nothing as equal to "", so a status that is missing
                            ' because there is no linked invoice also hides the field in Display
                            ' mode.
                            If (InvoiceTransID_Status = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Display mode the field is shown even when it is empty.
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Controls the visibility of the single "Disputed" option rather than the whole field; it is
    ''' decided only by the user hook, and Indeterminate leaves the option visible.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            'The property will return the system default value if no value was found
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    'Indeterminate value
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule as the Disputed option, keyed on the "Normal" option.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            'The property will return the system default value if no value was found
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    'Indeterminate value
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed on the "Pending" option.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            'The property will return the system default value if no value was found
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    'Indeterminate value
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule, keyed on the "Review" option.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            'The property will return the system default value if no value was found
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    'Indeterminate value
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute maps the value to the OrderNo column of tblDLInvoice with a 50-character
    ''' limit; the property itself has no setter.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            ' In the designer a fixed placeholder is shown instead of touching the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            Else
                ' The null-conditional access returns Nothing when no invoice is linked instead of
                ' throwing.
                Return Me.InvoiceTransID_DLInvoiceLK?.OrderNo
            End If
        End Get

    End Property


    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return labelDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' As with the status, a missing or empty order number hides the field
                            ' in Display mode.
                            If (InvoiceTransID_OrderNo = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the InvoiceHeading column with a 255-character limit and is read from the linked
    ''' invoice in the same way as OrderNo.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceHeading
            End If
        End Get

    End Property


    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return labelDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' An empty or missing heading hides the field in Display mode.
                            If (InvoiceTransID_InvoiceHeading = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a non-nullable Guid, unlike AcademicYearTerm below.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' GetValueOrDefault turns a missing invoice into Guid's default value, so this
                ' property is never Nothing.
                Return (Me.InvoiceTransID_DLInvoiceLK?.AcademicYear).GetValueOrDefault()
            End If
        End Get

    End Property


    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    ' Both branches return True, so when the hook answers Indeterminate the
                    ' academic year is always shown, even in Display mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Kept nullable so that an absent term, or an absent invoice, stays Nothing and can be tested
    ''' below.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' There is no GetValueOrDefault here; a missing invoice or term passes through as
                ' Nothing.
                Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
            End If
        End Get

    End Property


    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return labelDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' The nullable term lets Display mode hide the field when no term is
                            ' set.
                            If (InvoiceTransID_AcademicYearTerm Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            ' The designer gets type 1, which the _Formatted property shows as "Yearly Invoice".
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing invoice gives Byte's default of 0, which matches no case in the
                ' mapping below and so formats as an empty string.
                Return (Me.InvoiceTransID_DLInvoiceLK?.InvoiceType).GetValueOrDefault()
            End If
        End Get

    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' The built-in mapping is used only when the user hook supplies no text.
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", formattedValue) Then

                ' Decodes the numeric invoice type; for example 15 gives "Exams Sessions" and 2
                ' gives "Termly Invoice", while any value not listed gives "".
                Select Case InvoiceTransID_InvoiceType

                    Case 1
                        formattedValue = "Yearly Invoice"
                    Case 11
                        formattedValue = "Audition"
                    Case 12
                        formattedValue = "Event"
                    Case 13
                        formattedValue = "Study"
                    Case 15
                        formattedValue = "Exams Sessions"
                    Case 2
                        formattedValue = "Termly Invoice"

                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return labelDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    ' Because a Byte is never empty, the invoice type is shown in every view mode
                    ' when the hook answers Indeterminate.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the yearly invoice choice, decided only by the user hook, and
    ''' visible by default.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            'The property will return the system default value if no value was found
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Indeterminate
                    'Indeterminate value
                    Return True
            End Select
        End Get
    End Property





















#End Region

#Region "Investigation for ExamCentre"

    ''' <summary>
    ''' Caches the exam-centre lookup entry that was last resolved from ExamCentre, so the lookup
    ''' list is not searched on every read while the ID is unchanged.
    ''' </summary>
    Private m_ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
    Public Property ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
        Get
            ' With no exam centre selected, no lookup entry exists, and the cache is neither read
            ' nor cleared.
            If Me.ExamCentre Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ExamBoardCentreViewModel) Then
                'This is a ExamBoardCentreViewModel
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, ExamBoardCentreViewModel).LKExamBoardCentreViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ExamBoardCentreLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.ExamBoardCentreLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is refreshed only when it is empty or its ID no longer matches
                ' ExamCentre; ExamCentre is known to be set at this point because of the first
                ' check.
                If (m_ExamCentre_ExamBoardCentreLK Is Nothing) OrElse (m_ExamCentre_ExamBoardCentreLK.ID <> Me.ExamCentre) Then
                    'Changed - Requires updating
                    If Me.ParentCollection IsNot Nothing Then
                        ' Inside a collection the collection's shared ExamBoardCentreLK list is
                        ' searched; the first entry whose ID equals ExamCentre is cached.
                        For Each lk In Me.ParentCollection.ExamBoardCentreLK
                            If (lk.ID = Me.ExamCentre) Then
                                m_ExamCentre_ExamBoardCentreLK = lk
                                Exit For
                            End If
                        Next
                    Else
                        ' A standalone view model searches its own ExamBoardCentreLK list instead.
                        For Each lk In Me.ExamBoardCentreLK
                            If (lk.ID = Me.ExamCentre) Then
                                m_ExamCentre_ExamBoardCentreLK = lk
                                Exit For
                            End If
                        Next

                    End If
                End If
                Return m_ExamCentre_ExamBoardCentreLK
            End If
        End Get
        Set(value As LKExamBoardCentreViewModel)
            ' The cache is set first, so a following read returns this entry for as long as its ID
            ' matches ExamCentre.
            m_ExamCentre_ExamBoardCentreLK = value
            ' The explicit Is Nothing test is needed because comparing a nullable ExamCentre that
            ' is Nothing with an ID does not give True, so without it the first assignment would
            ' be skipped.
            If (m_ExamCentre_ExamBoardCentreLK IsNot Nothing) AndAlso (Me.ExamCentre <> m_ExamCentre_ExamBoardCentreLK.ID OrElse Me.ExamCentre Is Nothing) Then
                Me.ExamCentre = m_ExamCentre_ExamBoardCentreLK.ID
                ' The change is recorded on the parent collection when Attached is set, and on
                ' this view model otherwise; assigning Nothing, or an entry whose ID already
                ' equals ExamCentre, changes neither ExamCentre nor any Modified flag.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Goes through the ExamCentre_ExamBoardCentreLK getter, so reading it can refresh the cached
    ''' lookup entry, and it returns Nothing whenever that getter finds no entry.
    ''' </summary>
    Public ReadOnly Property ExamCentre_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.ExamCentre_ExamBoardCentreLK?.DisplayName
            End If
        End Get

    End Property










#End Region


End Class
