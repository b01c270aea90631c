' Wraps one debtor-ledger adjustment record for data binding, exposing each stored field as a
' read-only value plus a `_Label` caption, a `_Visible` flag and, for some fields, a `_Formatted`
' display string. Each value getter reads the `LKDLAdjustmentModel` held in the base class's
' `LKBaseModel`. When running in design mode, or before a model is loaded, each getter returns a
' fixed sample value instead. Captions, visibility and formatting all consult per-user settings
' from the base class first (`UserGetLabelDsc`, `UserCodeCheckVisibility`,
' `UserGetFormattedValue`) and fall back to built-in rules. `EnsureItemLoadedAsync` fills the
' model from `DLAdjustmentProxy` on first use; until it succeeds, only the fallback values are
' shown.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Adds no state of its own beyond what the base class keeps. Every field property is computed on
''' each read from the model and the user settings, so a binding re-reading a property after the
''' model changes gets the new value without any cached copy to refresh.
''' </summary>
Public Class LKDLAdjustmentViewModel
    Inherits LKBaseViewModel
    Implements ILKDLAdjustmentViewModel

    ''' <summary>
    ''' Typed view of the base class's single `LKBaseModel` slot. Everything else in this class
    ''' reads through this property, so it is the only place the model is stored. Assigning a new
    ''' model here is how `EnsureItemLoadedAsync` makes every field property start returning loaded
    ''' data.
    ''' </summary>
    Public Property LKDLAdjustmentModel() As LKDLAdjustmentModel Implements ILKDLAdjustmentViewModel.LKDLAdjustmentModel
        Get
            ' `DirectCast` does no conversion: if `LKBaseModel` holds an object of another type,
            ' this throws `InvalidCastException` rather than returning Nothing. A Nothing base
            ' model passes through as Nothing, which the field getters check for.
            Return DirectCast(LKBaseModel, LKDLAdjustmentModel)
        End Get
        Set(ByVal value As LKDLAdjustmentModel)
            ' Writes straight into the base class slot, so any base-class logic that depends on
            ' `LKBaseModel` sees the new model as soon as this line runs.
            LKBaseModel = value
            ' This setter raises change notice only under the name `LKDLAdjustmentModel`. Bindings
            ' on the individual field properties are not told separately by this line.
            RaisePropertyChanged("LKDLAdjustmentModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base identity. It reads the model's `ID` once a model is present and returns a
    ''' Guid parsed from a fixed literal in design mode or while nothing is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Shared guard used by every value getter below. `OrElse` short-circuits, so the model
            ' is never touched in design mode, and a Nothing model also takes the fixed-value
            ' branch. The `Else` branch therefore always has a non-Nothing model to read from.
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption pattern repeated for every field. The base class's `UserGetLabelDsc` is tried first
    ''' with the field key. When it reports success, `strReply` as left by that call is returned.
    ''' Otherwise `XperiosLanguage.GetLanguageString` is asked with the same key and the built-in
    ''' English caption. The key passed here must match the key used by the field's `_Visible` and
    ''' `_Formatted` members, so that user settings line up across all three.
    ''' </summary>
    Public ReadOnly Property TransID_Label As String
        Get
            Dim strReply As String = ""

            ' `strReply` starts as an empty string so that a failed user lookup that leaves it
            ' untouched still ends with the language text, never an uninitialised value.
            If Not Me.UserGetLabelDsc("TransID", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return strReply
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern repeated for every field. A user `Hide` setting always wins and a `Show`
    ''' setting always wins. With `Notspecified`, some fields test their own value and others are
    ''' simply shown. Any enum value not listed falls to `Case Else` and hides the field. For
    ''' example, a user `Show` on a field whose value is empty still displays it.
    ''' </summary>
    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' `TransID` has no value test, so with no user setting it is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Catches any other value `UserCodeCheckVisibility` can return, so an unrecognised
                ' setting hides the field instead of showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer transaction number. In design mode it returns 1, so the default visibility test
    ''' below passes and the field shows on design surfaces.
    ''' </summary>
    Public ReadOnly Property TransNo() As Integer Implements ILKDLAdjustmentViewModel.TransNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.TransNo
            End If
        End Get
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("TransNo", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            ' With no user setting, a `TransNo` of 0 hides the field and any other number shows
            ' it. For example, 0 gives False and 42 gives True. A user `Show` displays it even
            ' when it is 0.
            Select Case UserCodeCheckVisibility("TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If TransNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer type code read straight from the model. This class maps no codes to text for it;
    ''' design mode returns 1.
    ''' </summary>
    Public ReadOnly Property TransType() As Integer Implements ILKDLAdjustmentViewModel.TransType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.TransType
            End If
        End Get
    End Property

    Public ReadOnly Property TransType_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("TransType", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("TransType", "Trans Type")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property TransType_Visible As Boolean
        Get
            ' Same zero test as `TransNo`: a `TransType` of 0 is hidden by default.
            Select Case UserCodeCheckVisibility("TransType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If TransType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable `Date`. In design mode it returns a fixed date built by `CDate` from a
    ''' literal string, which is parsed under the thread's culture settings.
    ''' </summary>
    Public ReadOnly Property TransDate() As Date Implements ILKDLAdjustmentViewModel.TransDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return LKDLAdjustmentModel.TransDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Date display text. A user-defined format for the `TransDate` key takes priority. Otherwise
    ''' the built-in pattern is applied with the UI culture's month names.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("TransDate", strReply) Then
                ' `dd-MMM-yy` gives a two-digit day, the culture's abbreviated month name and a
                ' two-digit year, joined by hyphens. The UI culture is passed explicitly, so the
                ' month abbreviation follows the display language, not the regional format
                ' setting.
                strReply = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property TransDate_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("TransDate", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            ' Here the default rule compares against the default `Date` value rather than testing
            ' for zero.
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a `Date` to `Nothing` compares it to the type's default
                    ' value (midnight on the minimum date). Only an unset date is hidden by
                    ' default; every real date passes.
                    If TransDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor reference as a non-nullable Guid copied from the model, with no lookup of a name in
    ''' this class.
    ''' </summary>
    Public ReadOnly Property Debtor() As System.Guid Implements ILKDLAdjustmentViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Debtor", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Debtor carries no value test, so without a user rule it is always shown, whatever
            ' Guid it holds.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-letter status code from the model. Design mode returns "A", which `Status_Formatted`
    ''' turns into "Authorised".
    ''' </summary>
    Public ReadOnly Property Status() As String Implements ILKDLAdjustmentViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return "A"
            Else
                Return LKDLAdjustmentModel.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into a word unless the user has a format for the `Status` key. The
    ''' `Return` statements inside the `Select` leave the getter at once, so `strReply` is used only
    ''' for the user-format result and the Nothing case.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("Status", strReply) Then
                ' Guards the `Select` so a Nothing status gives an empty string rather than being
                ' matched against the code list.
                If Status Is Nothing Then
                    strReply = ""
                Else
                    ' Matching is exact and case-sensitive under the default VB comparison. For
                    ' example, "P" returns "Pending", while "p" or "X" fall to `Case Else` and
                    ' return an empty string.
                    Select Case Status
                        Case "A"
                            Return "Authorised"
                        Case "P"
                            Return "Pending"
                        Case "R"
                            Return "Rejected"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            ' Reached only when a user format was found or the status was Nothing, since every
            ' `Select` branch returns directly.
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Status", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            ' In the default case the code is compared to an empty string. VB string equality
            ' treats Nothing as equal to "", so a missing status and an empty status are both
            ' hidden.
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Status = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Authorised" status option, under its own key `Status_Authorised`. It
    ''' takes no status value into account, so with no user setting it is always shown. The Pending
    ''' and Rejected options below follow the same rule with their own keys, which lets the user
    ''' hide single status choices independently.
    ''' </summary>
    Public ReadOnly Property Status_Authorised_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Authorised")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            ' Key `Status_Pending` pairs with the "P" code shown by `Status_Formatted`.
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Rejected_Visible As Boolean
        Get
            ' Key `Status_Rejected` pairs with the "R" code shown by `Status_Formatted`.
            Select Case UserCodeCheckVisibility("Status_Rejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Required academic year reference. Being non-nullable, it always yields a Guid once loaded,
    ''' and its visibility has no value test.
    ''' </summary>
    Public ReadOnly Property AcademicYear() As System.Guid Implements ILKDLAdjustmentViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("AcademicYear", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional term reference. Unlike the required Guid fields, it returns Nothing when the model
    ''' holds no term. That lets `AcademicYearTerm_Visible` hide an unset term by default.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm() As System.Guid? Implements ILKDLAdjustmentViewModel.AcademicYearTerm
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                ' Design mode returns a Guid with a value, so `HasValue` is True and the field
                ' shows on design surfaces.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    ' With a model present and a term set, the model's own nullable value is
                    ' returned as is.
                    If LKDLAdjustmentModel.AcademicYearTerm.HasValue Then
                        Return LKDLAdjustmentModel.AcademicYearTerm
                    End If
                End If
            End If
            ' Reached only when the model has no term, giving an empty nullable.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("AcademicYearTerm", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For nullable fields, the default rule is presence rather than value. Any
                    ' stored Guid shows the field and an empty nullable hides it.
                    If Not AcademicYearTerm.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable invoice transaction reference. It has no value test, so it is visible by
    ''' default once loaded.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID() As Guid Implements ILKDLAdjustmentViewModel.InvoiceTransID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("InvoiceTransID", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text tags. In design mode a bracketed sample string appears, so layouts show text in
    ''' the field.
    ''' </summary>
    Public ReadOnly Property Tags() As String Implements ILKDLAdjustmentViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return "(Tags Value)"
            Else
                Return LKDLAdjustmentModel.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Tags", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            ' Default rule is the string test: Nothing or "" hides the tags, and any other text,
            ' even a single space, shows them.
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Creator reference copied from the model. Its visibility has no value test.
    ''' </summary>
    Public ReadOnly Property CreatedBy() As System.Guid Implements ILKDLAdjustmentViewModel.CreatedBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.CreatedBy
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("CreatedBy", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional authorisation date. It returns Nothing when unset, so the formatted text and the
    ''' default visibility both treat an unauthorised record as having no date.
    ''' </summary>
    Public ReadOnly Property AuthorisedDate() As System.DateTime? Implements ILKDLAdjustmentViewModel.AuthorisedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.AuthorisedDate.HasValue Then
                        Return LKDLAdjustmentModel.AuthorisedDate
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Unlike `TransDate_Formatted`, this checks `HasValue` first, so an unset date yields an empty
    ''' string rather than formatting a missing value.
    ''' </summary>
    Public ReadOnly Property AuthorisedDate_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("AuthorisedDate", strReply) Then
                If AuthorisedDate.HasValue Then
                    ' The nullable is passed straight to `String.Format`. Being boxed with a
                    ' value, it formats as the underlying `Date` with the same `dd-MMM-yy` pattern
                    ' and UI culture as the transaction date.
                    strReply = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuthorisedDate)
                End If
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property AuthorisedDate_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("AuthorisedDate", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default while the record has no authorisation date; a user `Show`
                    ' displays the empty field anyway.
                    If Not AuthorisedDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional reference to who authorised the record. It stays Nothing until set and is hidden by
    ''' default until then.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy() As System.Guid? Implements ILKDLAdjustmentViewModel.AuthorisedBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.AuthorisedBy.HasValue Then
                        Return LKDLAdjustmentModel.AuthorisedBy
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("AuthorisedBy", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not AuthorisedBy.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional credit reason reference, using the same nullable pattern. When unset, it returns
    ''' Nothing and is hidden by default.
    ''' </summary>
    Public ReadOnly Property CreditReason() As System.Guid? Implements ILKDLAdjustmentViewModel.CreditReason
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.CreditReason.HasValue Then
                        Return LKDLAdjustmentModel.CreditReason
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CreditReason_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("CreditReason", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("CreditReason", "Credit Reason")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property CreditReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreditReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not CreditReason.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Required VAT code reference. It is non-nullable and always shown unless a user rule hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property VATCode() As System.Guid Implements ILKDLAdjustmentViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.VATCode
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("VATCode", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT rate as a `Decimal`. Design mode returns 1, so the zero test in `VATRate_Visible` lets
    ''' it show in the designer.
    ''' </summary>
    Public ReadOnly Property VATRate() As Decimal Implements ILKDLAdjustmentViewModel.VATRate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.VATRate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain number text for the rate, with no currency symbol and no fixed decimals.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("VATRate", strReply) Then
                ' `{0}` uses the thread's current culture and the decimal's own scale. For
                ' example, 20 becomes "20" and 17.5 becomes "17.5" in a culture using a point as
                ' decimal separator. No percent sign is added.
                strReply = String.Format("{0}", VATRate)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("VATRate", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero rate hides the field by default, so zero-rated lines show no rate
                    ' unless a user rule says `Show`.
                    If VATRate = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cost amount from the model. In design mode, 1 is returned so the amount appears formatted.
    ''' </summary>
    Public ReadOnly Property Cost() As Decimal Implements ILKDLAdjustmentViewModel.Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.Cost
            End If
        End Get
    End Property
    ''' <summary>
    ''' Money display used by all amount fields in this class: a user format for the key wins,
    ''' otherwise standard currency format.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("Cost", strReply) Then
                ' `{0:c}` has no culture argument, so it uses the thread's current culture, not
                ' the UI culture passed explicitly for dates. The currency symbol and decimals can
                ' therefore follow different settings from the month names. For example, 12.5
                ' gives that culture's symbol with 12.50 where two decimals are standard.
                strReply = String.Format("{0:c}", Cost)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Cost", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A cost of exactly 0 hides the field by default. Negative amounts are
                    ' non-zero and therefore shown.
                    If Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional subsidy reference. Its presence, not its Guid value, decides default visibility.
    ''' </summary>
    Public ReadOnly Property Subsidy() As System.Guid? Implements ILKDLAdjustmentViewModel.Subsidy
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.Subsidy.HasValue Then
                        Return LKDLAdjustmentModel.Subsidy
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Subsidy", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Subsidy.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount, separate from the subsidy reference above. The two are read and shown
    ''' independently, so an amount can show with no reference and the reverse.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt() As Decimal Implements ILKDLAdjustmentViewModel.SubsidyAmt
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.SubsidyAmt
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the subsidy amount under the `SubsidyAmt` key.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("SubsidyAmt", strReply) Then
                strReply = String.Format("{0:c}", SubsidyAmt)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("SubsidyAmt", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero subsidy amount hides the field by default.
                    If SubsidyAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional link to a subsidy transaction line. It returns Nothing when the model has none,
    ''' which hides it by default.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID() As System.Guid? Implements ILKDLAdjustmentViewModel.SubsidyTransLineID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.SubsidyTransLineID.HasValue Then
                        Return LKDLAdjustmentModel.SubsidyTransLineID
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("SubsidyTransLineID", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not SubsidyTransLineID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First optional bursary reference. `Bursary1` and `Bursary2` are separate model fields with
    ''' their own keys, so each can be hidden or relabelled alone.
    ''' </summary>
    Public ReadOnly Property Bursary1() As System.Guid? Implements ILKDLAdjustmentViewModel.Bursary1
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.Bursary1.HasValue Then
                        Return LKDLAdjustmentModel.Bursary1
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Bursary1", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Bursary1.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second optional bursary reference, same rule as the first under key `Bursary2`.
    ''' </summary>
    Public ReadOnly Property Bursary2() As System.Guid? Implements ILKDLAdjustmentViewModel.Bursary2
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.Bursary2.HasValue Then
                        Return LKDLAdjustmentModel.Bursary2
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Bursary2", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Bursary2.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount for the first bursary, independent of whether `Bursary1` itself is set.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt() As Decimal Implements ILKDLAdjustmentViewModel.Bursary1Amt
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.Bursary1Amt
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text under key `Bursary1Amt`, using the current culture.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("Bursary1Amt", strReply) Then
                strReply = String.Format("{0:c}", Bursary1Amt)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Bursary1Amt", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero first-bursary amount is hidden by default.
                    If Bursary1Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount for the second bursary. Design mode returns 1 like the other amounts.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt() As Decimal Implements ILKDLAdjustmentViewModel.Bursary2Amt
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.Bursary2Amt
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("Bursary2Amt", strReply) Then
                ' Currency text under key `Bursary2Amt`.
                strReply = String.Format("{0:c}", Bursary2Amt)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Bursary2Amt", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero second-bursary amount is hidden by default.
                    If Bursary2Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional remission reference. It is Nothing when unset and then hidden by default.
    ''' </summary>
    Public ReadOnly Property Remission() As System.Guid? Implements ILKDLAdjustmentViewModel.Remission
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.Remission.HasValue Then
                        Return LKDLAdjustmentModel.Remission
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Remission", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Remission.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Remission amount read straight from the model.
    ''' </summary>
    Public ReadOnly Property RemissionAmt() As Decimal Implements ILKDLAdjustmentViewModel.RemissionAmt
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.RemissionAmt
            End If
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("RemissionAmt", strReply) Then
                ' Currency text under key `RemissionAmt`.
                strReply = String.Format("{0:c}", RemissionAmt)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("RemissionAmt", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero remission amount hides the field unless a user rule shows it.
                    If RemissionAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional discount code reference, shown by default only when present.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID() As System.Guid? Implements ILKDLAdjustmentViewModel.DiscountCodeID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.DiscountCodeID.HasValue Then
                        Return LKDLAdjustmentModel.DiscountCodeID
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("DiscountCodeID", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not DiscountCodeID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount from the discount code, kept apart from `SiblingDiscount`, `MultiDiscount` and
    ''' `Discount`. Each of these is read from its own model field; this class does not add them
    ''' together.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt() As Decimal Implements ILKDLAdjustmentViewModel.DiscountCodeAmt
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.DiscountCodeAmt
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("DiscountCodeAmt", strReply) Then
                ' Currency text under key `DiscountCodeAmt`.
                strReply = String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("DiscountCodeAmt", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero discount code amount is hidden by default.
                    If DiscountCodeAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount description text. Design mode returns a bracketed sample string.
    ''' </summary>
    Public ReadOnly Property DiscountDsc() As String Implements ILKDLAdjustmentViewModel.DiscountDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return "(DiscountDsc Value)"
            Else
                Return LKDLAdjustmentModel.DiscountDsc
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("DiscountDsc", strReply) Then
                ' The default caption here is "Discount", the same text used by `Discount_Label`.
                ' Without a user or language override, the description and the amount fields carry
                ' identical captions.
                strReply = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the description by default, under VB string
                    ' equality.
                    If DiscountDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sibling discount amount from the model. Design mode returns 1.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount() As Decimal Implements ILKDLAdjustmentViewModel.SiblingDiscount
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.SiblingDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("SiblingDiscount", strReply) Then
                ' Currency text under key `SiblingDiscount`.
                strReply = String.Format("{0:c}", SiblingDiscount)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("SiblingDiscount", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero sibling discount hides the field by default.
                    If SiblingDiscount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Multi discount amount, read and shown on its own.
    ''' </summary>
    Public ReadOnly Property MultiDiscount() As Decimal Implements ILKDLAdjustmentViewModel.MultiDiscount
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.MultiDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("MultiDiscount", strReply) Then
                ' Currency text under key `MultiDiscount`.
                strReply = String.Format("{0:c}", MultiDiscount)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property MultiDiscount_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("MultiDiscount", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero multi discount hides the field by default.
                    If MultiDiscount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' General discount amount, separate from the code, sibling and multi amounts above.
    ''' </summary>
    Public ReadOnly Property Discount() As Decimal Implements ILKDLAdjustmentViewModel.Discount
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.Discount
            End If
        End Get
    End Property
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("Discount", strReply) Then
                ' Currency text under key `Discount`.
                strReply = String.Format("{0:c}", Discount)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property Discount_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Discount", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero general discount hides the field by default.
                    If Discount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Goods value as stored in the model. It is not computed here from cost or discounts.
    ''' </summary>
    Public ReadOnly Property GoodsValue() As Decimal Implements ILKDLAdjustmentViewModel.GoodsValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.GoodsValue
            End If
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("GoodsValue", strReply) Then
                ' Currency text under key `GoodsValue`.
                strReply = String.Format("{0:c}", GoodsValue)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("GoodsValue", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero goods value hides the field by default.
                    If GoodsValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT value taken from the model as stored, not derived from `VATRate` and `GoodsValue` in
    ''' this class.
    ''' </summary>
    Public ReadOnly Property VATValue() As Decimal Implements ILKDLAdjustmentViewModel.VATValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 1
            Else
                Return LKDLAdjustmentModel.VATValue
            End If
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("VATValue", strReply) Then
                ' Currency text under key `VATValue`.
                strReply = String.Format("{0:c}", VATValue)
            End If
            Return strReply
        End Get
    End Property
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("VATValue", strReply) Then
                ' The built-in caption is the key text itself, with no space, as with the VAT code
                ' and rate captions.
                strReply = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero VAT value hides the field by default.
                    If VATValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text narrative. Design mode returns a bracketed sample string.
    ''' </summary>
    Public ReadOnly Property Narrative() As String Implements ILKDLAdjustmentViewModel.Narrative
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return "(Narrative Value)"
            Else
                Return LKDLAdjustmentModel.Narrative
            End If
        End Get
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Narrative", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strReply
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
                    ' Empty or Nothing narrative hides the field by default.
                    If Narrative = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Required ledger code reference. It is non-nullable and has no value test in its visibility.
    ''' </summary>
    Public ReadOnly Property LedgerCode() As System.Guid Implements ILKDLAdjustmentViewModel.LedgerCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("LedgerCode", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adjustment reason as text, not a reference like `CreditReason`.
    ''' </summary>
    Public ReadOnly Property AdjReason() As String Implements ILKDLAdjustmentViewModel.AdjReason
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return "(AdjReason Value)"
            Else
                Return LKDLAdjustmentModel.AdjReason
            End If
        End Get
    End Property

    Public ReadOnly Property AdjReason_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("AdjReason", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("AdjReason", "Adj Reason")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property AdjReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdjReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing reason hides the field by default.
                    If AdjReason = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Required service type reference, always visible unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType() As System.Guid Implements ILKDLAdjustmentViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLAdjustmentModel.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("ServiceType", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Source kind stored as a `Byte` code. Design mode returns 0, which `SourceType_Formatted`
    ''' shows as "Manual".
    ''' </summary>
    Public ReadOnly Property SourceType() As Byte Implements ILKDLAdjustmentViewModel.SourceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return 0
            Else
                Return LKDLAdjustmentModel.SourceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the byte code to a fixed English name unless the user has a format for the `SourceType`
    ''' key. Like `Status_Formatted`, each matched case returns straight away.
    ''' </summary>
    Public ReadOnly Property SourceType_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("SourceType", strReply) Then
                ' The table lists codes 0 to 7 and 11 to 13 and 15 to 19. Code 14 and codes 8 to
                ' 10 are not listed. For example, 13 returns "Study Charge", 5 returns "Tuition
                ' Subsidy" and 14 falls to `Case Else`. The case order does not matter because
                ' each code appears once.
                Select Case SourceType
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                    Case 7
                        Return "SLA"
                    ' Any unlisted code gives an empty string rather than the number. New codes
                    ' stay blank here until added to this table.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when a user format was found, because every `Select` branch returns its
            ' own text.
            Return strReply
        End Get
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("SourceType", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            ' `SourceType` has no value test, so even code 0 or an unlisted code leaves the field
            ' shown by default.
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_Manual_Visible As Boolean
        Get
            ' One visibility flag per named source kind, each under a key built as `SourceType_`
            ' followed by the name without spaces. These flags take no account of the record's
            ' actual code; with no user rule each is shown. This and the following flags let a
            ' user hide individual choices.
            Select Case UserCodeCheckVisibility("SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_TuitionCharge_Visible As Boolean
        Get
            ' Pairs with code 1 in `SourceType_Formatted`.
            Select Case UserCodeCheckVisibility("SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_Audition_Visible As Boolean
        Get
            ' Pairs with code 11.
            Select Case UserCodeCheckVisibility("SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_EventCharge_Visible As Boolean
        Get
            ' Pairs with code 12.
            Select Case UserCodeCheckVisibility("SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_StudyCharge_Visible As Boolean
        Get
            ' Pairs with code 13.
            Select Case UserCodeCheckVisibility("SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ExamSessionCharge_Visible As Boolean
        Get
            ' Pairs with code 15.
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            ' Pairs with code 16.
            Select Case UserCodeCheckVisibility("SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_EventExtra_Visible As Boolean
        Get
            ' Pairs with code 17.
            Select Case UserCodeCheckVisibility("SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            ' Pairs with code 18.
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_DeliveryCharge_Visible As Boolean
        Get
            ' Pairs with code 19.
            Select Case UserCodeCheckVisibility("SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_GroupMembership_Visible As Boolean
        Get
            ' Pairs with code 2.
            Select Case UserCodeCheckVisibility("SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_HireCharge_Visible As Boolean
        Get
            ' Pairs with code 3.
            Select Case UserCodeCheckVisibility("SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_SchoolContract_Visible As Boolean
        Get
            ' Pairs with code 4.
            Select Case UserCodeCheckVisibility("SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_TuitionSubsidy_Visible As Boolean
        Get
            ' Pairs with code 5.
            Select Case UserCodeCheckVisibility("SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_HireSubsidy_Visible As Boolean
        Get
            ' Pairs with code 6.
            Select Case UserCodeCheckVisibility("SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_SLA_Visible As Boolean
        Get
            ' Last of the per-kind flags, pairing with code 7; like the rest, it is shown by
            ' default.
            Select Case UserCodeCheckVisibility("SourceType_SLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional reference to the item the adjustment came from. It is Nothing when the model holds
    ''' none, and hidden by default then.
    ''' </summary>
    Public ReadOnly Property SourceID() As System.Guid? Implements ILKDLAdjustmentViewModel.SourceID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.SourceID.HasValue Then
                        Return LKDLAdjustmentModel.SourceID
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("SourceID", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not SourceID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional activity rate reference, returning Nothing when unset.
    ''' </summary>
    Public ReadOnly Property ActivityRate() As System.Guid? Implements ILKDLAdjustmentViewModel.ActivityRate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.ActivityRate.HasValue Then
                        Return LKDLAdjustmentModel.ActivityRate
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("ActivityRate", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, an unset activity rate is hidden and any stored reference
                    ' is shown.
                    If Not ActivityRate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional pupil reference, using the same nullable pattern as the other optional Guids.
    ''' </summary>
    Public ReadOnly Property PupilID() As System.Guid? Implements ILKDLAdjustmentViewModel.PupilID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.PupilID.HasValue Then
                        Return LKDLAdjustmentModel.PupilID
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("PupilID", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Presence test only: any stored pupil Guid shows the field by default.
                    If Not PupilID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text reference. Design mode returns a bracketed sample string.
    ''' </summary>
    Public ReadOnly Property Reference() As String Implements ILKDLAdjustmentViewModel.Reference
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return "(Reference Value)"
            Else
                Return LKDLAdjustmentModel.Reference
            End If
        End Get
    End Property

    Public ReadOnly Property Reference_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("Reference", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the reference by default.
                    If Reference = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional export date. It stays Nothing until the model records one, which drives both the
    ''' empty formatted text and default hiding.
    ''' </summary>
    Public ReadOnly Property ExportedDate() As System.DateTime? Implements ILKDLAdjustmentViewModel.ExportedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLAdjustmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDLAdjustmentModel IsNot Nothing Then
                    If LKDLAdjustmentModel.ExportedDate.HasValue Then
                        Return LKDLAdjustmentModel.ExportedDate
                    End If
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ExportedDate_Formatted As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetFormattedValue("ExportedDate", strReply) Then
                ' Formats only when a date exists, using the same `dd-MMM-yy` pattern and UI
                ' culture as the other dates. Otherwise the empty starting string is returned.
                If ExportedDate.HasValue Then
                    strReply = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExportedDate)
                End If
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property ExportedDate_Label As String
        Get
            Dim strReply As String = ""

            If Not Me.UserGetLabelDsc("ExportedDate", strReply) Then
                strReply = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            End If
            Return strReply
        End Get
    End Property

    Public ReadOnly Property ExportedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Records not yet exported have no date and so are hidden by default.
                    If Not ExportedDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption text for the whole record comes from the base class's `GetDisplayName`; nothing
    ''' field-specific is added here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    'Router layer returns the Lookup on Demand
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Loads only once. If a model is already set, the parameter `ID` is ignored, no proxy call
        ' is made and a new reply object is returned. Callers wanting a different record must
        ' clear or replace the model first. The parameter shadows the class's `ID` property inside
        ' this function.
        If LKDLAdjustmentModel Is Nothing Then
            Dim objProvider As DLAdjustmentProxy
            Dim objRecLookupRes As ServerLKModelReplyContext(Of LKDLAdjustmentModel)

            ' A fresh proxy is created on each load, so no proxy state carries over between calls.
            objProvider = New DLAdjustmentProxy
            ' The lookup is awaited, so the model is assigned only after the server reply arrives.
            ' Field reads made before that still take the no-model branch.
            objRecLookupRes = Await objProvider.DLAdjustmentLookupItemAsync(ID)
            ' On failure, the proxy's reply is converted and handed back so the caller sees the
            ' server's outcome. The model stays Nothing, and a later call will try the lookup
            ' again.
            If objRecLookupRes.Success = False Then
                Return objRecLookupRes.ToServerReplyContext
            Else
                ' Assigning through the typed property stores the result in `LKBaseModel` and
                ' raises the change notice, so bound views re-read the record.
                Me.LKDLAdjustmentModel = objRecLookupRes.Model
            End If
        End If
        ' Returned both after a successful load and when the model was already present; this
        ' method does not distinguish the two cases.
        Return New ServerReplyContext
    End Function

End Class
