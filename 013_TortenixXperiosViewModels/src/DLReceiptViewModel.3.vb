' Exposes read-only display properties for a receipt view model, reading their values from two
' lookup rows: the academic-year row from AcademicYear_AcademicYearLK and the card-transaction row
' from CardTransaction_CardTransactionLK. Each field has a value property that returns sample data
' in design mode and otherwise the lookup's value, with a fixed fallback when the row is absent.
' Label, Formatted and Visible companions build on that value, and each asks a user-code hook
' first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) before its default rule
' applies. Nothing is cached, so every companion call reads the value property and the current
' lookup row again. InitLookupViewModel supplies the LKViewModel whose row these properties read
' through.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLReceiptViewModel

    ''' <summary>
    ''' Each call assigns a new LKDLReceiptViewModel to LKViewModel, so lookup state held by an
    ''' earlier instance is not carried into the new one.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' The lookup view model starts with an empty model until its row is read.
        Dim lookupVM As New LKDLReceiptViewModel With {
            .LKDLReceiptModel = New LKDLReceiptModel
            }

        Me.LKViewModel = lookupVM
    End Sub

#Region "Lookup Code"

    ''' <summary>
    ''' The attribute records the tblAcademicYear table, the AcademicYearDsc column and a MaxLength
    ''' of 50. This getter neither truncates nor checks the length of what it returns.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            ' In design mode this returns fixed sample text, so the designer shows a filled field
            ' without any data loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                ' This returns Nothing when no academic year lookup is loaded.
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            ' labelDsc starts as "" and is returned as UserGetLabelDsc left it when that call
            ' returns True. The language lookup below then never runs.
            Dim labelDsc As String = ""
            ' A user-supplied label takes precedence. Otherwise the language string for the key is
            ' used, and the second argument is the English default.
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", labelDsc) Then
                ' The language key drops the "AcademicYear_" prefix that the user key carries. Any
                ' other field that uses the key "AcademicYearDsc" therefore shares this translated
                ' text, while user overrides stay per field.
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            ' Whichever branch supplied labelDsc, the caller gets a string. It is "" only if that
            ' is what the user hook or the language lookup gave.
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins in every mode. Only when nothing is
            ' specified does the mode matter: view mode hides empty values, and any other mode
            ' always shows the field.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                ' Hide and Show come straight from user code, so ViewMode and the field's value
                ' are ignored for them.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a string compared with "" also matches Nothing. A missing academic
                        ' year lookup and a blank description therefore both hide this field in
                        ' view mode.
                        Return AcademicYear_AcademicYearDsc <> ""
                    Else
                        Return True
                    End If
                ' Any enum value other than the three above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This attribute gives no MaxLength, unlike the string fields, since the value is an Integer.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            ' The design value of 1 is non-zero, so the Visible check below shows the number in
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup gives 0, and the Visible check treats 0 as empty. A stored year
                ' number of 0 is therefore hidden in view mode just like a missing one.
                Return If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the description label. The user key is "AcademicYear_AcademicYearNo", and
    ''' the language key is the bare column name "AcademicYearNo".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the description field, but emptiness here means the number 0 rather than
    ''' "".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In edit or any other non-View mode a 0 is still shown, so users can see and
                    ' change an empty number.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a lookup holding AcademicYearNo 2 returns True, while one
                        ' holding 0 or no lookup at all returns False.
                        Return AcademicYear_AcademicYearNo <> 0
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column is exposed as a non-nullable DateTime, so emptiness has to be signalled by a
    ''' sentinel instead of Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' This design date differs from DateTime.MinValue, so both Visible and Formatted
                ' show a date in the designer.
                Return CDate("01-Jan-2000")
            Else
                ' DateTime.MinValue is the sentinel for "no date". The Visible check compares
                ' against it, so any other default here must be matched there.
                Return If(AcademicYear_AcademicYearLK?.DefaultFirstSession, DateTime.MinValue)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The pattern dd-MMM-yy keeps only two year digits. For example, 5 March 2024 under an English
    ''' UI culture formats as "05-Mar-24".
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            ' The "" starting value is only returned if UserGetFormattedValue returns True and
            ' leaves it unchanged. Otherwise the date format always overwrites it.
            Dim formattedValue As String = ""
            ' A user-supplied formatted value takes precedence over the date format below.
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", formattedValue) Then
                ' The format provider is CurrentUICulture, so month abbreviations follow the UI
                ' language. The value is not nullable, so with no lookup loaded this formats
                ' DateTime.MinValue, for example "01-Jan-01" in English, rather than returning "".
                ' Only the Visible check treats MinValue as empty.
                formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", labelDsc) Then
                ' The language key "DefaultFirstSession" has no table prefix, so its translation
                ' applies to every field that uses that key.
                labelDsc = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' The rule matches the academic year number, with DateTime.MinValue taking the place of 0 as
    ''' the empty marker.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A lookup row that stores DateTime.MinValue is indistinguishable from a
                        ' missing row and is hidden in view mode as well.
                        Return AcademicYear_DefaultFirstSession <> DateTime.MinValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte limits the session count to 0 through 255, and the property never returns a value
    ''' outside that range.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The literal 1 is a constant that fits in a Byte, so it converts implicitly to
                ' the Byte return type.
                Return 1
            Else
                ' CByte makes both operands of If a Byte. Without it the literal 0 is an Integer,
                ' the result widens to Integer, and the Byte return needs a narrowing conversion.
                Return If(AcademicYear_AcademicYearLK?.DefaultSessions, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", labelDsc) Then
                ' The language key "DefaultSessions" is the column name without the table prefix,
                ' with "Default Sessions" as the fallback text.
                labelDsc = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this field. In every mode a Notspecified result shows it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the academic year number, this field stays visible in view mode even
                    ' when it is 0. A missing lookup shows as 0 rather than being hidden.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Both a missing lookup and a stored False give False, so callers cannot tell from this
    ''' property whether a row is loaded.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design value is False, the same as the runtime fallback, so the designer
                ' shows the unchecked state.
                Return False
            Else
                ' When the lookup is Nothing, the null-conditional read yields a null Boolean? and
                ' If substitutes False.
                Return If(AcademicYear_AcademicYearLK?.OpenSchedule, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", labelDsc) Then
                ' "OpenSchedule" is looked up without its table prefix, so the user override key
                ' and the language key differ.
                labelDsc = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This value is False when no lookup is loaded, and that cannot be told apart
                    ' from a stored False. No view-mode hiding is applied, so the field always
                    ' shows unless user code hides it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Works the same way as OpenSchedule. A missing lookup or a stored False both give False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The fallback keeps the return type a plain Boolean, so consumers never receive
                ' Nothing.
                Return If(AcademicYear_AcademicYearLK?.OpenProgression, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", labelDsc) Then
                ' The fallback text "Open Pupil Progression" is not built from the column name, so
                ' a changed language key still falls back to this wording.
                labelDsc = XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Like OpenSchedule, the value is never checked, so in every mode the field is shown unless
    ''' user code says otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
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
    ''' Archive has label and visibility properties, but neither reads a lookup value, so they give
    ''' the same result whether or not a row is loaded.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", labelDsc) Then
                ' "Archive" is a short generic key, so any field in the program that uses the same
                ' language key shares this translation.
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            ' Without a user-code decision the result is always True, since no value exists here
            ' for a view-mode emptiness check.
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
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
    ''' Unlike DefaultFirstSession, this date is nullable, so Nothing rather than a sentinel marks
    ''' the empty case.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode date is non-null, so HasValue is true and both the formatted
                ' text and Visible show the field in the designer.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing comes back both when no lookup is loaded and when the row's own date is
                ' null. No fallback is applied.
                Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", formattedValue) Then
                ' A null date leaves the result as "", which matches the Visible check hiding null
                ' in view mode.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    ' When a DateTime? that has a value is boxed for String.Format, the underlying
                    ' DateTime is passed, so the dd-MMM-yy pattern applies as it does for plain
                    ' dates.
                    formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            ' For example, no lookup gives "", and a stored 1 April 2023 gives "01-Apr-23" under
            ' an English UI culture.
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", labelDsc) Then
                ' The language key is the bare column name, and the English fallback spaces out
                ' the words.
                labelDsc = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside View mode the field shows even when null, so an empty date stays
                    ' editable.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only null counts as empty here. Any stored date is shown, including
                        ' DateTime.MinValue.
                        Return AcademicYear_OpenOrganisationInvoicing.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as OpenOrganisationInvoicing: nullable, no fallback, and Nothing when either
    ''' the lookup or the stored date is missing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing propagates from a missing lookup, and that null drives both the ""
                ' formatted text and the view-mode hiding.
                Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", formattedValue) Then
                ' The HasValue guard keeps String.Format from running on a null. Without it a null
                ' would still format, but as "" rather than as a date.
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", labelDsc) Then
                ' The user key keeps the "AcademicYear_" prefix for per-field overrides, while the
                ' language key is shared by column name.
                labelDsc = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Null is the only thing that counts as empty in view mode.
                        ' DateTime.MinValue is not treated as a sentinel for this nullable field.
                        Return AcademicYear_OpenIndividualInvoicing.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fourth nullable invoicing date follows the same rules as the other three: no sentinel,
    ''' and null hides it in view mode.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing results when no academic-year row is loaded or when its date is null.
                Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", formattedValue) Then
                ' The formatted text stays "" for a null date, which matches the Visible check
                ' hiding null in view mode.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", labelDsc) Then
                ' The English fallback spells out the full column name with spaces between the
                ' words.
                labelDsc = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode uses HasValue here, and every other mode shows the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return AcademicYear_OpenOrganisationApplicationInvoicing.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last of the nullable invoicing dates. It has the same null handling, formatting pattern
    ''' and visibility rule as the three above it.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing lookup and a null stored date both produce Nothing here.
                Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", formattedValue) Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    ' The same CurrentUICulture provider and dd-MMM-yy pattern as the other
                    ' academic-year dates keeps all of them formatted alike.
                    formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", labelDsc) Then
                ' Falls back to "Open Individual Application Invoicing" only when UserGetLabelDsc
                ' returns False.
                labelDsc = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a null date in View mode returns False, and the same null
                        ' in any other mode returns True.
                        Return AcademicYear_OpenIndividualApplicationInvoicing.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The card-transaction fields read from CardTransaction_CardTransactionLK rather than the
    ''' academic-year lookup, but they follow the same per-field pattern.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction_TransDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' Because this design date differs from DateTime.MinValue, the designer shows the
                ' transaction date.
                Return CDate("01-Jan-2000")
            Else
                ' DateTime.MinValue stands for "no card transaction loaded", and the Visible check
                ' compares against the same sentinel.
                Return If(CardTransaction_CardTransactionLK?.TransDate, DateTime.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("CardTransaction_TransDate", formattedValue) Then
                ' As with the first-session date, the value is not nullable. A missing transaction
                ' formats MinValue here instead of producing "".
                formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransDate", labelDsc) Then
                ' The language key "TransDate" carries no "CardTransaction_" prefix, unlike the
                ' user override key.
                labelDsc = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A loaded transaction whose stored date is DateTime.MinValue is also
                        ' hidden, because it matches the sentinel.
                        Return CardTransaction_TransDate <> DateTime.MinValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal keeps currency values exact. The fallback of 0D also serves as the empty marker for
    ''' the Visible check.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design value of 1D is non-zero, so the designer shows the amount formatted as
                ' currency.
                Return 1D
            Else
                ' 0D stands for "no transaction". The Visible check hides 0, so a zero-value
                ' transaction is hidden in view mode as well.
                Return If(CardTransaction_CardTransactionLK?.TransValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("CardTransaction_TransValue", formattedValue) Then
                ' No provider is passed, so the currency symbol and separators follow
                ' CurrentCulture, not the CurrentUICulture used for the dates. For example, 1234.5
                ' gives "£1,234.50" under en-GB and "$1,234.50" under en-US.
                formattedValue = String.Format("{0:c}", CardTransaction_TransValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransValue", labelDsc) Then
                ' Falls back to "Trans Value" only when user code supplies no label for
                ' "CardTransaction_TransValue".
                labelDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Decimal equality ignores scale, so a stored 0.00 compares equal to 0D
                        ' and is hidden in view mode too.
                        Return CardTransaction_TransValue <> 0D
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The transaction ID is nullable and has no formatted companion. Visible relies only on
    ''' HasValue.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode Guid is non-null, so HasValue is True and the field shows in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when no card transaction is loaded. Visible then hides the
                ' field in view mode through HasValue.
                Return CardTransaction_CardTransactionLK?.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("CardTransaction_InvoiceTransID", labelDsc) Then
                ' The fallback text "Invoice Trans ID" is used only when UserGetLabelDsc returns
                ' False.
                labelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Any non-null Guid counts as present, so only Nothing hides the field in
                        ' view mode.
                        Return CardTransaction_InvoiceTransID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid like InvoiceTransID. No formatted property is defined, so consumers render
    ''' the Guid themselves.
    ''' </summary>
    <VSEditor("tblCardTransaction", "PaymentScheduleLine")>
    Public ReadOnly Property CardTransaction_PaymentScheduleLine As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when no card transaction is loaded or the transaction has
                ' no schedule line. Either case hides the field in view mode.
                Return CardTransaction_CardTransactionLK?.PaymentScheduleLine
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("CardTransaction_PaymentScheduleLine", labelDsc) Then
                ' The language key is the bare column name "PaymentScheduleLine", so other fields
                ' with that key share its translation.
                labelDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' True for any loaded schedule line, False when the transaction or its
                        ' schedule line is absent.
                        Return CardTransaction_PaymentScheduleLine.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 100, twice that of the description and authorisation
    ''' code. The getter does not enforce it.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' This design value is a non-empty string, so the Visible check shows the
                ' reference in the designer.
                Return "(CardTransRef Value)"
            Else
                ' This returns Nothing when no card transaction is loaded, which the Visible check
                ' treats the same as "".
                Return CardTransaction_CardTransactionLK?.CardTransRef
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("CardTransaction_CardTransRef", labelDsc) Then
                ' The user key "CardTransaction_CardTransRef" is checked first, then the shared
                ' language key "CardTransRef".
                labelDsc = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
        Get
            ' Emptiness is tested by string comparison, as for the academic-year description, and
            ' not by length or HasValue.
            Select Case UserCodeCheckVisibility("CardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, so the reference is hidden in
                        ' view mode when no transaction is loaded and also when the stored
                        ' reference is blank.
                        Return CardTransaction_CardTransRef <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like CardTransRef this is a string field, with a MaxLength of 50 recorded in the attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property CardTransaction_AuthorisationCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed sample text, so the designer shows a filled
                ' authorisation code.
                Return "(AuthorisationCode Value)"
            Else
                ' This returns Nothing when no card transaction is loaded.
                Return CardTransaction_CardTransactionLK?.AuthorisationCode
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("CardTransaction_AuthorisationCode", labelDsc) Then
                ' The language key "AuthorisationCode" is the column name without the table
                ' prefix, with "Authorisation Code" as the English fallback.
                labelDsc = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            End If
            Return labelDsc
        End Get
    End Property

#End Region

End Class
