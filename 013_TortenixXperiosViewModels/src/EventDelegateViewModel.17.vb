' Exposes read-only fields from two records to the view: pupil consent dates, consent flags,
' doctor details and an assisted purchase date are read from PupilID_PupilLK, and remission
' details are read from Remission_RemissionLK. Most fields come with a _Label, a _Visible and
' sometimes a _Formatted companion, and each companion first asks a user hook (UserGetLabelDsc,
' UserCodeCheckVisibility or UserGetFormattedValue) keyed by the field's property name before
' using its built-in default. Bootstrapper.IsDesignMode is checked before either record is read,
' so design mode gets fixed sample values and never touches PupilID_PupilLK or
' Remission_RemissionLK. ViewMode is shared state that changes the default visibility: in
' EditMode.Existing an empty value hides its field.
Imports SkiaSharp
Imports System.Text.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports System.Threading
Imports Tortenix.Xperios.Core
Partial Public Class EventDelegateViewModel

#Region "tblPupil Pupil Record"

#Region "Consent Date 4"
    ''' <summary>
    ''' Display text for the fourth consent date. UserGetFormattedValue is tried first with the key
    ''' "PupilID_ConsentDate4", and if it returns True, rVal is returned exactly as that call left
    ''' it. Only when it returns False is the built-in date format applied.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted() As String
        Get
            ' Starts empty, so a missing date with no user override displays as an empty string
            ' rather than a default date.
            Dim rVal As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate4", rVal) Then
                If Me.PupilID_ConsentDate4.HasValue Then
                    ' dd gives a two-digit day, MMM gives the month abbreviation of the thread's
                    ' UI culture, and yy gives a two-digit year, so day 7 of a year ending in 09
                    ' renders as "07-<month>-09". The month text follows CurrentUICulture, not
                    ' CurrentCulture.
                    rVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate4)
                End If
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Caption for the fourth consent date. A user label from UserGetLabelDsc takes priority over
    ''' the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate4", rVal) Then
                ' The language key is the bare column name "ConsentDate4", while the override key
                ' above carries the "PupilID_" prefix, so the two lookups use different name
                ' spaces.
                rVal = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three stages: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, Notspecified falls back to the value-based rule, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty-value rule applies only to existing records. In any other ViewMode
                    ' the field shows even when the date has no value.
                    If Me.ViewMode = EditMode.Existing Then
                        If Me.PupilID_ConsentDate4.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' Case arms match.
            Return False
        End Get
    End Property

#End Region

#Region "Consent Date 5"
    ''' <summary>
    ''' The attribute pairs this property with column ConsentDate5 of tblPupil. The getter returns a
    ''' fixed date in design mode, the record's value when PupilID_PupilLK exists, and an empty
    ''' Date? otherwise.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            ' This check comes before the PupilID_PupilLK test, so design mode returns a date even
            ' when no record is loaded.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentDate5
            End If
            ' Nothing converts to a Date? whose HasValue is False, which the _Formatted and
            ' _Visible companions treat as "no date".
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Because the getter returns an empty Date? when PupilID_PupilLK is Nothing, a missing record
    ''' and a missing date both reach the HasValue guard below and both display as "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted() As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate5", rVal) Then
                If Me.PupilID_ConsentDate5.HasValue Then
                    ' The Date? is boxed as its underlying Date when it has a value, which is why
                    ' the dd-MMM-yy specifier applies to it.
                    rVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate5)
                End If
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Without a user label this falls back to the language key "ConsentDate5" with the default
    ''' text "Consent Date 5".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate5", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' HasValue is False both for a null column and for a missing
                        ' PupilID_PupilLK, so an existing record without a loaded pupil hides this
                        ' field as well.
                        If Me.PupilID_ConsentDate5.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Consent Date 6"
    ''' <summary>
    ''' Sixth consent date, read from column ConsentDate6 of tblPupil with the same design-mode and
    ''' missing-record handling as the other consent dates.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentDate6
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The override key "PupilID_ConsentDate6" must match exactly what user code registers with
    ''' UserGetFormattedValue, or the built-in dd-MMM-yy text is used.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted() As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate6", rVal) Then
                If Me.PupilID_ConsentDate6.HasValue Then
                    rVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate6)
                End If
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate6", rVal) Then
                ' The language fallback uses key "ConsentDate6" with default text "Consent Date
                ' 6".
                rVal = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' Existing records hide the sixth consent date when it is empty. New
                        ' records always show it, as the surrounding If shows.
                        If Me.PupilID_ConsentDate6.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Consent Given 1"
    ''' <summary>
    ''' Consent flag 1 from tblPupil. Design mode and a missing PupilID_PupilLK both yield False, so
    ''' "no record" reads the same as "consent not given".
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentGiven1
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first consent flag, resolved from the user hook first and then from language
    ''' key "ConsentGiven1".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven1", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date and text fields, a Boolean has no empty value here. The Existing branch has
    ''' no body, so Notspecified yields True whatever the ViewMode, and only an explicit Hide
    ''' conceals the flag.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            ' Reached only for a UserCodeCheckVisibility result outside Hide, Show and
            ' Notspecified.
            Return False
        End Get
    End Property

#End Region

#Region "Consent Given 2"
    ''' <summary>
    ''' Consent flag 2 from tblPupil. False is returned in design mode and when PupilID_PupilLK is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentGiven2
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven2", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            ' The hook key "PupilID_ConsentGiven2" is what user code must answer to hide or
            ' force-show this flag.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Consent Given 3"
    ''' <summary>
    ''' Consent flag 3. Its value comes only from PupilID_PupilLK.ConsentGiven3, and False stands in
    ''' for both design mode and a missing record.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentGiven3
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven3", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            ' With Notspecified this flag stays visible even in EditMode.Existing, whether it is
            ' True or False.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Consent Given 4"
    ''' <summary>
    ''' Consent flag 4. It follows the same False default when no pupil record is present.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentGiven4
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven4", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            ' Only the user hook can hide this flag. The default path always ends in True.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Consent Given 5"
    ''' <summary>
    ''' Consent flag 5, read from tblPupil column ConsentGiven5.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentGiven5
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven5", rVal) Then
                ' The default caption "Consent Given 5" is used only when UserGetLabelDsc returns
                ' False.
                rVal = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Consent Given 6"
    ''' <summary>
    ''' Consent flag 6. Because the getter cannot return Nothing, callers never need a null check.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.ConsentGiven6
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven6", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            ' The result depends only on the user hook. The flag's own value never hides it.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Doctor name text, limited to 256 characters by the attribute. Design mode returns a literal
    ''' naming the field in parentheses, a loaded record returns its DoctorsName, and otherwise
    ''' Nothing is returned.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsName Value)"
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.DoctorsName
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsName", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' A VB string comparison with "" is True for Nothing as well as for an
                        ' empty string, so a missing record and a blank name both hide the field
                        ' in existing records.
                        If Me.PupilID_DoctorsName = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Surgery name from tblPupil, limited to 256 characters, with Nothing when PupilID_PupilLK is
    ''' absent.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsSurgery Value)"
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.DoctorsSurgery
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsSurgery", rVal) Then
                ' The language fallback key is "DoctorsSurgery" and the default text is "Doctors
                ' Surgery".
                rVal = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' Nothing and "" are both treated as empty here, so either hides the
                        ' surgery in EditMode.Existing.
                        If Me.PupilID_DoctorsSurgery = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Doctor address text, allowed up to 1000 characters by the attribute, which is the longest
    ''' limit among the doctor fields.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsAddress Value)"
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.DoctorsAddress
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsAddress", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' The empty-value test hides the address for existing records with no
                        ' address or no loaded pupil.
                        If Me.PupilID_DoctorsAddress = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Doctor telephone number, kept as a String limited to 20 characters, so its text is passed
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DoctorsTelNo Value)"
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.DoctorsTelNo
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsTelNo", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' Hidden in existing records when the number is Nothing or "".
                        If Me.PupilID_DoctorsTelNo = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Assisted purchase date from tblPupil. It is a Date?, so a null column or a missing
    ''' PupilID_PupilLK gives HasValue False.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If Not PupilID_PupilLK Is Nothing Then
                Return PupilID_PupilLK.AssistedPurchaseDate
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Uses the same override-then-dd-MMM-yy sequence as the consent dates, under the key
    ''' "PupilID_AssistedPurchaseDate".
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted() As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("PupilID_AssistedPurchaseDate", rVal) Then
                If Me.PupilID_AssistedPurchaseDate.HasValue Then
                    rVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_AssistedPurchaseDate)
                End If
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("PupilID_AssistedPurchaseDate", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' In existing records a missing purchase date hides the field. Any other
                        ' ViewMode shows it empty.
                        If Me.PupilID_AssistedPurchaseDate.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "tblRemission Remission Record"

#Region "Remission Dsc"
    ''' <summary>
    ''' Short remission description from tblRemission, limited to 50 characters. It reads
    ''' Remission_RemissionLK, a separate source from PupilID_PupilLK, so remission fields can be
    ''' empty while pupil fields are filled, or the reverse.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            End If
            If Not Remission_RemissionLK Is Nothing Then
                Return Remission_RemissionLK.RemissionDsc
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Remission_RemissionDsc", rVal) Then
                ' The default caption is "Remission", not the column name, although the language
                ' key is still "RemissionDsc".
                rVal = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' Nothing from a missing Remission_RemissionLK counts as "", so existing
                        ' records without a remission hide this field.
                        If Me.Remission_RemissionDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission Full Dsc"
    ''' <summary>
    ''' Long remission description, allowed up to 500 characters by the attribute.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionFullDsc Value)"
            End If
            If Not Remission_RemissionLK Is Nothing Then
                Return Remission_RemissionLK.RemissionFullDsc
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", rVal) Then
                ' The default caption drops the "Dsc" suffix and reads "Remission Full".
                rVal = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        If Me.Remission_RemissionFullDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission Type"
    ''' <summary>
    ''' Single-character remission type code. Design mode returns "P", one of the two codes that
    ''' _Formatted turns into text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            If Not Remission_RemissionLK Is Nothing Then
                Return Remission_RemissionLK.RemissionType
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Turns the type code into display text unless UserGetFormattedValue supplies it. For example,
    ''' "P" gives "Percentage Remission", "V" gives "Value Remission", and Nothing or any other code
    ''' such as "X" gives "".
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted() As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Remission_RemissionType", rVal) Then
                ' Returns early for a missing code, so the Select Case below only sees a real
                ' string.
                If Me.Remission_RemissionType Is Nothing Then
                    Return ""
                End If
                Select Case Me.Remission_RemissionType
                    Case "P"
                        rVal = "Percentage Remission"
                        Return rVal
                    Case "V"
                        rVal = "Value Remission"
                        Return rVal
                End Select
                ' Reached for any code other than the two handled above, which then displays as
                ' empty text.
                rVal = ""
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' In existing records a Nothing or "" code hides the type field.
                        If Me.Remission_RemissionType = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Percentage Remission" choice, keyed
    ''' "Remission_RemissionType_PercentageRemission". It does not consult ViewMode or the current
    ''' type code, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Value Remission" choice. As with the percentage choice, only an explicit
    ''' Hide from the user hook conceals it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission Value"
    ''' <summary>
    ''' Numeric remission amount as a Single. Design mode returns 1, and the record's value is
    ''' returned when Remission_RemissionLK exists.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Not Remission_RemissionLK Is Nothing Then
                Return Remission_RemissionLK.RemissionValue
            End If
            ' Nothing converts to 0 for a Single, so a missing remission record reads as a zero
            ' amount.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' There is no empty check here, so a missing record still renders as "0". String.Format
    ''' without a provider uses CurrentCulture, unlike the dates, which use CurrentUICulture; 12.5
    ''' may therefore render as "12.5" or "12,5".
    ''' </summary>
    Public ReadOnly Property Remission_RemissionValue_Formatted() As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Remission_RemissionValue", rVal) Then
                rVal = String.Format("{0}", Me.Remission_RemissionValue)
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then
                        ' Zero is treated as empty, so in existing records a genuine amount of 0
                        ' is hidden just like a missing remission record.
                        If Me.Remission_RemissionValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Available Online"
    ''' <summary>
    ''' Online-availability flag from tblRemission. It is False in design mode and when
    ''' Remission_RemissionLK is Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Not Remission_RemissionLK Is Nothing Then
                Return Remission_RemissionLK.AvailableOnline
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", rVal) Then
                rVal = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Like the consent flags, Notspecified shows this flag in every ViewMode, so its value never
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditMode.Existing Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
