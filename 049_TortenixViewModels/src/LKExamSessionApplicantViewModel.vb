Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

''' <summary>
''' View model over one exam-session booking record. Each field has a value, a label, a
''' visibility rule and, for money and dates, a formatted text. Every value getter returns a
''' placeholder in design mode or when no model is loaded, so bindings never see a null model.
''' </summary>
Public Class LKExamSessionApplicantViewModel
    Inherits LKBaseViewModel
    Implements ILKExamSessionApplicantViewModel

    ''' <summary>
    ''' a constructor
    ''' </summary>
    ''' <remarks>
    ''' add code here that needs to be run for every instance of the view model
    ''' </remarks>
    Public Sub New()
    End Sub 'New

    ''' <summary>
    ''' GetItem replaces this model after a successful lookup. While it is Nothing, every value
    ''' property returns its placeholder.
    ''' </summary>
    Public Property LKExamSessionApplicantModel As LKExamSessionApplicantModel Implements ILKExamSessionApplicantViewModel.LKExamSessionApplicantModel

    ''' <summary>
    ''' Overrides the base identifier with the loaded record's ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so the designer never touches the model even if one
            ' is set. Outside design mode, a view model with no record loaded returns the
            ' empty Guid instead of failing.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamSessionApplicant label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim ans As String = ""
            ' The user's label cache is tried first. The fallback text below is used only when
            ' that lookup reports no label.
            If Not Me.UserGetLabelDsc("ExamSessionApplicant", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            ' Either the cached label or the fallback text. Neither path returns Nothing
            ' unless GetTextString does.
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get
            ' Visibility resolves UserCodeCheckVisibility with the field key. False hides,
            ' True shows, and ShowValue applies the field's own value test.
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' The record id is always present, so ShowValue shows it without a value test.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    Return True
            End Select
            ' Any CheckVisibilityEnum value not matched above ends here and hides the field. A
            ' new enum member stays hidden until a Case is added for it.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable, so it always carries a Guid. The placeholder is the empty Guid.
    ''' </summary>
    Public ReadOnly Property ExamSession As Guid Implements ILKExamSessionApplicantViewModel.ExamSession
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.ExamSession
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamSession label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim ans As String = ""
            ' The cache key matches the property name, so renaming one without the other moves
            ' the lookup to the fallback text.
            If Not Me.UserGetLabelDsc("ExamSession", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' ExamSession is not nullable, so ShowValue has no empty case to hide.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable. Design mode and an unloaded view model both give the empty Guid.
    ''' </summary>
    Public ReadOnly Property PupilID As Guid Implements ILKExamSessionApplicantViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.PupilID
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the PupilID label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("PupilID", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' A non-nullable Guid is always shown under ShowValue, including the empty
                ' Guid.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable. Design mode and an unloaded view model both give the empty Guid.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid Implements ILKExamSessionApplicantViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Debtor label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Debtor", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' A non-nullable Guid is always shown under ShowValue, including the empty
                ' Guid.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable. Design mode and an unloaded view model both give the empty Guid.
    ''' </summary>
    Public ReadOnly Property Booker As Guid Implements ILKExamSessionApplicantViewModel.Booker
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.Booker
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Booker label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Booker_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Booker", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' A non-nullable Guid is always shown under ShowValue, including the empty
                ' Guid.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means the booking has no invoice transaction, and the visibility rule
    ''' relies on that.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKExamSessionApplicantViewModel.InvoiceTransID
        Get
            ' The design-mode value is a real Guid, not Nothing, so HasValue is True.
            ' InvoiceTransID_Visible with ShowValue shows the field in the designer.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.InvoiceTransID.HasValue Then
                Return LKExamSessionApplicantModel.InvoiceTransID
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the InvoiceTransID label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' With ShowValue, the field is hidden when the booking has no invoice
                    ' transaction and shown whenever one is linked.
                    If Not Me.InvoiceTransID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw status code. Status_Formatted turns it into display text.
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKExamSessionApplicantViewModel.Status
        Get
            ' "A" is used as the design value so the designer shows the "Active" text.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "A"
            Return LKExamSessionApplicantModel.Status
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim ans As String = ""
            ' A formatted value supplied through UserGetFormattedValue wins. The code mapping
            ' below runs only when that lookup reports no value.
            If Not Me.UserGetFormattedValue("Status", ans) Then
                ' Status can be Nothing when the model holds no code. This returns "" before
                ' the Select Case, so no status text is shown.
                If Status Is Nothing Then Return ""
                ' Only the four single-letter codes below get text, and the match is
                ' case-sensitive. The texts are fixed English strings and are not looked up
                ' like the labels.
                Select Case Status
                    Case "A"
                        ans = "Active"
                    Case "C"
                        ans = "Cancelled"
                    Case "M"
                        ans = "Modification Requested"
                    Case "R"
                        ans = "Requested Cancellation"
                    ' A code not listed above, including a lowercase one, formats as an empty
                    ' string. Status_Visible still shows the field because the raw code is not
                    ' empty.
                    Case Else
                        ans = ""
                End Select
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Status label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Status_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Status", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' In VB, comparing a String with "" is also True when the String is
                    ' Nothing. ShowValue hides a null status as well as an empty one.
                    If Status = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable, so an unset value reaches bindings as the default DateTime, not Nothing.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime As DateTime Implements ILKExamSessionApplicantViewModel.ApplicationDateTime
        Get
            ' Placeholder date used only in design mode or with no model loaded.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKExamSessionApplicantModel.ApplicationDateTime
        End Get
    End Property

    ''' <summary>
    ''' Day, short month and two-digit year only. Any time of day in the value is not printed.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("ApplicationDateTime", ans) Then
                ' Dates use CurrentUICulture, but the money fields use String.Format without a
                ' provider, which means CurrentCulture. The two can differ on one machine. The
                ' design-mode date renders as "01-Jan-00" under an English UI culture, and
                ' month names follow the UI culture.
                ans = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ApplicationDateTime label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ApplicationDateTime", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApplicationDateTime")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' For a DateTime, comparing with Nothing compares with the default value,
                    ' 01-Jan-0001 00:00. ShowValue therefore hides only an unset date, never a
                    ' real one.
                    If ApplicationDateTime = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the model's reference as stored. It can be Nothing, which the visibility rule
    ''' treats as empty.
    ''' </summary>
    Public ReadOnly Property ApplicationRef As String Implements ILKExamSessionApplicantViewModel.ApplicationRef
        Get
            ' String placeholders name their field, so the designer shows which binding each
            ' box holds. Being non-empty also keeps ShowValue fields visible there.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(ApplicationRef Value)"
            Return LKExamSessionApplicantModel.ApplicationRef
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ApplicationRef label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ApplicationRef", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApplicationRef")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the reference under ShowValue.
                    If ApplicationRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Placeholder 1, not 0, so the zero test in Fee_Visible leaves the field visible in the
    ''' designer.
    ''' </summary>
    Public ReadOnly Property Fee As Decimal Implements ILKExamSessionApplicantViewModel.Fee
        Get
            ' Decimal placeholder used only in design mode or with no model loaded.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.Fee
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the fee, unless a user-formatted value is supplied.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("Fee", ans) Then
                ' "{0:c}" follows the thread's CurrentCulture for the symbol, separators and
                ' decimals. For example, 1234.5 gives "£1,234.50" under en-GB and "$1,234.50"
                ' under en-US. The design-mode value 1 gives "£1.00" under en-GB.
                ans = String.Format("{0:c}", Fee)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Fee label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Fee_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Fee", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Fee", "Fee")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Fee_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Fee")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero fee is hidden under ShowValue. Negative amounts are non-zero and
                    ' stay visible.
                    If Fee = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no discount code is attached to the booking.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID As Guid? Implements ILKExamSessionApplicantViewModel.DiscountCodeID
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.DiscountCodeID.HasValue Then
                Return LKExamSessionApplicantModel.DiscountCodeID
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the DiscountCodeID label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' ShowValue hides the field when no discount code is attached, whatever
                    ' DiscountCodeAmt holds.
                    If Not Me.DiscountCodeID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount of the discount. It is shown separately from the code id and is not tied to it
    ''' here.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt As Decimal Implements ILKExamSessionApplicantViewModel.DiscountCodeAmt
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("DiscountCodeAmt", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the DiscountCodeAmt label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeAmt", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Zero is hidden under ShowValue. This test is independent of whether
                    ' DiscountCodeID has a value.
                    If DiscountCodeAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no first bursary is attached.
    ''' </summary>
    Public ReadOnly Property Bursary1 As Guid? Implements ILKExamSessionApplicantViewModel.Bursary1
        Get
            ' In design mode this gives a Guid with a value, so the field shows there.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.Bursary1.HasValue Then
                Return LKExamSessionApplicantModel.Bursary1
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Bursary1 label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Bursary1", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no bursary id is stored.
                    If Not Me.Bursary1.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no second bursary is attached.
    ''' </summary>
    Public ReadOnly Property Bursary2 As Guid? Implements ILKExamSessionApplicantViewModel.Bursary2
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.Bursary2.HasValue Then
                Return LKExamSessionApplicantModel.Bursary2
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Bursary2 label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Bursary2", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no second bursary id is stored.
                    If Not Me.Bursary2.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the first bursary. It is independent of whether Bursary1 holds an id.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKExamSessionApplicantViewModel.Bursary1Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("Bursary1Amt", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", Bursary1Amt)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Bursary1Amt label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim ans As String = ""
            ' The fallback text is "Bursary 1Amt", with no space before "Amt". It appears as
            ' written when the cache has no label.
            If Not Me.UserGetLabelDsc("Bursary1Amt", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1Amt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero amount is hidden under ShowValue, even if Bursary1 is set.
                    If Bursary1Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the second bursary. It is independent of whether Bursary2 holds an id.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKExamSessionApplicantViewModel.Bursary2Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("Bursary2Amt", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", Bursary2Amt)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Bursary2Amt label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim ans As String = ""
            ' The fallback text is "Bursary 2Amt", written as shown, when the cache has no
            ' label.
            If Not Me.UserGetLabelDsc("Bursary2Amt", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2Amt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero amount is hidden under ShowValue, even if Bursary2 is set.
                    If Bursary2Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read from the model as stored. No figure is computed from the fee, discounts or VAT
    ''' here.
    ''' </summary>
    Public ReadOnly Property GoodsValue As Decimal Implements ILKExamSessionApplicantViewModel.GoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.GoodsValue
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("GoodsValue", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", GoodsValue)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the GoodsValue label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("GoodsValue", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GoodsValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero goods value is hidden under ShowValue.
                    If GoodsValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable, so a VAT code id is always present. The placeholder is the empty Guid.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid Implements ILKExamSessionApplicantViewModel.VATCode
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.VATCode
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the VATCode label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim ans As String = ""
            ' The fallback text is the key itself, "VATCode", with no space.
            If Not Me.UserGetLabelDsc("VATCode", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Always shown under ShowValue because the Guid cannot be Nothing.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single rather than a Decimal. There is no _Formatted property, so the raw number is
    ''' bound as it stands.
    ''' </summary>
    Public ReadOnly Property VATRate As Single Implements ILKExamSessionApplicantViewModel.VATRate
        Get
            ' Placeholder 1 keeps the zero test in VATRate_Visible from hiding the field in
            ' the designer.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.VATRate
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the VATRate label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim ans As String = ""
            ' The fallback text is the key itself, "VATRate", with no space.
            If Not Me.UserGetLabelDsc("VATRate", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero rate is hidden under ShowValue. A Single compares exactly, so
                    ' only a stored 0 hides.
                    If VATRate = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VAT amount as stored on the model. It is not recalculated from VATRate and
    ''' GoodsValue here.
    ''' </summary>
    Public ReadOnly Property VATValue As Decimal Implements ILKExamSessionApplicantViewModel.VATValue
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.VATValue
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("VATValue", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", VATValue)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the VATValue label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim ans As String = ""
            ' The fallback text is the key itself, "VATValue", with no space.
            If Not Me.UserGetLabelDsc("VATValue", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero VAT amount is hidden under ShowValue, even when a VAT code is
                    ' set.
                    If VATValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no source is recorded.
    ''' </summary>
    Public ReadOnly Property InterestSource As Guid? Implements ILKExamSessionApplicantViewModel.InterestSource
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.InterestSource.HasValue Then
                Return LKExamSessionApplicantModel.InterestSource
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the InterestSource label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("InterestSource", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no id is stored.
                    If Not Me.InterestSource.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no additional information form is linked.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKExamSessionApplicantViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.AdditionalInformationForm.HasValue Then
                Return LKExamSessionApplicantModel.AdditionalInformationForm
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the AdditionalInformationForm label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("AdditionalInformationForm", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no form id is stored.
                    If Not Me.AdditionalInformationForm.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no leave request date is recorded.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate As Date? Implements ILKExamSessionApplicantViewModel.LeaveRequestDate
        Get
            ' The design value has a date, so the formatted text and the ShowValue field both
            ' appear in the designer.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKExamSessionApplicantModel.LeaveRequestDate.HasValue Then
                Return LKExamSessionApplicantModel.LeaveRequestDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Empty when no date is set, because nothing below assigns ans in that case.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("LeaveRequestDate", ans) Then
                ' Without this test a null date would be formatted, and a boxed null prints as
                ' an empty string.
                If LeaveRequestDate.HasValue Then
                    ' Boxing a Date? that has a value boxes the plain Date, so the dd-MMM-yy
                    ' pattern applies. The HasValue test above keeps a null date as "".
                    ans = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the LeaveRequestDate label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("LeaveRequestDate", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when the date is Nothing.
                    If Not Me.LeaveRequestDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text returned as stored. It can be Nothing.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfo As String Implements ILKExamSessionApplicantViewModel.LeaveRequestInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(LeaveRequestInfo Value)"
            Return LKExamSessionApplicantModel.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the LeaveRequestInfo label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("LeaveRequestInfo", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestInfo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the text under ShowValue.
                    If LeaveRequestInfo = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no leave reason id is set.
    ''' </summary>
    Public ReadOnly Property LeaveReason As Guid? Implements ILKExamSessionApplicantViewModel.LeaveReason
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.LeaveReason.HasValue Then
                Return LKExamSessionApplicantModel.LeaveReason
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the LeaveReason label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("LeaveReason", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no reason id is stored. LeaveReasonInfo
                    ' has its own test.
                    If Not Me.LeaveReason.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text returned as stored. It can be Nothing.
    ''' </summary>
    Public ReadOnly Property LeaveReasonInfo As String Implements ILKExamSessionApplicantViewModel.LeaveReasonInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(LeaveReasonInfo Value)"
            Return LKExamSessionApplicantModel.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the LeaveReasonInfo label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("LeaveReasonInfo", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReasonInfo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the text under ShowValue.
                    If LeaveReasonInfo = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no finish date is recorded.
    ''' </summary>
    Public ReadOnly Property FinishDate As Date? Implements ILKExamSessionApplicantViewModel.FinishDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKExamSessionApplicantModel.FinishDate.HasValue Then
                Return LKExamSessionApplicantModel.FinishDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("FinishDate", ans) Then
                ' Only a date with a value is formatted. Otherwise the text stays "".
                If FinishDate.HasValue Then
                    ans = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the FinishDate label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("FinishDate", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FinishDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when the date is Nothing.
                    If Not Me.FinishDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no change request date is recorded.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate As Date? Implements ILKExamSessionApplicantViewModel.ChangeRequestDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKExamSessionApplicantModel.ChangeRequestDate.HasValue Then
                Return LKExamSessionApplicantModel.ChangeRequestDate
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("ChangeRequestDate", ans) Then
                ' Only a date with a value is formatted. Otherwise the text stays "".
                If ChangeRequestDate.HasValue Then
                    ans = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ChangeRequestDate label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ChangeRequestDate", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ChangeRequestDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when the date is Nothing.
                    If Not Me.ChangeRequestDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text returned as stored. It can be Nothing.
    ''' </summary>
    Public ReadOnly Property ChangeRequestInfo As String Implements ILKExamSessionApplicantViewModel.ChangeRequestInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(ChangeRequestInfo Value)"
            Return LKExamSessionApplicantModel.ChangeRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ChangeRequestInfo label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ChangeRequestInfo", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ChangeRequestInfo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the text under ShowValue.
                    If ChangeRequestInfo = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date. It may carry a time of day that the formatted text does not print.
    ''' </summary>
    Public ReadOnly Property ExamTime As Date? Implements ILKExamSessionApplicantViewModel.ExamTime
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKExamSessionApplicantModel.ExamTime.HasValue Then
                Return LKExamSessionApplicantModel.ExamTime
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExamTime_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("ExamTime", ans) Then
                If ExamTime.HasValue Then
                    ' The dd-MMM-yy pattern prints only the day. The time part of ExamTime
                    ' does not appear in this text.
                    ans = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamTime)
                End If
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamTime label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamTime_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ExamTime", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamTime", "Exam Time")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamTime")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when the value is Nothing.
                    If Not Me.ExamTime.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no centre is assigned.
    ''' </summary>
    Public ReadOnly Property ExamCentre As Guid? Implements ILKExamSessionApplicantViewModel.ExamCentre
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.ExamCentre.HasValue Then
                Return LKExamSessionApplicantModel.ExamCentre
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamCentre label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamCentre_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ExamCentre", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamCentre", "Exam Centre")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamCentre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamCentre")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no centre id is stored.
                    If Not Me.ExamCentre.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Kept as a single string. No parsing into dates happens here.
    ''' </summary>
    Public ReadOnly Property UnavailableDates As String Implements ILKExamSessionApplicantViewModel.UnavailableDates
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(UnavailableDates Value)"
            Return LKExamSessionApplicantModel.UnavailableDates
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the UnavailableDates label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property UnavailableDates_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("UnavailableDates", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("UnavailableDates", "Unavailable Dates")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property UnavailableDates_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UnavailableDates")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the text under ShowValue.
                    If UnavailableDates = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean. Design mode and an unloaded view model both report False.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission As Boolean Implements ILKExamSessionApplicantViewModel.TeacherGivenPermission
        Get
            ' False is the placeholder, so the designer shows the unset state.
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return False
            Return LKExamSessionApplicantModel.TeacherGivenPermission
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the TeacherGivenPermission label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("TeacherGivenPermission", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("TeacherGivenPermission", "Teacher Given Permission")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherGivenPermission")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' False is a meaningful answer, so ShowValue shows the flag whatever its
                    ' value.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean. Design mode and an unloaded view model both report False.
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult As Boolean Implements ILKExamSessionApplicantViewModel.PrerequisiteResult
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return False
            Return LKExamSessionApplicantModel.PrerequisiteResult
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the PrerequisiteResult label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("PrerequisiteResult", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("PrerequisiteResult", "Prerequisite Result")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property PrerequisiteResult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PrerequisiteResult")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Both True and False are shown under ShowValue.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Held as a String, not a Date, so it is bound without the dd-MMM-yy formatting the date
    ''' fields get.
    ''' </summary>
    Public ReadOnly Property PrerequisiteDate As String Implements ILKExamSessionApplicantViewModel.PrerequisiteDate
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(PrerequisiteDate Value)"
            Return LKExamSessionApplicantModel.PrerequisiteDate
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the PrerequisiteDate label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property PrerequisiteDate_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("PrerequisiteDate", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("PrerequisiteDate", "Prerequisite Date")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property PrerequisiteDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PrerequisiteDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the text under ShowValue.
                    If PrerequisiteDate = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no grade is recorded.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade As Guid? Implements ILKExamSessionApplicantViewModel.ExamBoardGrade
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.ExamBoardGrade.HasValue Then
                Return LKExamSessionApplicantModel.ExamBoardGrade
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamBoardGrade label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ExamBoardGrade", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no grade id is stored.
                    If Not Me.ExamBoardGrade.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing means no subject is set.
    ''' </summary>
    Public ReadOnly Property Subject As Guid? Implements ILKExamSessionApplicantViewModel.Subject
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKExamSessionApplicantModel.Subject.HasValue Then
                Return LKExamSessionApplicantModel.Subject
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Subject label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Subject", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Subject", "Subject")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Hidden under ShowValue only when no subject id is stored.
                    If Not Me.Subject.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text returned as stored. It can be Nothing.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKExamSessionApplicantViewModel.Notes
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(Notes Value)"
            Return LKExamSessionApplicantModel.Notes
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the Notes label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property Notes_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("Notes", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the notes under ShowValue.
                    If Notes = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable. It differs from ExamBoardGrade, which is nullable and has its own
    ''' visibility test.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade As Guid Implements ILKExamSessionApplicantViewModel.ExamSessionGrade
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.ExamSessionGrade
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamSessionGrade label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ExamSessionGrade", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamSessionGrade", "Exam Session Grade")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionGrade")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A non-nullable Guid is always shown under ShowValue.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean. Design mode and an unloaded view model both report False.
    ''' </summary>
    Public ReadOnly Property AccompanistRequired As Boolean Implements ILKExamSessionApplicantViewModel.AccompanistRequired
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return False
            Return LKExamSessionApplicantModel.AccompanistRequired
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the AccompanistRequired label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("AccompanistRequired", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("AccompanistRequired", "Accompanist Required")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property AccompanistRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AccompanistRequired")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Both True and False are shown under ShowValue.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The cost as stored. It is not tied to AccompanistRequired here, so a cost can show while
    ''' the flag is False.
    ''' </summary>
    Public ReadOnly Property AccompanistCost As Decimal Implements ILKExamSessionApplicantViewModel.AccompanistCost
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.AccompanistCost
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("AccompanistCost", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", AccompanistCost)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the AccompanistCost label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("AccompanistCost", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("AccompanistCost", "Accompanist Cost")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AccompanistCost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero cost is hidden under ShowValue, whatever AccompanistRequired
                    ' holds.
                    If AccompanistCost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The session's description text as carried on the model. ExamSession holds the id.
    ''' </summary>
    Public ReadOnly Property ExamSessionDsc As String Implements ILKExamSessionApplicantViewModel.ExamSessionDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(ExamSessionDsc Value)"
            Return LKExamSessionApplicantModel.ExamSessionDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ExamSessionDsc label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ExamSessionDsc_Label As String
        Get
            Dim ans As String = ""
            ' The fallback text "Exam Session" matches ExamSession_Label's, so both fields
            ' read alike when neither label is cached.
            If Not Me.UserGetLabelDsc("ExamSessionDsc", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ExamSessionDsc", "Exam Session")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ExamSessionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the description under ShowValue.
                    If ExamSessionDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Not nullable. The placeholder is the empty Guid.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKExamSessionApplicantViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamSessionApplicantModel.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the ServiceType label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("ServiceType", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Always shown under ShowValue because the Guid cannot be Nothing.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returned as stored. It can be Nothing.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKExamSessionApplicantViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(FirstName Value)"
            Return LKExamSessionApplicantModel.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the FirstName label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("FirstName", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the name under ShowValue.
                    If FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returned as stored. It can be Nothing.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKExamSessionApplicantViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return "(LastName Value)"
            Return LKExamSessionApplicantModel.LastName
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the LastName label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("LastName", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Nothing and "" both hide the name under ShowValue.
                    If LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean. Design mode and an unloaded view model both report False.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKExamSessionApplicantViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return False
            Return LKExamSessionApplicantModel.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the BlockAllCommunication label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("BlockAllCommunication", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BlockAllCommunication")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' Both True and False are shown under ShowValue.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read from the model as stored, not summed from the other money fields here.
    ''' </summary>
    Public ReadOnly Property TransValue As Decimal Implements ILKExamSessionApplicantViewModel.TransValue
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.TransValue
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("TransValue", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", TransValue)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the TransValue label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property TransValue_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("TransValue", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero value is hidden under ShowValue. Negative values stay visible.
                    If TransValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read from the model as stored. No balance against TransValue is worked out here.
    ''' </summary>
    Public ReadOnly Property PaidValue As Decimal Implements ILKExamSessionApplicantViewModel.PaidValue
        Get
            If Bootstrapper.isDesignMode OrElse LKExamSessionApplicantModel Is Nothing Then Return 1
            Return LKExamSessionApplicantModel.PaidValue
        End Get
    End Property

    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetFormattedValue("PaidValue", ans) Then
                ' Formatted with CurrentCulture, like the other money fields.
                ans = String.Format("{0:c}", PaidValue)
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the label dsc.
    ''' Gets the PaidValue label from the labels cache biulit when the user logged in.
    ''' </summary>
    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim ans As String = ""
            If Not Me.UserGetLabelDsc("PaidValue", ans) Then
                ' if we do not have the label from the datadictionary labels cache then it is not in the logged in users language 
                ' and attempt to get from Ensembles labels (more implementations attempt to add to the datadictionary labels but this is not fully implemented currently)
                ans = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility status.
    ''' </summary>
    ''' <value>
    ''' The visibility
    ''' </value>
    ''' User Code lets you turn things on or off in the user interface
    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaidValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowValue
                    ' A zero paid value is hidden under ShowValue, so an unpaid booking shows
                    ' no paid figure in that mode.
                    If PaidValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The abbreviation from GetAbbrv is preferred over one built from the display
            ' name.
            Dim ans = GetAbbrv()
            ' When GetAbbrv gives "" or Nothing (VB treats both as equal to ""), the
            ' abbreviation is derived from DisplayName.
            If ans = "" Then ans = Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' The display name comes entirely from GetDisplayName. No field of this record is used
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim ans = GetDisplayName()
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' sets this instance to the data for ID
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' has to provide the proxy here as we don't know which item type will be ised
        Dim proxy As New Tortenix.DataProxy.ExamSessionApplicantProxy

        ' The lookup is awaited before anything on this instance changes. If the call throws,
        ' the exception comes out of the returned Task, and the model loaded earlier stays in
        ' place.
        Dim retMessage = Await proxy.ExamSessionApplicantLookupItemAsync(ID, False)
        ' On a failed lookup the method returns here, before the assignment below. A failed
        ' reload therefore leaves the previously loaded record bound, and the caller gets the
        ' proxy's reply converted to a ServerReplyContext.
        If Not retMessage.Success Then Return retMessage.ToServerReplyContext

        ' Only a successful lookup replaces the model. From then on, every value, formatted
        ' and visibility property reads from this new record.
        Me.LKExamSessionApplicantModel = retMessage.Model
        ' Success returns a new context, not the proxy's reply. Only the model stored above is
        ' carried over from a successful lookup.
        Return New ServerReplyContext
    End Function

End Class
