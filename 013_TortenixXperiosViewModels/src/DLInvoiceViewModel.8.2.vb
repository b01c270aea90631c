Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "Payment Schedule.."

#Region "PaymentSchedule Visible.. PaymentSchedule_InstallmentOption Visible"
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_InstallmentOption))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    ' With no user-code override, the field is hidden in View mode when it has
                    ' nothing to show and is always shown in other modes, so it can still be
                    ' filled in. VB string "=" treats Nothing as equal to "", so both null and
                    ' empty values hide it.
                    If ViewMode = ViewModeEnum.View Then
                        If PaymentSchedule_InstallmentOption = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_InstallmentOption_Monthly Visible"
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Monthly_Visible As Boolean
        Get
            ' The name is passed as a literal because there is no property named
            ' "PaymentSchedule_InstallmentOption_Monthly". The key must still match what user code
            ' expects. By default this option is always visible, in every mode.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Monthly")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_InstallmentOption_Termly Visible"
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Termly_Visible As Boolean
        Get
            ' Same rule as the monthly option. The literal key must match the user-code visibility
            ' name.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Termly")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Status Property"
    ''' <summary>
    ''' VSEditor binds the property to the tblPaymentSchedule column and caps input at one
    ''' character, which fits the single-letter status codes mapped below.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_Status As String
        Get
            ' Design mode returns sample data so the designer can render the field without a
            ' loaded payment schedule. "A" matches an entry in the formatted status mapping.
            If Bootstrapper.IsDesignMode Then Return "A"
            ' Any exception while reading the linked schedule is caught here, including a missing
            ' PaymentSchedule_PaymentScheduleLK. The field then reads as Nothing instead of
            ' failing the screen.
            Try
                Return PaymentSchedule_PaymentScheduleLK.Status
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Status Formatted Property"
    Public ReadOnly Property PaymentSchedule_Status_Formatted As String
        Get
            Dim l_String As String = ""
            ' A user-code formatted value takes priority. The built-in code-to-text mapping runs
            ' only when none is supplied.
            If Not UserGetFormattedValue(NameOf(PaymentSchedule_Status), l_String) Then
                If PaymentSchedule_Status Is Nothing Then
                    l_String = ""
                Else
                    Select Case PaymentSchedule_Status
                        Case "A"
                            l_String = "Active"
                        Case "C"
                            l_String = "Cancelled"
                        Case "E"
                            l_String = "End of Schedule"
                        Case "H"
                            l_String = "Hold"
                        Case "M"
                            l_String = "Modified Schedule"
                        Case "N"
                            l_String = "New Schedule"
                        Case "P"
                            l_String = "Processing"
                        ' Unknown codes format as "", the same as a missing status. For example,
                        ' "Z" shows blank and "H" shows "Hold".
                        Case Else
                            l_String = ""
                    End Select
                End If
                Return l_String
            End If
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Status Label Property"
    Public ReadOnly Property PaymentSchedule_Status_Label As String
        Get
            Dim l_String As String = ""
            ' A user-code label wins. Otherwise the label comes from the language lookup keyed by
            ' the column name, with the English wording passed alongside it.
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_Status), l_String) Then Return XperiosLanguage.GetLanguageString("Status", "Status")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status Visible"
    Public ReadOnly Property PaymentSchedule_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_Status))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        ' A status code that is not in the formatted list still counts as a value
                        ' here, so the field stays visible even though its formatted text is "".
                        If PaymentSchedule_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Active Visible"
    Public ReadOnly Property PaymentSchedule_Status_Active_Visible As Boolean
        Get
            ' Each status choice has its own visibility key, so user code can hide single choices.
            ' By default every choice is shown.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Active")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Cancelled Visible"
    Public ReadOnly Property PaymentSchedule_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Cancelled")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_EndOfSchedule Visible"
    Public ReadOnly Property PaymentSchedule_Status_EndOfSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_EndOfSchedule")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Hold Visible"
    Public ReadOnly Property PaymentSchedule_Status_Hold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Hold")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_ModifiedSchedule Visible"
    Public ReadOnly Property PaymentSchedule_Status_ModifiedSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_ModifiedSchedule")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_NewSchedule Visible"
    Public ReadOnly Property PaymentSchedule_Status_NewSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_NewSchedule")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Status_Processing Visible"
    Public ReadOnly Property PaymentSchedule_Status_Processing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Processing")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_AcademicYear Property"
    <VSEditor("tblPaymentSchedule", "AcademicYear")>
    Public ReadOnly Property PaymentSchedule_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returning Nothing from a Guid property gives the default Guid, not null. A failed
            ' lookup therefore cannot be told apart from a stored default value.
            Try
                Return PaymentSchedule_PaymentScheduleLK.AcademicYear
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_AcademicYear Label Property"
    Public ReadOnly Property PaymentSchedule_AcademicYear_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_AcademicYear), l_String) Then Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_AcademicYear Visible"
    Public ReadOnly Property PaymentSchedule_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_AcademicYear))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    ' Academic year is a non-nullable Guid and has no empty state to test, so it
                    ' is shown in every view mode unless user code hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_AcademicYearTerm Property"
    <VSEditor("tblPaymentSchedule", "AcademicYearTerm")>
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The nullable return type means a failed lookup yields a real null. The visibility
            ' rule then hides the term in View mode.
            Try
                Return PaymentSchedule_PaymentScheduleLK.AcademicYearTerm
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_AcademicYearTerm Label Property"
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_AcademicYearTerm), l_String) Then Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_AcademicYearTerm Visible"
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_AcademicYearTerm))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        ' The term is a nullable Guid, so "no term" is tested with Is Nothing
                        ' rather than against "".
                        If PaymentSchedule_AcademicYearTerm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CardAttached Property"
    <VSEditor("tblPaymentSchedule", "CardAttached")>
    Public ReadOnly Property PaymentSchedule_CardAttached As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' In a Boolean property, Nothing converts to False, so a failed lookup reads as "no
            ' card attached".
            Try
                Return PaymentSchedule_PaymentScheduleLK.CardAttached
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CardAttached Label Property"
    Public ReadOnly Property PaymentSchedule_CardAttached_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_CardAttached), l_String) Then Return XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CardAttached Visible"
    Public ReadOnly Property PaymentSchedule_CardAttached_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_CardAttached))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    ' A Boolean always holds a value, so there is nothing to hide when empty;
                    ' every view mode shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CustomerRef Property"
    <VSEditor("tblPaymentSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CustomerRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerRef Value)"
            ' A failed lookup returns Nothing. The visibility check treats that the same as an
            ' empty reference and hides the field in View mode.
            Try
                Return PaymentSchedule_PaymentScheduleLK.CustomerRef
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CustomerRef Label Property"
    Public ReadOnly Property PaymentSchedule_CustomerRef_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_CustomerRef), l_String) Then Return XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CustomerRef Visible"
    Public ReadOnly Property PaymentSchedule_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_CustomerRef))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        If PaymentSchedule_CustomerRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CardTransRef Property"
    <VSEditor("tblPaymentSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property PaymentSchedule_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CardTransRef Value)"
            Try
                Return PaymentSchedule_PaymentScheduleLK.CardTransRef
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CardTransRef Label Property"
    Public ReadOnly Property PaymentSchedule_CardTransRef_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_CardTransRef), l_String) Then Return XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CardTransRef Visible"
    Public ReadOnly Property PaymentSchedule_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_CardTransRef))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        If PaymentSchedule_CardTransRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Last4Digits Property"
    ''' <summary>
    ''' MaxLength 4 matches the column width, so the value is at most four characters.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property PaymentSchedule_Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Last4Digits Value)"
            Try
                Return PaymentSchedule_PaymentScheduleLK.Last4Digits
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Last4Digits Label Property"
    Public ReadOnly Property PaymentSchedule_Last4Digits_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_Last4Digits), l_String) Then Return XperiosLanguage.GetLanguageString("Last4Digits", "Last 4Digits")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Last4Digits Visible"
    Public ReadOnly Property PaymentSchedule_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_Last4Digits))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        If PaymentSchedule_Last4Digits = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CardType Property"
    <VSEditor("tblPaymentSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CardType Value)"
            Try
                Return PaymentSchedule_PaymentScheduleLK.CardType
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_CardType Label Property"
    Public ReadOnly Property PaymentSchedule_CardType_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_CardType), l_String) Then Return XperiosLanguage.GetLanguageString("CardType", "Card Type")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_CardType Visible"
    Public ReadOnly Property PaymentSchedule_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_CardType))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        If PaymentSchedule_CardType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Expires Property"
    <VSEditor("tblPaymentSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property PaymentSchedule_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Expires Value)"
            Try
                Return PaymentSchedule_PaymentScheduleLK.Expires
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "PaymentSchedule_Expires Label Property"
    Public ReadOnly Property PaymentSchedule_Expires_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentSchedule_Expires), l_String) Then Return XperiosLanguage.GetLanguageString("Expires", "Expires")
            Return l_String
        End Get
    End Property
#End Region

#Region "PaymentSchedule.. PaymentSchedule_Expires Visible"
    Public ReadOnly Property PaymentSchedule_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentSchedule_Expires))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        If PaymentSchedule_Expires = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region

    ''' <summary>
    ''' The creating user is resolved from whichever user list is in reach, checked in a fixed
    ''' order. First, when the collection belongs directly to a UserViewModel, that user is
    ''' returned. Next, Nothing is returned when the available list (the collection's, or this
    ''' model's own when it has no collection) is missing. Only after these checks is the list
    ''' searched by CreatedBy.
    ''' </summary>
    Public Property CreatedBy_UserLK As LKUserViewModel
        Get
            ' The test uses GetType Is, so it matches only an exact UserViewModel, not a subclass
            ' of it. Under such a parent, CreatedBy and the cached value are not consulted at all.
            If ParentCollection IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                ParentCollection.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, UserViewModel).LKUserViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso
                ParentCollection.UserLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso
                UserLK Is Nothing Then
                Return Nothing
            Else
                ' The cached lookup is reused while its ID still equals CreatedBy. A change to
                ' CreatedBy forces a new search on the next read.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> Me.CreatedBy Then
                    ' A model held in a collection searches the collection's shared user list,
                    ' never its own UserLK.
                    If Me.ParentCollection IsNot Nothing Then
                        For Each item In ParentCollection.UserLK
                            If item.ID = Me.CreatedBy Then
                                ' Exit For keeps the first user with a matching ID. If the list
                                ' holds duplicate IDs, later entries are never chosen.
                                m_CreatedBy_UserLK = item : Exit For
                            End If
                        Next
                    Else
                        For Each item In UserLK
                            If item.ID = Me.CreatedBy Then
                                m_CreatedBy_UserLK = item : Exit For
                            End If
                        Next
                    End If
                End If
                Return m_CreatedBy_UserLK
            End If
        End Get
        Set(value As LKUserViewModel)
            ' The value is cached even when it is Nothing. Assigning Nothing leaves CreatedBy
            ' unchanged, so the next read searches again using the old ID.
            m_CreatedBy_UserLK = value
            ' The ID and the modified flag change only when the new user's ID differs from
            ' CreatedBy. Assigning the same user again therefore marks nothing as modified.
            If m_CreatedBy_UserLK IsNot Nothing AndAlso Me.CreatedBy <> m_CreatedBy_UserLK.ID Then
                Me.CreatedBy = m_CreatedBy_UserLK.ID
                ' An attached model reports the change on its parent collection rather than on
                ' itself, so the collection carries the unsaved state.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' When no creating user can be resolved, the exception is caught and the display name
            ' becomes Nothing.
            Try
                Return CreatedBy_UserLK.DisplayName
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The signature allows up to 10000 characters, far above the other fields. Any editor bound to
    ''' it must accept long text.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            ' Depends on CreatedBy_UserLK. When no user resolves, the signature is Nothing, which
            ' hides it in View mode.
            Try
                Return CreatedBy_UserLK.EmailSignature
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim l_String As String = ""
            ' The key and English text follow the tblUser column, not the PaymentSchedule naming
            ' used above.
            If Not UserGetLabelDsc(NameOf(CreatedBy_EmailSignature), l_String) Then Return XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            Return l_String
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_EmailSignature))
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = ViewModeEnum.View Then
                        If CreatedBy_EmailSignature = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            ' Nothing in a Boolean property is False, so the designer shows the licence as not
            ' allocated.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Try
                Return CreatedBy_UserLK.LicenceAllocated
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim l_String As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_LicenceAllocated), l_String) Then Return XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            Return l_String
        End Get
    End Property

    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_LicenceAllocated))
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case Else
                    ' Licence Allocated is a Boolean and is shown in every view mode unless user
                    ' code hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

End Class
