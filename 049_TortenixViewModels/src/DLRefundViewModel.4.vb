' Shows read-only display fields on a refund row, taken from two lookups: the invoice linked
' through InvoiceTransID and the user held in CreatedBy. Each looked-up column has a value
' property and, where defined, _Label, _Formatted and _Visible companions that call that value
' property. In design mode the value getters return fixed placeholders. Otherwise they read
' through InvoiceTransID_DLInvoiceLK or CreatedBy_UserLK, and give the type's default or Nothing
' when no lookup is found. CreatedBy_UserLK is the only writable member: it caches the matched
' user and, when set, updates CreatedBy and flags a modification.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class DLRefundViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region " Properties "

#Region " Collection"

#End Region

#Region " TransDate "

#End Region

#Region " TransValue "

#End Region

#Region " Debtor "

#End Region

#Region " Status "

#Region " InvoiceTransID_DLInvoiceLK "

    ''' <summary>
    ''' Caption for the invoice's transaction date. UserGetLabelDsc gets the first chance to fill
    ''' sLabel. Only when it returns False is the text lookup used, keyed "TransDate" with the
    ''' default "Trans Date".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim sLabel As String = ""
            ' sLabel starts empty, so a user hook that returns True without assigning a value
            ' leaves the caption blank rather than falling back.
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", sLabel) Then sLabel = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the transaction date is shown. An explicit NotVisible or Visible from user
    ''' code always wins. Any unrecognised result hides the field.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' In Normal mode, only viewing can hide the date, and only when it equals
                    ' Date.MinValue, which is treated as "no date". Every other view mode shows
                    ' it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_TransDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor of the linked invoice. The VSEditor attribute ties it to the Debtor column of
    ''' tblDLInvoice.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            ' In design mode a fixed placeholder is returned, so the designer never touches the
            ' lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read into a local once, so its getter runs a single time per call.
                Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If LK Is Nothing Then
                    ' Returning Nothing from a Guid property gives Guid.Empty, so a missing
                    ' invoice shows as an empty key, not a null.
                    Return Nothing
                Else
                    Return LK.Debtor
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the text lookup keyed "Debtor" when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other invoice fields, the debtor has no emptiness test. In Normal mode it is
    ''' shown whether or not the row is being viewed.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Transaction value of the linked invoice, from tblDLInvoice.TransValue.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If LK Is Nothing Then
                    ' Nothing converts to 0D for a Decimal, so an unmatched invoice reads as zero.
                    ' For example, with no lookup, TransValue_Formatted shows a zero currency
                    ' amount and TransValue_Visible hides the field in View mode.
                    Return Nothing
                Else
                    Return LK.TransValue
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the transaction value. A user-supplied format takes priority over the
    ''' default currency format.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' "{0:c}" formats with the current culture's currency settings. For example, 1234.5
            ' becomes "$1,234.50" under en-US, while other cultures change the symbol and
            ' separators.
            If Not Me.UserGetFormattedValue("InvoiceTransID_TransValue", sFormatted) Then sFormatted = String.Format("{0:c}", InvoiceTransID_TransValue)
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "TransValue" text key with the default "Trans Value".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", sLabel) Then sLabel = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the other visibility getters: user code first, then the view-mode rule,
    ''' with unknown results hidden.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero value is hidden. This also covers a missing invoice,
                        ' because the value getter then returns 0D.
                        If InvoiceTransID_TransValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount already paid against the linked invoice, from tblDLInvoice.PaidValue. A missing
    ''' lookup yields 0D, as for TransValue.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim LK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.PaidValue
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the paid value, unless user code supplies its own string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_PaidValue", sFormatted) Then sFormatted = String.Format("{0:c}", InvoiceTransID_PaidValue)
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", sLabel) Then sLabel = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Paid value follows the same visibility rules as TransValue.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero paid amount, or no invoice at all, hides the field while viewing.
                        If InvoiceTransID_PaidValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character status code of the linked invoice, with MaxLength 1 in the editor metadata.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "D"
            Else
                ' The null-conditional operator returns Nothing when there is no invoice lookup,
                ' instead of throwing.
                Return Me.InvoiceTransID_DLInvoiceLK?.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the status code to a word unless user code formats it. For example, "D" gives
    ''' "Disputed", "N" gives "Normal" and "R" gives "Review".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_Status", sFormatted) Then
                ' A null status is checked before the Select so it is turned into an empty string
                ' explicitly.
                If InvoiceTransID_Status Is Nothing Then
                    sFormatted = ""
                Else
                    ' The comparison is exact, so a lower-case or unknown code falls to Case Else
                    ' and shows as an empty string.
                    Select Case InvoiceTransID_Status
                        Case "D"
                            sFormatted = "Disputed"
                        Case "N"
                            sFormatted = "Normal"
                        Case "R"
                            sFormatted = "Review"
                        Case Else
                            sFormatted = ""
                    End Select
                End If
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "Status" text key when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Status", "Status")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Status visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' invoice hides the status in View mode just as an empty code does.
                        If InvoiceTransID_Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Order number of the linked invoice, up to 50 characters per the editor metadata. The value
    ''' is Nothing when there is no lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.OrderNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "OrderNo" text key with the default "Order No".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", sLabel) Then sLabel = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Order number follows the same visibility rules as status.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both an empty and a Nothing order number satisfy this comparison, so
                        ' either hides the field while viewing.
                        If InvoiceTransID_OrderNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invoice heading from tblDLInvoice, up to 255 characters. It reads through the same lookup
    ''' and gives Nothing when the lookup is missing.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceHeading
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "InvoiceHeading" text key with the default "Invoice Heading".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", sLabel) Then sLabel = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Heading visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The string comparison treats Nothing as empty, so the heading is hidden
                        ' when viewing an invoice without one.
                        If InvoiceTransID_InvoiceHeading = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Academic year reference. It is nullable, so "no year" and "no invoice" both surface as a
    ''' Guid? without a value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When the lookup is missing, the null-conditional yields a Guid? with no value.
                Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYear
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "AcademicYear" text key with the default "Academic Year".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", sLabel) Then sLabel = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is the emptiness test here because the property is a nullable
                        ' Guid, not a string or number.
                        If Not InvoiceTransID_AcademicYear.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric invoice type code. It is nullable, so a missing invoice gives a Byte? with no value
    ''' rather than 0.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return CByte(1)
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the invoice type code to a name unless user code formats it. For example, 1 gives
    ''' "Pupil Charge", 12 gives "Event" and 3 gives "Hire Charge".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", sFormatted) Then
                ' The value is read once into a local so the lookup is not walked again for each
                ' comparison.
                Dim InvoiceType As Byte? = InvoiceTransID_InvoiceType
                ' When InvoiceType has no value, each comparison yields Nothing, which If treats
                ' as False. The chain then ends in the Else branch with an empty string, and so
                ' does any code not listed, such as 14.
                If InvoiceType = 1 Then
                    sFormatted = "Pupil Charge"
                ElseIf InvoiceType = 11 Then
                    sFormatted = "Audition"
                ElseIf InvoiceType = 12 Then
                    sFormatted = "Event"
                ElseIf InvoiceType = 13 Then
                    sFormatted = "Study"
                ElseIf InvoiceType = 15 Then
                    sFormatted = "Exams Sessions"
                ElseIf InvoiceType = 2 Then
                    sFormatted = "Group Membership"
                ElseIf InvoiceType = 3 Then
                    sFormatted = "Hire Charge"
                Else
                    sFormatted = ""
                End If
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "InvoiceType" text key with the default "Invoice Type".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", sLabel) Then sLabel = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The invoice type has no emptiness test, so in Normal mode it shows in every view mode, even
    ''' when the code is unset.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region " CreatedBy "

    ''' <summary>
    ''' Resolves the user lookup for CreatedBy. The first check uses an exact type match, so a
    ''' subclass of UserViewModel does not take that path. When the row belongs to a user record
    ''' card, that card's own lookup is returned directly, without comparing its ID with CreatedBy.
    ''' </summary>
    Public Property CreatedBy_UserLK As LKUserViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(UserViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso Me.UserLK Is Nothing Then
                Return Nothing
            Else
                ' The cached match is reused only while its ID still equals CreatedBy. If
                ' CreatedBy changes, the cache is cleared and the list is scanned again.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> CreatedBy Then
                    m_CreatedBy_UserLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        ' Linear scan of the collection-wide user list. The first user with a
                        ' matching ID wins, and the cache stays Nothing when none matches.
                        For Each LK As LKUserViewModel In ParentCollection.UserLK
                            If LK.ID = CreatedBy Then
                                m_CreatedBy_UserLK = LK
                                Exit For
                            End If
                        Next
                    Else
                        ' Same scan against the row's own list, used when there is no parent
                        ' collection.
                        For Each LK As LKUserViewModel In UserLK
                            If LK.ID = CreatedBy Then
                                m_CreatedBy_UserLK = LK
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Returns the cached match. Because it is reused on later reads, repeated bindings
                ' avoid rescanning the list.
                Return m_CreatedBy_UserLK
            End If
        End Get
        Set(value As LKUserViewModel)
            ' The assignment goes straight into the cache. Setting Nothing clears it but leaves
            ' CreatedBy untouched, so the next read scans again for the existing ID.
            m_CreatedBy_UserLK = value
            ' CreatedBy is rewritten only when a user is given and its ID differs. Reassigning the
            ' same user therefore raises no modification.
            If m_CreatedBy_UserLK IsNot Nothing AndAlso CreatedBy <> m_CreatedBy_UserLK.ID Then
                CreatedBy = m_CreatedBy_UserLK.ID
                ' An attached row reports the change on its parent collection. A detached row
                ' marks itself modified instead.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the creating user. It gives a placeholder in design mode, and Nothing when
    ''' no user is resolved.
    ''' </summary>
    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.CreatedBy_UserLK?.DisplayName
            End If
        End Get
    End Property

#Region " EmailSignature "

    ''' <summary>
    ''' Email signature of the creating user, from tblUser, allowing up to 10000 characters.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            Else
                ' Reads through CreatedBy_UserLK, so each access may run the resolution above. It
                ' yields Nothing when no user is found.
                Return Me.CreatedBy_UserLK?.EmailSignature
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "EmailSignature" text key with the default "Email Signature".
    ''' </summary>
    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_EmailSignature", sLabel) Then sLabel = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Signature visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing or empty signature compares equal to "" and is hidden while
                        ' viewing.
                        If CreatedBy_EmailSignature = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Licence "

    ''' <summary>
    ''' Licence flag of the creating user, from tblUser.LicenceAllocated.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKUserViewModel = CreatedBy_UserLK
                If LK Is Nothing Then
                    ' When no creating user is resolved, the flag reads as False rather than
                    ' Nothing, the same value design mode gives.
                    Return False
                Else
                    Return LK.LicenceAllocated
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "LicenceAllocated" text key with the default "Licence Allocated".
    ''' </summary>
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_LicenceAllocated", sLabel) Then sLabel = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so in Normal mode the flag is always shown, whether viewing or
    ''' editing.
    ''' </summary>
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Theme "

    ''' <summary>
    ''' Theme name of the creating user, up to 50 characters. It is Nothing when the user is not
    ''' resolved.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            Else
                Return Me.CreatedBy_UserLK?.Theme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "Theme" text key when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_Theme", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Theme", "Theme")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Theme visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset theme or a missing user both compare equal to "" and hide the
                        ' field in View mode.
                        If CreatedBy_Theme = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " "

#End Region

#Region " WorkEmail "

    ''' <summary>
    ''' Work email of the creating user. The VSEditor metadata points at tblContact rather than
    ''' tblUser, but the value still comes from the user lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return Me.CreatedBy_UserLK?.WorkEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "WorkEmail" text key with the default "Work Email".
    ''' </summary>
    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_WorkEmail", sLabel) Then sLabel = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Work email visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden while viewing when the address is empty or no user is resolved.
                        If CreatedBy_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Email "

    ''' <summary>
    ''' Email address of the creating user, read through the same user lookup with tblContact editor
    ''' metadata.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return Me.CreatedBy_UserLK?.Email
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "Email" text key when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_Email", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Email", "Email")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Email visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing address compares equal to "", so a missing user hides the
                        ' email while viewing.
                        If CreatedBy_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Title "

    ''' <summary>
    ''' Title of the creating user, limited to 10 characters per the editor metadata.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                Return Me.CreatedBy_UserLK?.Title
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "Title" text key when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_Title", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Title", "Title")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Title visibility: user code first, then the emptiness rule when viewing.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreatedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden while viewing when the title is empty or the user lookup is
                        ' missing.
                        If CreatedBy_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " FirstName "

    ''' <summary>
    ''' First name of the creating user, up to 30 characters. It gives a placeholder in design mode
    ''' and Nothing when unresolved.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Me.CreatedBy_UserLK?.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first name. It falls back to the "FirstName" text key with the default
    ''' "First Name".
    ''' </summary>
    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy_FirstName", sLabel) Then sLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return sLabel
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
