Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    <VSEditor("tblDiscountCode","Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            ' At design time, fixed sample values are returned so the designer never reads the
            ' lookup or starts a load.
            If Bootstrapper.IsDesignMode = True Then
                 Return False
            Else
                ' With no discount code loaded, ?. yields Nothing, which comes back as False. An
                ' unloaded code therefore reads the same as one that is not archived.
                Return Me.DiscountCodeID_DiscountCodeLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim _label As String = ""
            ' A label the user has set for this key wins. Otherwise the text comes from the
            ' language table under the key "Archive".
            If Me.UserGetLabelDsc("DiscountCodeID_Archive", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            ' A user setting of True or False decides visibility outright, and Auto leaves it to
            ' the view mode. Any other value hides the field.
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    ' Every view mode takes the same branch, so in Auto mode the archive flag
                    ' always shows.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
	End Property

	''' <summary>
	''' This is the lookup for InvoiceTransID. All the InvoiceTransID_ fields below read through it,
	''' so each of them may trigger a load.
	''' </summary>
	<VSEditor("Transaction Bank Invoice", "ID")>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            'Check ID of Model with foreign Key, if Lookup exists already ....
            If InvoiceTransID Is Nothing = False Then
                ' The cached lookup is reused only while its ID still equals InvoiceTransID. Once
                ' the key changes, the cached object is stale and must not be returned.
                If m_InvoiceTransID_DLInvoiceLK IsNot Nothing = True Then
                    If m_InvoiceTransID_DLInvoiceLK.ID = Me.InvoiceTransID Then
                        Return m_InvoiceTransID_DLInvoiceLK
                        Exit Property
                    End If
                End If
                '...else we need to reload the lookup
                Task.Run(Async Function()
                             Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
                         End Function)
            Else
                ' With no key there is nothing to look up, so the cache is cleared. That way a
                ' later key can never pick up the lookup left over from an earlier one.
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Assigning Nothing only clears the cache and leaves InvoiceTransID as it was. The
            ' next read then starts a reload for that old key.
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK Is Nothing = False Then
                ' The Is Nothing test is needed because comparing a null InvoiceTransID with <>
                ' gives Nothing, not True. Without it, the key would never be copied from the
                ' first lookup assigned.
                If (Me.InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) OrElse (Me.InvoiceTransID Is Nothing = True) Then
                    Me.InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                    ' An attached item reports the change through its parent collection, and a
                    ' detached one marks itself. Only a real key change sets either flag, so
                    ' assigning the same lookup again marks nothing as changed.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

	Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return "(DisplayName)"
            Else
                ' Returns Nothing while the lookup is not loaded.
                Return Me.InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get
    End Property


	<VSEditor("tblDLInvoice","TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return 1
            Else
                ' When the lookup is not loaded, ?. yields Nothing, and the conversion to Integer
                ' turns that into 0. The same applies to the other value-type fields below: a
                ' Decimal gives 0, a Date gives 1 Jan 0001, a Guid gives Guid.Empty and a Byte
                ' gives 0.
                Return Me.InvoiceTransID_DLInvoiceLK?.TransNo
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_TransNo", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            ' The user setting is looked up under the property's own name. Renaming the property
            ' without renaming this key would make existing user settings stop applying.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' For an Integer, = Nothing compares against 0. In Auto mode this
                            ' hides both a missing lookup and a real transaction number of 0.
                            If Me.InvoiceTransID_TransNo = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoice","TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                 ' This fixed sample date gives the designer something other than the default
                 ' date, so the field stays visible in Auto mode.
                 Return CDate("01-Jan-2000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim _formatted As String = ""
            ' A user-defined format for this field wins over the built-in date format.
            If Me.UserGetFormattedValue("InvoiceTransID_TransDate", _formatted) Then
                Return _formatted
            Else
                ' Dates use the UI culture for month names, so 5 March 2024 shows as 05-Mar-24
                ' under English. With no invoice loaded, the default date formats as 01-Jan-01.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_TransDate", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' For a Date, = Nothing compares against 1 Jan 0001, which is what an
                            ' unloaded lookup gives. An unloaded date is therefore hidden instead
                            ' of shown as 01-Jan-01.
                            If Me.InvoiceTransID_TransDate = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoice","Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                 ' At design time this returns Guid.Empty, which the Auto rule still shows.
                 Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_Debtor", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' Debtor is a non-nullable Guid, and nothing here checks for
                            ' Guid.Empty. In Auto mode it shows even when no invoice is loaded.
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
	End Property

	<VSEditor("tblDLInvoice","TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim _formatted As String = ""
            ' A user-defined format for this field wins over the built-in currency format.
            If Me.UserGetFormattedValue("InvoiceTransID_TransValue", _formatted) Then
                Return _formatted
            Else
                ' With no provider given, {0:c} uses the current culture, not the UI culture used
                ' for the date. For example, 1234.5 shows as $1,234.50 under en-US.
                Return String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_TransValue", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' For a Decimal, = Nothing compares against 0. A zero-value invoice is
                            ' hidden in Auto mode just like a missing one.
                            If Me.InvoiceTransID_TransValue = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
	End Property

	<VSEditor("tblDLInvoice","PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim _formatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_PaidValue", _formatted) Then
                Return _formatted
            Else
                Return String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_PaidValue", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' A zero paid amount counts as Nothing here, so in Auto mode an
                            ' invoice with nothing paid yet shows no paid value.
                            If Me.InvoiceTransID_PaidValue = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
	End Property

	<VSEditor("tblDLInvoice","Status",MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return "D"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.Status
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim _formatted As String = ""
            ' A user-defined format wins over the built-in status names.
            If Me.UserGetFormattedValue("InvoiceTransID_Status", _formatted) Then
                Return _formatted
            Else
                ' With no invoice loaded the status is Nothing, so this returns an empty string
                ' rather than passing Nothing to the Select.
                If Me.InvoiceTransID_Status Is Nothing Then
                        Return ""
                        Exit Property
                Else
                    ' Status is a single-character code. Only D, N, P and R have names, and any
                    ' other code, including "", shows as empty.
                    Select Case Me.InvoiceTransID_Status
                        Case "D"
                            Return "Disputed"
                            Exit Property
                        Case "N"
                            Return "Normal"
                            Exit Property
                        Case "P"
                            Return "Pending"
                            Exit Property
                        Case "R"
                            Return "Review"
                            Exit Property
                        Case Else
                            Return ""
                    End Select

                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_Status", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' For a String, = Nothing is True for both Nothing and "". A blank
                            ' status is hidden the same way as a missing one.
                            If Me.InvoiceTransID_Status = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            ' The key is the status field name plus the option name. In Auto mode the option
            ' always shows, whatever the current status.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoice","OrderNo",MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return "(OrderNo Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.OrderNo
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_OrderNo", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' An empty order number hides the field as well as a missing one,
                            ' because String = Nothing is True for "" too.
                            If Me.InvoiceTransID_OrderNo = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoice","InvoiceHeading",MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return "(InvoiceHeading Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceHeading
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceHeading", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' An empty heading hides the field just like a missing one.
                            If Me.InvoiceTransID_InvoiceHeading = Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoice","AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYear", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' As with Debtor, Auto mode shows the academic year even when it is
                            ' Guid.Empty.
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
	End Property

    <VSEditor("tblDLInvoice","AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                 ' The designer gets a non-null term, so the field stays visible at design time.
                 Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            ' The term is a nullable Guid, so Is Nothing tests for a real null.
                            ' Unlike the non-nullable Guid fields, this one can be hidden when no
                            ' term is set.
                            If Me.InvoiceTransID_AcademicYearTerm Is Nothing Then
                                Return False
                                Exit Property
                            Else
                                Return True
                                Exit Property
                            End If
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoice","InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                 Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceType
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim _formatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", _formatted) Then
                Return _formatted
            Else
                ' The type is a Byte that is 0 when no invoice is loaded, so an unloaded invoice
                ' falls to Case Else and shows as empty. Only the codes 1, 2 and 11 to 15 have
                ' names.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1
                        Return "Yearly Invoice"
                        Exit Property
                    Case 11
                        Return "Audition"
                        Exit Property
                    Case 12
                        Return "Event"
                        Exit Property
                    Case 13
                        Return "Study"
                        Exit Property
                    Case 15
                        Return "Exams Sessions"
                        Exit Property
                    Case 2
                        Return "Termly Invoice"
                        Exit Property
                    Case 14
                        Return "Revision Invoice"
                        Exit Property
                    Case Else
                        Return ""
                End Select

            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim _label As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", _label) Then
                Return _label
            Else
                Return XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            ' The key is the type field name plus the option name. In Auto mode the option always
            ' shows, whatever the current type.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case CheckVisibilityEnum.False
                    Return False
                    Exit Property
                Case CheckVisibilityEnum.True
                    Return True
                    Exit Property
                Case CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                            Exit Property
                    End Select

                Case Else
                    Return False
                    Exit Property
            End Select
        End Get
    End Property

End Class
