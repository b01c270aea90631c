' Exposes fields of the venue's contact record, reached through VenueContactID_ContactLK, as
' read-only properties on TuitionApplicantViewModel, usually grouped as a value, a label and a
' visibility flag for binding. Value getters return early in design mode and otherwise read the
' lookup through null propagation, so a missing contact gives Nothing, zero or Date.MinValue
' depending on the type. Label getters first ask UserGetLabelDsc for an override and fall back to
' XperiosLanguage with a column key and spaced text. Date fields add a _Formatted string, which
' asks UserGetFormattedValue first. Visibility getters turn UserCodeCheckVisibility's answer into
' a Boolean. In the condition-dependent case they also read the value property, so the result
' depends on ViewMode and on whether the lookup is loaded.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Threading
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ChatGPT
Imports Tortenix.Core.ViewModels
Imports Microsoft.CodeAnalysis

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Ghost Property: VenueContactID_WorkEmail - ViewModel: TuitionApplicantViewModel"

    ''' <summary>
    ''' Visibility flag for VenueContactID_WorkEmail. The value is read only when the rule is
    ''' condition-dependent and the view is in Edit mode, so every other path never touches the
    ''' contact lookup.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WorkEmail_Visible() As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the property name without the _Visible
            ' suffix. If the property is renamed, this string must change with it, or the hook is
            ' asked about a different key.
            Select Case UserCodeCheckVisibility("VenueContactID_WorkEmail")
                ' UnDefined hides the field, so a field with no visibility rule stays off screen.
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                ' Always shows the field whatever its value and whatever the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    ' Only Edit mode makes the value matter. VB string comparison treats Nothing
                    ' as equal to "", so a missing lookup hides the field just as an empty address
                    ' does. For example, "" gives False, Nothing gives False, and any non-empty
                    ' text gives True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_WorkEmail = "", False, True)
                    End If

                    ' Outside Edit mode a condition-dependent field is shown even when it has no
                    ' value.
                    Return True
                ' Any member beyond the three handled above lands here and hides the field, so a
                ' new CheckVisibilityEnum member hides every field of this kind until it gets a
                ' case of its own.
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select

        End Get
    End Property

