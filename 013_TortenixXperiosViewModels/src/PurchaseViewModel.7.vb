' Exposes read-only column properties for a purchase screen: booker contact fields and debtor
' account fields are read from the lookup view models in Booker_BookerLK and Debtor_DebtorLK. Each
' column usually has three parts. The value property returns a design-mode placeholder, a default
' when the lookup is Nothing, or the lookup's field. The _Label property tries a UserGetLabelDsc
' override before falling back to XperiosLanguage. The _Visible property asks
' UserCodeCheckVisibility and, when that gives Notspecified, decides from ViewMode and often from
' the value property itself. Visible properties call their value property on every read, so a
' value change alters the next visibility result without any stored state.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore
Imports VelneNor.SDKCore.Enumerations

Partial Public Class PurchaseViewModel

#Region "Methods"

#Region "Columns"

    ''' <summary>
    ''' Visibility rule shared by most Visible properties here. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins. With Notspecified, View mode hides the column when its value
    ''' is empty and every other ViewMode shows it. Any enum value outside the three listed cases
    ''' hides it. The decision is recomputed on every get and is never cached.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key is the column name without the _Visible suffix, typed as a literal. It is
            ' not derived from the property name, so renaming the property leaves the override
            ' keyed to this string.
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing as equal to "", so a missing value and
                        ' an empty one both hide the column in View mode.
                        If ActivityRate_BillingMethod = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Catches any CheckVisibilityEnum value other than Hide, Show and Notspecified and
                ' defaults it to hidden.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Diary variant has no ViewMode test, unlike the value-backed columns. Notspecified shows
    ''' it in every mode, and only Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Diary variant but under its own key, so Diary and Schedule can be hidden
    ''' independently of each other and of the main column.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label lookup asks UserGetLabelDsc first under the prefixed key ActivityRate_Archive. Only
    ''' when that returns False is the language string for the unprefixed key Archive used.
    ''' Booker_Archive_Label reads the same language entry, so the two labels share default text yet
    ''' can be overridden separately.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            ' result starts as an empty string. When UserGetLabelDsc returns True, whatever value
            ' that call left in result is returned unchanged.
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityRate_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches assign True, so under Notspecified this column shows in every mode.
    ''' It never consults a value, and only Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the booker lookup's ContactName, with no setter in this class. The
    ''' attribute carries table tblContact, column ContactName and MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            Dim result As String
            ' In design mode a placeholder text is returned without touching Booker_BookerLK. The
            ' placeholder is non-empty, so ContactName_Visible shows the column in a designer even
            ' when ViewMode is View.
            If Bootstrapper.IsDesignMode Then
                result = "(ContactName Value)"
            Else
                ' Booker_BookerLK is read once into a local, so the null test and the field read
                ' use the same instance within this get.
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                ' No booker loaded: Nothing is returned. Booker_ContactName_Visible then treats it
                ' as empty.
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ContactName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Example: with no override, UserGetLabelDsc returns False. The label then becomes
    ''' XperiosLanguage's string for key ContactName, called with "Contact Name" as its second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_ContactName", result) Then
                result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Worked case: ViewMode View, no override, Booker_BookerLK Nothing. Booker_ContactName returns
    ''' Nothing, Nothing = "" is True, so the column is hidden. The same data in any other ViewMode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reads the value property, which fetches Booker_BookerLK again. The
                        ' result therefore always reflects the lookup at the moment visibility is
                        ' asked.
                        If Booker_ContactName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of the lookup's Individual flag. Design mode and a missing lookup both give
    ''' False, so the value alone cannot tell a non-individual booker from no booker.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.Individual
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Individual", result) Then
                result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so this Boolean column is not hidden in View mode for
    ''' being False. String columns, by contrast, hide when empty.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer mirror of ContactCategory. Design mode returns 1 and a missing lookup returns 0. The
    ''' Visible property treats 0 as the empty value.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    ' 0 doubles as the no-booker value. A loaded booker whose ContactCategory is 0
                    ' is therefore hidden in View mode exactly like a missing booker.
                    result = 0
                Else
                    result = lookup.ContactCategory
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_ContactCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same override-first rule, with emptiness tested numerically rather than against "".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Examples in View mode with Notspecified: a lookup category of 3 shows
                        ' the column, a Nothing lookup gives 0 and hides it, and design mode gives
                        ' 1 and shows it.
                        If Booker_ContactCategory = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Title is passed through from the lookup as stored, with no trimming or length check here.
    ''' MaxLength 10 appears only in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Title Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Title
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Title", result) Then
                result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hide-when-empty rule applied to Title: a Title of Nothing or "" hides the column in View
    ''' mode only.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Title = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same lookup pattern as ContactName, with its own placeholder and MaxLength 30 in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(FirstName Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.FirstName
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' FirstName visibility is decided on its own, so in View mode a booker with a LastName but no
    ''' FirstName shows only the last-name column.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_FirstName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' LastName mirror. Nothing is returned when no booker is loaded, and the LastName visibility
    ''' check reads that as empty.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LastName Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LastName
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FirstName_Visible, keyed Booker_LastName for its own override.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_LastName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First address line from the lookup. The attribute gives MaxLength 50, the same as
    ''' AddressLine2, Town and County.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine1 Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.AddressLine1
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_AddressLine1", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when AddressLine1 is Nothing or "", independently of the other address
    ''' lines.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_AddressLine1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Second address line, read the same way as AddressLine1 from the same lookup instance type.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine2 Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.AddressLine2
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_AddressLine2", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Example: a booker with AddressLine1 set and AddressLine2 empty shows only the first line in
    ''' View mode. In Edit or other modes both show, so the empty line can be filled.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_AddressLine2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Town from the lookup. It returns Nothing without a booker and a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Town Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Town
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Town", result) Then
                result = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hide-when-empty in View mode, keyed Booker_Town for overrides.
    ''' </summary>
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Town = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' County from the lookup, following the same null and design-mode handling as Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(County Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.County
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_County", result) Then
                result = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' County visibility tests only County itself. An override of Show keeps it visible even when
    ''' empty.
    ''' </summary>
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_County = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' PostCode from the lookup. The attribute gives MaxLength 10, and no format check is made
    ''' here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(PostCode Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.PostCode
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_PostCode", result) Then
                result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when PostCode is Nothing or ""; shown otherwise unless overridden.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_PostCode = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Email from the lookup, returned as stored. The attribute gives MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Email Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Email
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Email", result) Then
                result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' An override of Hide wins even when Email has a value. With Notspecified, an empty Email
    ''' hides the column only in View mode.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Email = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First mobile number from the lookup. The attribute gives MaxLength 20, the same as
    ''' LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Mobile1 Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Mobile1
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Mobile1", result) Then
                result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 and LandLine1 are tested separately, so in View mode only the numbers that are
    ''' present show.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Mobile1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First land line from the lookup, with the same Nothing and placeholder handling as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LandLine1 Value)"
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LandLine1
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_LandLine1", result) Then
                result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when LandLine1 is Nothing or "", keyed Booker_LandLine1 for overrides.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_LandLine1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid mirror of the lookup's ZendevioContactID. Design mode yields a parsed fixed
    ''' Guid, so the value has HasValue True there. A missing lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ZendevioContactID
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_ZendevioContactID", result) Then
                result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid? cannot be compared with "", so emptiness is Not HasValue. A
                        ' booker whose ID is null and a missing booker both hide the column in
                        ' View mode.
                        If Not Booker_ZendevioContactID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of BlockAllCommunication. Design mode and a missing booker both give False,
    ''' which is also the value of a booker with the flag cleared.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKBookerViewModel = Booker_BookerLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.BlockAllCommunication
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so under Notspecified the flag column shows in every
    ''' mode whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key is Booker_Archive, but the fallback language key is the shared Archive, the
    ''' same one ActivityRate_Archive_Label uses.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Has no value property to test, so visibility depends only on the override. Notspecified
    ''' shows it in every mode.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Debtor columns follow the booker pattern but read Debtor_DebtorLK, typed LKDebtorViewModel.
    ''' A missing debtor gives Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AccountNo Value)"
            Else
                Dim lookup As LKDebtorViewModel = Debtor_DebtorLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.AccountNo
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", result) Then
                result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same hide-when-empty rule, driven by Debtor_AccountNo. An account number of Nothing or ""
    ''' hides the column in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_AccountNo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' One-character status code, MaxLength 1 in the attribute. Design mode returns "C", which
    ''' Debtor_DebtorStatus_Formatted turns into "Closed".
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "C"
            Else
                Dim lookup As LKDebtorViewModel = Debtor_DebtorLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.DebtorStatus
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code. UserGetFormattedValue is asked first. When it returns
    ''' False, the code is mapped locally. Example: a lookup status of "H" with no override gives
    ''' "Held". These texts are literals and, unlike the labels, do not pass through
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", result) Then
                ' A Nothing status, such as when no debtor is loaded, returns "" before the Select
                ' Case is reached.
                If Debtor_DebtorStatus Is Nothing Then
                    result = ""
                Else
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            result = "Closed"
                        Case "H"
                            result = "Held"
                        Case "N"
                            result = "Normal"
                        ' Any code other than C, H or N, including "", gives an empty display text
                        ' rather than the raw code.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not the formatted text. In View mode an unmapped code such as "X" keeps
    ''' the column visible while Debtor_DebtorStatus_Formatted returns "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtorStatus = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Closed status under key Debtor_DebtorStatus_Closed. There is
    ''' no ViewMode or value test, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Closed option under key Debtor_DebtorStatus_Held, so each status option can
    ''' be hidden on its own.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

#End Region

#End Region

End Class
