' Exposes one school lookup record to a bound screen, reading every value on demand from the
' LKSchoolModel instance held by this class. Each field comes as a group of properties: the value,
' a label that prefers a user-defined caption and falls back to a localized string, a visibility
' flag driven by the base class's per-field rule, and in some cases a formatted text. When the
' designer is running or no model has been loaded, the value getters return fixed placeholders, so
' the screen still renders and any check for blank values treats those fields as filled. GetItem
' is the load path: it fetches the model through the school data proxy and swaps it in, and every
' getter reads the new model the next time it is evaluated. The identity, display-name and
' abbreviation members override the base view model so shared code can list and label schools.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

''' <summary>
''' Holds no per-field state of its own; all values come from LKSchoolModel, and labels and
''' visibility come from the base class helpers UserGetLabelDsc, UserCodeCheckVisibility,
''' UserGetFormattedValue, GetAbbrv and GetDisplayName.
''' </summary>
Public Class LKSchoolViewModel
    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKSchoolViewModel

    ''' <summary>
    ''' Only runs the base constructor; LKSchoolModel stays Nothing until GetItem succeeds or a
    ''' caller assigns it, so until then every getter returns its placeholder.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' The single source every value getter reads. Replacing it changes all derived values at once,
    ''' because none of them are cached.
    ''' </summary>
    Public Property LKSchoolModel As LKSchoolModel Implements ILKSchoolViewModel.LKSchoolModel

    ''' <summary>
    ''' Overrides the base identity. It returns the fixed placeholder Guid in design mode or when
    ''' nothing is loaded, so callers cannot tell an unloaded instance apart from any other record
    ''' carrying that same Guid.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the model, so the designer never touches LKSchoolModel
            ' even if one is assigned.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKSchoolModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every _Label property in this class follows this pattern. The user-defined caption for the
    ''' field key wins; otherwise the language table is asked for the same key, with the English
    ''' text as the default.
    ''' </summary>
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim result As String = ""

            ' When this call reports success, whatever it left in result is returned unchanged,
            ' even an empty string; the language lookup runs only when it returns False.
            If Not UserGetLabelDsc("SchoolID", result) Then

                result = Language.GetLanguageString("SchoolID", "School ID")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Every _Visible property maps the per-field rule from the base class the same way: NotVisible
    ''' hides, ForceVisible shows, CheckBlank depends on the field's value, and any other enum value
    ''' hides.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get

            ' The key passed here must match the one used for the label and the formatted value,
            ' so user settings for the field apply consistently.
            Select Case Me.UserCodeCheckVisibility("SchoolID")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    'no sensible check for a guid here (guid is updated as a 'user type in' field from elsewhere, he won't be using this lovely screen to update it!)
                    Return True

                ' Hides the field for any rule value not listed above, so a newly added enum
                ' member defaults to hidden here until it is handled.
                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' String fields return the model's value as is, which may be Nothing; the bracketed
    ''' placeholder appears only in design mode or before a model is loaded.
    ''' </summary>
    Public ReadOnly Property ContactName As String Implements ILKSchoolViewModel.ContactName
        Get
            ' This placeholder is non-empty, so under the CheckBlank rule ContactName_Visible
            ' reports True while nothing is loaded.
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return LKSchoolModel.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ContactName", result) Then

                result = Language.GetLanguageString("ContactName", "Contact Name")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under CheckBlank the field is hidden when ContactName is empty or Nothing, since Visual
    ''' Basic's string equality treats Nothing as equal to "".
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ContactName")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    ' Reads the ContactName property, not the model directly, so the design-mode
                    ' and no-model placeholders take part in this check.
                    If ContactName = "" Then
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
    ''' Same placeholder-then-model pattern as ContactName; the value is passed through without
    ''' trimming or formatting.
    ''' </summary>
    Public ReadOnly Property DFENumber As String Implements ILKSchoolViewModel.DFENumber
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DFENumber Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(DFENumber Value)"
            Else
                Return LKSchoolModel.DFENumber
            End If
        End Get
    End Property

    Public ReadOnly Property DFENumber_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("DFENumber", result) Then

                result = Language.GetLanguageString("DFENumber", "DFENumber")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden under CheckBlank when DFENumber is empty or Nothing; shown during design or before
    ''' loading, because the placeholder text is non-empty.
    ''' </summary>
    Public ReadOnly Property DFENumber_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("DFENumber")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If DFENumber = "" Then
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
    ''' Passes the model's FinancialCode through unchanged; the bracketed placeholder covers design
    ''' mode and the unloaded state.
    ''' </summary>
    Public ReadOnly Property FinancialCode As String Implements ILKSchoolViewModel.FinancialCode
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FinancialCode Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(FinancialCode Value)"
            Else
                Return LKSchoolModel.FinancialCode
            End If
        End Get
    End Property

    Public ReadOnly Property FinancialCode_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("FinancialCode", result) Then

                result = Language.GetLanguageString("FinancialCode", "Financial Code")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under CheckBlank a Nothing or empty FinancialCode hides the field; a string holding only
    ''' spaces is not blank here and still shows.
    ''' </summary>
    Public ReadOnly Property FinancialCode_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FinancialCode")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If FinancialCode = "" Then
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
    ''' Unlike the other text fields, the placeholder is the code "E", so in design mode and before
    ''' loading BillingMethod_Formatted shows the same text a loaded "E" record would.
    ''' </summary>
    Public ReadOnly Property BillingMethod As String Implements ILKSchoolViewModel.BillingMethod
        Get
            If Bootstrapper.isDesignMode Then
                Return "E"
            ElseIf LKSchoolModel Is Nothing Then
                Return "E"
            Else
                Return LKSchoolModel.BillingMethod
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds display text for the billing code. A user-supplied formatted value takes priority;
    ''' otherwise the code is translated with the table below.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Formatted As String
        Get
            Dim result As String = ""

            ' If the user formatter reports success, its output is returned as is and the code
            ' mapping below is skipped entirely.
            If Not UserGetFormattedValue("BillingMethod", result) Then
                ' Handles Nothing explicitly before the Select, so a missing code yields an empty
                ' string.
                If BillingMethod Is Nothing Then
                    result = ""
                Else
                    ' Matches are exact and case-sensitive under the default Option Compare
                    ' Binary, so "e" falls to Case Else and yields "".
                    Select Case BillingMethod
                        Case "E"
                            result = "Invoiced"
                        Case "I"
                            result = "Internal"
                        Case Else
                            'No default
                            result = ""
                    End Select
                End If

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the raw billing code; it uses the same user-then-language fallback as every other
    ''' _Label property.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("BillingMethod", result) Then

                result = Language.GetLanguageString("BillingMethod", "Billing Method")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the raw code field. Because the no-model placeholder is "E", CheckBlank
    ''' always shows it until a model with an empty or Nothing code is loaded.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("BillingMethod")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If BillingMethod = "" Then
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
    ''' Nullable Guid field. In design mode or with no model it returns the fixed placeholder Guid,
    ''' not Nothing, so Area_Visible under CheckBlank shows the field then.
    ''' </summary>
    Public ReadOnly Property Area As Guid? Implements ILKSchoolViewModel.Area
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A loaded model with no Area gives Nothing, which is the only case in which
                ' Area_Visible's CheckBlank branch hides the field.
                If LKSchoolModel.Area Is Nothing Then
                    Return Nothing
                Else
                    Return LKSchoolModel.Area
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Area_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Area", result) Then

                result = Language.GetLanguageString("Area", "Area")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank for the nullable Guid fields tests only for Nothing; any Guid value, including
    ''' the placeholder, counts as present.
    ''' </summary>
    Public ReadOnly Property Area_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Area")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Me.Area Is Nothing Then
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
    ''' Non-nullable Guid, so there is no Nothing case; this is why SchoolType_Visible shows the
    ''' field unconditionally under CheckBlank.
    ''' </summary>
    Public ReadOnly Property SchoolType As Guid Implements ILKSchoolViewModel.SchoolType
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKSchoolModel.SchoolType
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("SchoolType", result) Then

                result = Language.GetLanguageString("SchoolType", "School Type")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as SchoolID_Visible: CheckBlank always shows because a Guid value is always
    ''' present.
    ''' </summary>
    Public ReadOnly Property SchoolType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SchoolType")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    'no sensible check for a guid here (guid is updated as a 'user type in' field from elsewhere, he won't be using this lovely screen to update it!)
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property
    ''' <summary>
    ''' Nullable like Area: the placeholder Guid covers design mode and the unloaded state, and
    ''' Nothing is returned only when a loaded model has no LocalAuthority.
    ''' </summary>
    Public ReadOnly Property LocalAuthority As Guid? Implements ILKSchoolViewModel.LocalAuthority
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKSchoolModel.LocalAuthority Is Nothing Then
                    Return Nothing
                Else
                    Return LKSchoolModel.LocalAuthority
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("LocalAuthority", result) Then

                result = Language.GetLanguageString("LocalAuthority", "Local Authority")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden under CheckBlank only when a loaded model has no LocalAuthority; before loading, the
    ''' placeholder keeps it visible.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("LocalAuthority")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Me.LocalAuthority Is Nothing Then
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
    ''' Same nullable pattern: Nothing comes through only from a loaded model whose Ward is unset.
    ''' </summary>
    Public ReadOnly Property Ward As Guid? Implements ILKSchoolViewModel.Ward
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKSchoolModel.Ward Is Nothing Then
                    Return Nothing
                Else
                    Return LKSchoolModel.Ward
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Ward_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Ward", result) Then

                result = Language.GetLanguageString("Ward", "Ward")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under CheckBlank this tests the Ward property, not the model, so design mode and the
    ''' unloaded state count as filled.
    ''' </summary>
    Public ReadOnly Property Ward_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Ward")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Me.Ward Is Nothing Then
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
    ''' Nullable Guid that follows the Area pattern; SchoolCategoryDsc below carries the matching
    ''' text.
    ''' </summary>
    Public ReadOnly Property SchoolCategory As Guid? Implements ILKSchoolViewModel.SchoolCategory
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKSchoolModel.SchoolCategory Is Nothing Then
                    Return Nothing
                Else
                    Return LKSchoolModel.SchoolCategory
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("SchoolCategory", result) Then

                result = Language.GetLanguageString("SchoolCategory", "School Category")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides the field only when a loaded model's SchoolCategory is Nothing.
    ''' </summary>
    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SchoolCategory")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Me.SchoolCategory Is Nothing Then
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
    ''' Nullable date. The placeholder is parsed from text by CDate, which uses the current culture,
    ''' so design mode and the unloaded state always yield a non-null value.
    ''' </summary>
    Public ReadOnly Property ConstitutionDate As Date? Implements ILKSchoolViewModel.ConstitutionDate
        Get
            If Bootstrapper.isDesignMode Then
                ' Because this value is never Nothing, ConstitutionDate_Formatted shows text and
                ' ConstitutionDate_Visible shows the field before loading.
                Return CDate("01-Jan-2000")
            ElseIf LKSchoolModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKSchoolModel.ConstitutionDate Is Nothing Then
                    Return Nothing
                Else
                    Return LKSchoolModel.ConstitutionDate
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Formats the date as two-digit day, the culture's abbreviated month name and two-digit year,
    ''' separated by hyphens. A missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property ConstitutionDate_Formatted As String
        Get
            Dim result As String = ""

            ' A user formatter that reports success replaces the default formatting completely,
            ' including for a Nothing date.
            If Not UserGetFormattedValue("ConstitutionDate", result) Then
                ' The empty branch leaves result as "", which is what a Nothing date shows.
                If ConstitutionDate Is Nothing Then
                Else
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
                    ' the month name follows the user's interface language.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConstitutionDate)
                End If
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ConstitutionDate_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ConstitutionDate", result) Then

                result = Language.GetLanguageString("ConstitutionDate", "Constitution Date")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides the field only when a loaded model's ConstitutionDate is Nothing.
    ''' </summary>
    Public ReadOnly Property ConstitutionDate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ConstitutionDate")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Me.ConstitutionDate Is Nothing Then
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
    ''' Overrides the base Archive flag. It reads False in design mode and before loading, so an
    ''' unloaded instance never looks archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf LKSchoolModel Is Nothing Then
                Return False
            Else
                Return LKSchoolModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Archive", result) Then

                result = Language.GetLanguageString("Archive", "Archive")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Boolean always has a value, so CheckBlank shows the field whether the flag is True or
    ''' False.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Archive")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' First of the address parts that the Address property combines; the bracketed placeholder
    ''' means an unloaded instance shows placeholder text in each address line.
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String Implements ILKSchoolViewModel.AddressLine1
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                Return LKSchoolModel.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("AddressLine1", result) Then

                result = Language.GetLanguageString("AddressLine1", "Address Line 1")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under CheckBlank, hidden when AddressLine1 is empty or Nothing, which VB string equality
    ''' treats alike.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AddressLine1")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If AddressLine1 = "" Then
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
    ''' Second address part; Address skips it when it is empty or Nothing, so no blank line is left.
    ''' </summary>
    Public ReadOnly Property AddressLine2 As String Implements ILKSchoolViewModel.AddressLine2
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                Return LKSchoolModel.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("AddressLine2", result) Then

                result = Language.GetLanguageString("AddressLine2", "Address Line 2")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden under CheckBlank only for a loaded record with an empty or Nothing AddressLine2.
    ''' </summary>
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AddressLine2")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If AddressLine2 = "" Then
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
    ''' Address part used as the third line in Address when present.
    ''' </summary>
    Public ReadOnly Property Town As String Implements ILKSchoolViewModel.Town
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(Town Value)"
            Else
                Return LKSchoolModel.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Town", result) Then

                result = Language.GetLanguageString("Town", "Town")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides Town only when the loaded value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Town_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Town")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Town = "" Then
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
    ''' Address part inserted between Town and PostCode in the combined Address text.
    ''' </summary>
    Public ReadOnly Property County As String Implements ILKSchoolViewModel.County
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(County Value)"
            Else
                Return LKSchoolModel.County
            End If
        End Get
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("County", result) Then

                result = Language.GetLanguageString("County", "County")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides County only when the loaded value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property County_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("County")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If County = "" Then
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
    ''' Last address part; Address appends it after a line break only if something precedes it.
    ''' </summary>
    Public ReadOnly Property PostCode As String Implements ILKSchoolViewModel.PostCode
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                Return LKSchoolModel.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("PostCode", result) Then

                result = Language.GetLanguageString("PostCode", "Post Code")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides PostCode only when the loaded value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property PostCode_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PostCode")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If PostCode = "" Then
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
    ''' Passed through without validation; the bracketed placeholder covers design mode and the
    ''' unloaded state.
    ''' </summary>
    Public ReadOnly Property Email As String Implements ILKSchoolViewModel.Email
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKSchoolModel.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("Email", result) Then

                result = Language.GetLanguageString("Email", "Email")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides Email only when the loaded value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Email_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Email")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Email = "" Then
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
    ''' Phone number text passed through unchanged from the model.
    ''' </summary>
    Public ReadOnly Property LandLine1 As String Implements ILKSchoolViewModel.LandLine1
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                Return LKSchoolModel.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("LandLine1", result) Then

                result = Language.GetLanguageString("LandLine1", "Land Line 1")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides LandLine1 only when the loaded value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property LandLine1_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("LandLine1")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If LandLine1 = "" Then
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
    ''' Passed through as plain text; nothing here checks that it is a well-formed address.
    ''' </summary>
    Public ReadOnly Property WebSiteURL As String Implements ILKSchoolViewModel.WebSiteURL
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WebSiteURL Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(WebSiteURL Value)"
            Else
                Return LKSchoolModel.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property WebSiteURL_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("WebSiteURL", result) Then

                result = Language.GetLanguageString("WebSiteURL", "Web Site URL")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides WebSiteURL only when the loaded value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property WebSiteURL_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("WebSiteURL")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If WebSiteURL = "" Then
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
    ''' Text that the model supplies alongside the SchoolType Guid; this class does no lookup of its
    ''' own.
    ''' </summary>
    Public ReadOnly Property SchoolTypeDsc As String Implements ILKSchoolViewModel.SchoolTypeDsc
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SchoolTypeDsc Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(SchoolTypeDsc Value)"
            Else
                Return LKSchoolModel.SchoolTypeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Its default label text is the same as SchoolType_Label's, so both fields read alike unless
    ''' the user or the language table overrides one of them.
    ''' </summary>
    Public ReadOnly Property SchoolTypeDsc_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("SchoolTypeDsc", result) Then

                result = Language.GetLanguageString("SchoolTypeDsc", "School Type")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike SchoolType_Visible, the CheckBlank rule here hides the text when it is empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property SchoolTypeDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SchoolTypeDsc")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If SchoolTypeDsc = "" Then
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
    ''' Text that the model supplies alongside the SchoolCategory Guid.
    ''' </summary>
    Public ReadOnly Property SchoolCategoryDsc As String Implements ILKSchoolViewModel.SchoolCategoryDsc
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            ElseIf LKSchoolModel Is Nothing Then
                Return "(SchoolCategoryDsc Value)"
            Else
                Return LKSchoolModel.SchoolCategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolCategoryDsc_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("SchoolCategoryDsc", result) Then

                result = Language.GetLanguageString("SchoolCategoryDsc", "School Category")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides the description when it is empty or Nothing, independently of whether the
    ''' SchoolCategory Guid is set.
    ''' </summary>
    Public ReadOnly Property SchoolCategoryDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SchoolCategoryDsc")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If SchoolCategoryDsc = "" Then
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
    ''' Nullable Guid following the Area pattern: the placeholder applies before loading, and
    ''' Nothing comes through only from a loaded model.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKSchoolViewModel.ZendevioContactID
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKSchoolModel.ZendevioContactID Is Nothing Then
                    Return Nothing
                Else
                    Return LKSchoolModel.ZendevioContactID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ZendevioContactID", result) Then

                result = Language.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CheckBlank hides the field only when a loaded model has no value for it.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ZendevioContactID")

                Case CheckVisibilityEnum.NotVisible
                    Return False

                Case CheckVisibilityEnum.ForceVisible
                    Return True

                Case CheckVisibilityEnum.CheckBlank
                    If Me.ZendevioContactID Is Nothing Then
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
    ''' Resolves the short form in three steps: an abbreviation from the base class, then one
    ''' derived from DisplayName, which itself may fall back to ContactName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim Result As String = GetAbbrv()
            ' VB treats Nothing as equal to "", so a Nothing from GetAbbrv also triggers the
            ' fallback.
            If Result = "" Then
                ' DisplayName may already be the ContactName placeholder when nothing is loaded,
                ' so the abbreviation is then derived from that placeholder text.
                Result = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Uses the base class's display name when it is non-empty; otherwise it uses ContactName,
    ''' which may be Nothing for a loaded record without a contact name.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Result As String = GetDisplayName()
            If Result = "" Then
                Result = ContactName
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Joins the five address parts with CRLF, skipping any that are empty or Nothing. For example,
    ''' with only AddressLine1 and PostCode set, the result is those two values on two lines, with
    ''' no blank line between them and no leading or trailing break.
    ''' </summary>
    Public ReadOnly Property Address() As String
        Get
            Dim result As String = ""
            ' Nothing <> "" is False in VB, so Nothing parts are skipped just like empty ones.
            If AddressLine1 <> "" Then result = AddressLine1

            If AddressLine2 <> "" Then
                ' A separator is added only when earlier text exists, so a record whose first
                ' filled part is Town starts directly with the town.
                If result <> "" Then result &= vbCrLf
                result &= AddressLine2
            End If

            If Town <> "" Then
                If result <> "" Then result &= vbCrLf
                result &= Town
            End If

            If County <> "" Then
                If result <> "" Then result &= vbCrLf
                result &= County
            End If

            If PostCode <> "" Then
                If result <> "" Then result &= vbCrLf
                result &= PostCode
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Ignores the user visibility rules used by the other fields. It hides only when all five
    ''' parts are empty or Nothing, and before loading the placeholders make it visible.
    ''' </summary>
    Public ReadOnly Property Address_Visible As Boolean
        Get
            If Address = "" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed text that does not go through UserGetLabelDsc or the language table, so user captions
    ''' and translations do not apply.
    ''' </summary>
    Public ReadOnly Property Address_Label() As String
        Get
            Return "Address"
        End Get
    End Property

    ''' <summary>
    ''' Two-way description of the billing code. Only the exact code "I" selects the first text;
    ''' "E", Nothing and any other value all give the second.
    ''' </summary>
    Public ReadOnly Property BillingMethodDsc() As String
        Get
            Select Case BillingMethod
                Case "I"
                    Return "Invoiced using Ensemble"
                Case Else
            End Select
            ' Reached for every code except "I", because the Case Else branch is empty and control
            ' falls out of the Select to this line.
            Return "Invoiced using External System"
        End Get
    End Property

    ''' <summary>
    ''' Always visible; the user visibility rules are not consulted for this description.
    ''' </summary>
    Public ReadOnly Property BillingMethodDsc_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Fixed label, not passed through the user or language lookups.
    ''' </summary>
    Public ReadOnly Property BillingMethodDsc_Label() As String
        Get
            Return "Billing Method"
        End Get
    End Property

    ''' <summary>
    ''' Loads the school with the given ID and makes it the source for every getter. Inside this
    ''' function the parameter ID hides the ID property.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created on each call; this class keeps no reference to it afterwards.
        Dim DP As DataProxy.SchoolProxy = New Tortenix.DataProxy.SchoolProxy
        ' The call is awaited, so on a UI synchronization context the model assignment below
        ' resumes on the calling thread.
        Dim ModRet As ServerLKModelReplyContext(Of LKSchoolModel) = Await DP.SchoolLookupItemAsync(ID, False)

        ' A failed lookup leaves the previous LKSchoolModel in place, so the screen keeps showing
        ' the earlier record or the placeholders.
        If Not ModRet.Success Then
            ' Converts the typed reply to the general ServerReplyContext, so the caller gets the
            ' same failure details without the model.
            Return ModRet.ToServerReplyContext
        Else
            ' From here on all getters read the new model; nothing in this class caches values, so
            ' no further refresh step is needed inside it.
            Me.LKSchoolModel = ModRet.Model
        End If

        ' On success the caller receives a freshly constructed ServerReplyContext rather than the
        ' proxy's reply.
        Return New ServerReplyContext
    End Function

End Class
