' Exposes a ledger transaction model to a view as read-only fields, each with a raw value, a label
' and a visibility flag, and some also with a formatted string. Every value getter reads through
' the LKLedgerTransactionModel property, which casts the model object held by the base view model.
' When design mode is on, or no model is set, each value getter returns a fixed placeholder
' instead. Label, formatted and visibility getters first call the User hook for the field's name.
' Only when that hook declines do they fall back to a language lookup, hard-coded text or a check
' on the value.
Imports System.Globalization
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Declared MustInherit, so only a derived class can be instantiated.
''' </summary>
Public MustInherit Class LKLedgerTransactionViewModel
    Inherits LKBaseViewModel
    Implements ILKLedgerTransactionViewModel

    Public Property LKLedgerTransactionModel As LKLedgerTransactionModel Implements ILKLedgerTransactionViewModel.LKLedgerTransactionModel
        Get
            ' The model lives in the base class's LKBaseModel slot. DirectCast returns Nothing
            ' when the slot is empty and throws InvalidCastException when it holds a model of
            ' another type.
            Return DirectCast(MyBase.LKBaseModel, LKLedgerTransactionModel)
        End Get
        Set(value As LKLedgerTransactionModel)
            MyBase.LKBaseModel = value
            ' A change notice is raised only under this property's name; the derived fields raise
            ' no notice of their own here.
            MyBase.RaisePropertyChanged("LKLedgerTransactionModel")
        End Set
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Computed on every read, not cached.
            Return GetDisplayName()
        End Get
    End Property

    Public ReadOnly Property TransID As Guid Implements ILKLedgerTransactionViewModel.TransID
        Get
            ' Design mode is tested before the model, so designers see the placeholder even when a
            ' model is assigned.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns the same placeholder as design mode, so an unbound view shows a value
            ' instead of failing on a null model.
            If LKLedgerTransactionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKLedgerTransactionModel.TransID
        End Get
    End Property
    Public ReadOnly Property TransID_Label As String
        Get
            Dim sLabel As String = ""
            ' The hook gets first say; only when it returns False is the language lookup used,
            ' with "Trans ID" as its fallback text.
            If UserGetLabelDsc("TransID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TransID_Visible As Boolean
        Get
            ' For TransID, Notspecified shows the field without checking its value.
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for a visibility result outside the three handled enum values.
            Return False
        End Get
    End Property

    Public ReadOnly Property TransDate As Date Implements ILKLedgerTransactionViewModel.TransDate
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Date(2000, 1, 1)
            End If
            ' With no model, the date falls back to 1 January 2000 rather than Date.MinValue, so
            ' TransDate_Visible still shows the field.
            If LKLedgerTransactionModel Is Nothing Then Return New Date(2000, 1, 1)
            Return LKLedgerTransactionModel.TransDate
        End Get
    End Property
    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim sOutput As String = ""
            If UserGetFormattedValue("TransDate", sOutput) = False Then
                ' The UI culture decides the month abbreviation; under an English culture the
                ' placeholder date renders as 01-Jan-00.
                Dim ci As CultureInfo = Thread.CurrentThread.CurrentUICulture
                sOutput = String.Format(ci, "{0:dd-MMM-yy}", TransDate)
            End If
            Return sOutput
        End Get
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TransDate", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date to Nothing tests for Date.MinValue, so only an unset date
                    ' hides the field.
                    If TransDate = Nothing Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TransType As Integer Implements ILKLedgerTransactionViewModel.TransType
        Get
            If Bootstrapper.IsDesignMode Then
                Return 110
            End If
            ' The placeholder 110 is one of the codes TransType_Formatted names, so an unbound
            ' view shows "Fee Applied".
            If LKLedgerTransactionModel Is Nothing Then Return 110
            Return LKLedgerTransactionModel.TransType
        End Get
    End Property
    Public ReadOnly Property TransType_Formatted As String
        Get
            Dim sOutput As String = ""
            If UserGetFormattedValue("TransType", sOutput) = False Then
                ' Only codes 110, 115 and 120 get text; any other code, including 0, formats as an
                ' empty string.
                Select Case TransType
                    Case 110
                        sOutput = "Fee Applied"
                    Case 115
                        sOutput = "Fee Addition"
                    Case 120
                        sOutput = "Fee Reduction"
                    Case Else
                        sOutput = ""
                End Select
            End If
            Return sOutput
        End Get
    End Property

    Public ReadOnly Property TransType_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TransType", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TransType", "Trans Type")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TransType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, Nothing is 0, so a type code of 0 hides the field. Any
                    ' nonzero code shows it, even one TransType_Formatted leaves blank.
                    If TransType = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKLedgerTransactionViewModel.Status
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If
            If LKLedgerTransactionModel Is Nothing Then Return "A"
            Return LKLedgerTransactionModel.Status
        End Get
    End Property
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim sOutput As String = ""
            If UserGetFormattedValue("Status", sOutput) = False Then
                ' A Nothing status yields an empty string, the same result Case Else gives for an
                ' unknown code.
                If Status Is Nothing Then
                    sOutput = ""
                Else
                    ' Single-letter codes map to words; for example "P" gives "Pending".
                    Select Case Status
                        Case "A"
                            sOutput = "Authorised"
                        Case "P"
                            sOutput = "Pending"
                        Case "R"
                            sOutput = "Rejected"
                        Case Else
                            sOutput = ""
                    End Select
                End If
            End If
            Return sOutput
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Status", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so both a missing and an
                    ' empty status hide the field.
                    If Status = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Narrative As String Implements ILKLedgerTransactionViewModel.Narrative
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            End If
            ' The placeholder text is non-empty, so Narrative_Visible shows the field in design
            ' mode and when no model is set.
            If LKLedgerTransactionModel Is Nothing Then Return "(Narrative Value)"
            Return LKLedgerTransactionModel.Narrative
        End Get
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Narrative", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Status, a Nothing or empty narrative hides the field when no
                    ' visibility rule is specified.
                    If Narrative = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

End Class