#End Region

    ''' <summary>
    ''' VSEditor names table tblContact and column WebSiteURL with MaxLength 256. The property has
    ''' no setter, so its value changes only when VenueContactID_ContactLK does.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property VenueContactID_WebSiteURL As String
        Get
            ' The design-mode check comes before the lookup is dereferenced, so the designer
            ' renders a fixed literal without any contact record being loaded.
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' The ?. operator returns Nothing when VenueContactID_ContactLK is Nothing, so binders
            ' and the visibility getter below must accept a null string rather than expect an
            ' exception.
            Return VenueContactID_ContactLK?.WebSiteURL
        End Get
    End Property

    ''' <summary>
    ''' Label text for the web site field, resolved per call with no caching, so a changed override
    ''' or language takes effect on the next read.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WebSiteURL_Label() As String
        Get
            ' strValue must exist before the call because the label hook fills it in when it
            ' reports success.
            Dim strValue = ""
            ' UserGetLabelDsc is keyed by the full property name, VenueContactID_WebSiteURL. When
            ' it returns True, the text left in strValue is the label, even if empty; when it
            ' returns False, the language lookup is used instead.
            If Not UserGetLabelDsc("VenueContactID_WebSiteURL", strValue) Then
                ' The language lookup is keyed by the bare column name WebSiteURL, with the spaced
                ' text as the second argument. Overrides and translations therefore live in two
                ' different key spaces.
                Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Else
                ' The override text is returned exactly as the hook left it, with no trimming and
                ' no fallback when it is empty.
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rules as WorkEmail. In Edit mode a contact with no web site, or no contact
    ''' at all, hides the field.
    ''' </summary>
    Public ReadOnly Property VenueContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_WebSiteURL = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to column LandLine1 with MaxLength 20, the same limit used by the other phone fields
    ''' below.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_LandLine1 As String
        Get
            ' A fixed literal is returned in design mode, so the designer can size the field
            ' without data.
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return VenueContactID_ContactLK?.LandLine1
        End Get
    End Property

    ''' <summary>
    ''' The override key VenueContactID_LandLine1 and the language key LandLine1 differ, so both
    ''' must be updated if the column is renamed.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LandLine1_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_LandLine1", strValue) Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first land line.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' For example, in Edit mode with a loaded contact whose LandLine1 is
                        ' Nothing, Nothing = "" is True, so the If returns False and the field is
                        ' hidden.
                        Return If(Me.VenueContactID_LandLine1 = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second land line, mapped to column LandLine2 with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            ' Nothing when no venue contact is loaded, and whatever the lookup holds otherwise.
            Return VenueContactID_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property VenueContactID_LandLine2_Label() As String
        Get
            Dim strValue = ""
            ' The hook gets first say on the label, as for every field in this class.
            If Not UserGetLabelDsc("VenueContactID_LandLine2", strValue) Then
                Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode this is True only when LandLine2 holds non-empty text.
    ''' </summary>
    Public ReadOnly Property VenueContactID_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_LandLine2 = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First mobile number, mapped to column Mobile1 with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return VenueContactID_ContactLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property VenueContactID_Mobile1_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_Mobile1", strValue) Then
                ' Falls back to language key Mobile1 with the spaced text Mobile 1.
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Mobile1.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A number made only of spaces is not equal to "", so it still counts as a
                        ' value and keeps the field visible in Edit mode.
                        Return If(Me.VenueContactID_Mobile1 = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second mobile number, mapped to column Mobile2 with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property VenueContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            Return VenueContactID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property VenueContactID_Mobile2_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_Mobile2", strValue) Then
                Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Mobile2 follows the shared rules: UnDefined hides, Always shows, and
    ''' condition-dependent hides only in Edit mode when the number is empty.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_Mobile2 = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First address line, mapped to column AddressLine1 with MaxLength 50. The address fields that
    ''' follow use the same limit except PostCode and CountryCode.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Null-propagating read of AddressLine1 from the lookup.
            Return VenueContactID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property VenueContactID_AddressLine1_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_AddressLine1", strValue) Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AddressLine1.
    ''' </summary>
    Public ReadOnly Property VenueContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_AddressLine1 = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second address line, mapped to column AddressLine2 with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return VenueContactID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property VenueContactID_AddressLine2_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_AddressLine2", strValue) Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode a blank second address line hides its row, while view modes other than Edit
    ''' keep it visible.
    ''' </summary>
    Public ReadOnly Property VenueContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_AddressLine2 = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Town, mapped to column Town with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return VenueContactID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property VenueContactID_Town_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_Town", strValue) Then
                ' Here the language key and the second argument are the same word, since the
                ' column name needs no spacing.
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Town.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_Town = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' County, mapped to column County with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property VenueContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return VenueContactID_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property VenueContactID_County_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_County", strValue) Then
                ' The label falls back to language key County.
                Return XperiosLanguage.GetLanguageString("County", "County")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for County.
    ''' </summary>
    Public ReadOnly Property VenueContactID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_County = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Post code, mapped to column PostCode with MaxLength 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property VenueContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return VenueContactID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property VenueContactID_PostCode_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_PostCode", strValue) Then
                ' Falls back to language key PostCode with the spaced text Post Code.
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for PostCode.
    ''' </summary>
    Public ReadOnly Property VenueContactID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_PostCode = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Country code, mapped to column CountryCode with MaxLength 3, the shortest limit in this
    ''' class.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property VenueContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return VenueContactID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property VenueContactID_CountryCode_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_CountryCode", strValue) Then
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CountryCode.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_CountryCode = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' CreatedDate is a non-nullable Date, unlike ActiveToDate below, so it needs a fallback value
    ''' when no contact is loaded.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property VenueContactID_CreatedDate As Date
        Get
            ' Design mode returns a fixed date parsed by CDate.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The two-operand If unwraps the Date? produced by ?. and substitutes Date.MinValue
            ' when it is Nothing, so this property never returns Nothing.
            Return If(VenueContactID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Display text for CreatedDate. An override from UserGetFormattedValue wins, otherwise a fixed
    ''' pattern is applied.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CreatedDate_Formatted() As String
        Get
            Dim strValue = ""
            ' The formatting hook is keyed by the value property's name, not by the _Formatted
            ' name.
            If Not UserGetFormattedValue("VenueContactID_CreatedDate", strValue) Then
                ' The pattern dd-MMM-yy gives a two-digit day, the UI culture's abbreviated month
                ' name and a two-digit year. With no contact loaded this formats Date.MinValue
                ' instead of returning empty text.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_CreatedDate)
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for CreatedDate, built on the same override-then-language path as the text fields.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CreatedDate_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_CreatedDate", strValue) Then
                Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CreatedDate.
    ''' </summary>
    Public ReadOnly Property VenueContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Comparing a Date with Nothing compares it with the default Date, which
                        ' is Date.MinValue, the same value the getter returns for a missing
                        ' contact. In Edit mode that case is hidden, and any real creation date is
                        ' shown.
                        Return If(Me.VenueContactID_CreatedDate = Nothing, False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ActiveToDate is Date?, so an absent end date stays Nothing instead of being replaced by a
    ''' sentinel.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property VenueContactID_ActiveToDate As Date?
        Get
            ' The fixed design-mode Date widens to Date? on return.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' There is no fallback here. The result is Nothing both when the lookup is missing and
            ' when the contact has no end date.
            Return VenueContactID_ContactLK?.ActiveToDate
        End Get
    End Property

    ''' <summary>
    ''' Unlike CreatedDate_Formatted, this getter returns empty text for a missing date rather than
    ''' formatting a default.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ActiveToDate_Formatted() As String
        Get
            ' The "" start value is what gets returned when the hook declines and there is no date
            ' to format.
            Dim strValue = ""
            ' If the hook returns True, its text in strValue is used, and the date formatting is
            ' skipped.
            If Not UserGetFormattedValue("VenueContactID_ActiveToDate", strValue) Then
                ' The date is formatted only when a value is present, using the same dd-MMM-yy
                ' pattern and UI culture as CreatedDate.
                If Me.VenueContactID_ActiveToDate IsNot Nothing Then strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_ActiveToDate)
            End If
            ' A single return covers all three outcomes: the hook's text, the formatted date, or
            ' "".
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Label for ActiveToDate.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ActiveToDate_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_ActiveToDate", strValue) Then
                Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ActiveToDate.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Is Nothing tests the nullable directly. In Edit mode the field shows
                        ' only when an end date exists on a loaded contact.
                        Return If(Me.VenueContactID_ActiveToDate Is Nothing, False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ContactCategory is an Integer taken from column ContactCategory, with no MaxLength because
    ''' it is not text.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property VenueContactID_ContactCategory As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the condition-dependent check treats it
            ' as present.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing contact yields 0 through the If fallback.
            Return If(VenueContactID_ContactLK?.ContactCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' Label for ContactCategory.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_ContactCategory", strValue) Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ContactCategory.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing compared with an Integer means 0, so a category of 0 and a
                        ' missing contact both hide the field in Edit mode. For example, a
                        ' category of 3 shows it and a category of 0 hides it.
                        Return If(Me.VenueContactID_ContactCategory = Nothing, False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Notes maps to column Notes with MaxLength 10000, far larger than any other text field here.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property VenueContactID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Null-propagating read of Notes from the lookup.
            Return VenueContactID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property VenueContactID_Notes_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_Notes", strValue) Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode empty notes hide the field, while other modes show it regardless.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(Me.VenueContactID_Notes = "", False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ZendevioContactID is a Guid? carried straight from the lookup, without formatting.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property VenueContactID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed fixed GUID, so this path never yields Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing when the lookup is missing or the contact has no such
            ' identifier.
            Return VenueContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property VenueContactID_ZendevioContactID_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_ZendevioContactID", strValue) Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Else
                Return strValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ZendevioContactID.
    ''' </summary>
    Public ReadOnly Property VenueContactID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.UnDefined
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionDependent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The nullable is tested with Is Nothing, so in Edit mode any GUID held by
                        ' a loaded contact shows the field.
                        Return If(Me.VenueContactID_ZendevioContactID Is Nothing, False, True)
                    End If

                    Return True
                Case Else
                    ' Handle unexpected values
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' BusinessType holds a Guid? rather than text, so the lookup's value is passed through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property VenueContactID_BusinessType As Guid?
        Get
            ' Design mode returns a parsed fixed GUID.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing when VenueContactID_ContactLK is Nothing or its BusinessType
            ' is null.
            Return VenueContactID_ContactLK?.BusinessType
        End Get
    End Property

    ''' <summary>
    ''' Label for BusinessType, with override key VenueContactID_BusinessType and language key
    ''' BusinessType.
    ''' </summary>
    Public ReadOnly Property VenueContactID_BusinessType_Label() As String
        Get
            Dim strValue = ""
            If Not UserGetLabelDsc("VenueContactID_BusinessType", strValue) Then
                ' Falls back to the spaced text Business Type when the override hook declines.
                Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Else
                Return strValue
            End If
        End Get
    End Property

End Class
