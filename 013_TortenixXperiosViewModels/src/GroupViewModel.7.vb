' Supplies GroupViewModel with read-only display properties for fields copied from related
' objects, reached through CentreID_CentreLK, Department_DepartmentLK, Genre_GenreLK,
' LedgerCode_LedgerCodeLK and AdditionalInformationForm_TortenixFormLK. Most fields come as a set
' of getters. A value getter reads the related object afresh on each call. A _Label getter prefers
' text from UserGetLabelDsc over a XperiosLanguage string. A _Visible getter asks
' UserCodeCheckVisibility first; only when that returns Notspecified and ViewMode is 0 does an
' empty, Nothing or zero value hide the field. In design mode the value getters return fixed
' placeholders without touching the related objects, and two integer codes also get a _Formatted
' getter that maps known codes to display text.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel

    ''' <summary>
    ''' Visibility of CentreID_Area, which must be a nullable value since the test uses HasValue.
    ''' For example, with the hook returning Notspecified, ViewMode 0 and CentreID_Area holding
    ''' Nothing, the result is False. With the same value but any other ViewMode, the result is
    ''' True.
    ''' </summary>
    Public ReadOnly Property CentreID_Area_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key is the property name without its _Visible suffix, and every _Visible getter
            ' here follows that pattern. Renaming a property without changing its string would
            ' leave any user visibility rule keyed to the old name unmatched.
            Select Case UserCodeCheckVisibility("CentreID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not CentreID_Area.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than Hide, Show and Notspecified falls here and hides the
                ' field, so a value added to CheckVisibilityEnum later would default to hidden.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid taken from the Manager member of the CentreID_CentreLK object. It is Nothing
    ''' when that object is absent, and the matching _Visible getter treats that as empty.
    ''' </summary>
    <VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager As Guid?
        Get
            Dim result As Guid?
            ' Design mode returns a Guid parsed from a fixed literal instead of reading the
            ' related object. Because the result is not Nothing, HasValue is True and
            ' CentreID_Manager_Visible shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                ' CentreID_CentreLK is read once into a local, so the Nothing check and the member
                ' read use one evaluation of that property and the same instance.
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Manager
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' result starts as an empty string and is passed to UserGetLabelDsc under the key
    ''' CentreID_Manager. If that call returns True, result is returned as it stands after the call;
    ''' otherwise XperiosLanguage is asked instead.
    ''' </summary>
    Public ReadOnly Property CentreID_Manager_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_Manager", result) Then
                ' The language key drops the CentreID_ prefix, so any field using the key Manager
                ' shares this translation, while the user override above stays specific to this
                ' property.
                result = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Tests HasValue rather than comparing with an empty string because CentreID_Manager is a
    ''' nullable Guid. In ViewMode 0, either a centre with no manager or no centre object at all
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property CentreID_Manager_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not CentreID_Manager.HasValue Then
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
    ''' String read from the Email member of the CentreID_CentreLK object. The VSEditor attribute
    ''' records a MaxLength of 100, which this read-only getter does not check.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns literal placeholder text. Being non-empty, it also makes
                ' CentreID_Email_Visible return True under Notspecified in ViewMode 0.
                result = "(Email Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    ' Returns Nothing, not an empty string, when there is no related object, so
                    ' callers that call methods on the value must allow for Nothing.
                    result = Nothing
                Else
                    result = lookup.Email
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns False for CentreID_Email, the label falls back to
    ''' XperiosLanguage with key Email and default text Email.
    ''' </summary>
    Public ReadOnly Property CentreID_Email_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_Email", result) Then
                result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_Email_Visible As Boolean
        Get
            Dim result As Boolean
            ' Each call evaluates CentreID_Email again, so every visibility query also reads
            ' CentreID_CentreLK again.
            Select Case UserCodeCheckVisibility("CentreID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB's = operator treats Nothing as equal to an empty string, so this one
                        ' test hides the field both when the email is blank and when
                        ' CentreID_CentreLK returned Nothing.
                        If CentreID_Email = "" Then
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
    ''' Reads WorkEmail from the same CentreID_CentreLK object as CentreID_Email. The two fields
    ''' have separate visibility, so one can show while the other is hidden.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' This placeholder is never equal to an empty string, so the designer always shows
                ' the field under Notspecified.
                result = "(WorkEmail Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.WorkEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The key passed is WorkEmail while the default text is Work Email with a space, so the two
    ''' arguments differ and are not interchangeable.
    ''' </summary>
    Public ReadOnly Property CentreID_WorkEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_WorkEmail", result) Then
                result = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_WorkEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Trace: under Notspecified in ViewMode 0, a centre whose WorkEmail is an
                        ' empty string gives False, and any non-empty text gives True.
                        If CentreID_WorkEmail = "" Then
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
    ''' Mobile number taken from the Mobile1 member of the CentreID_CentreLK object. The VSEditor
    ''' attribute records a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Mobile1 Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Mobile1
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key Mobile1 with default text Mobile 1; the user override is keyed CentreID_Mobile1.
    ''' </summary>
    Public ReadOnly Property CentreID_Mobile1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_Mobile1", result) Then
                result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_Mobile1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Only an exactly empty value (or Nothing) hides the field. A string of
                        ' spaces is not equal to an empty string under VB comparison, so it still
                        ' shows.
                        If CentreID_Mobile1 = "" Then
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
    ''' First address line of the centre object, with a MaxLength of 50 recorded in VSEditor. It is
    ''' Nothing when CentreID_CentreLK returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine1 Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.AddressLine1
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_AddressLine1", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode test comes before the emptiness test. In any ViewMode other
                    ' than 0, the field shows even when CentreID_AddressLine1 is Nothing.
                    If ViewMode = 0 Then
                        If CentreID_AddressLine1 = "" Then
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
    ''' Second address line, read the same way as the first. Visibility is decided separately for
    ''' each line.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine2 Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.AddressLine2
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_AddressLine2", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 under Notspecified, an empty second line hides only
                        ' itself; AddressLine1 still shows if it has text.
                        If CentreID_AddressLine2 = "" Then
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
    ''' Town of the centre object, with a MaxLength of 50 recorded in VSEditor. It is Nothing when
    ''' no centre object is available.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Town Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Town
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key and default text are both Town; the user override key is CentreID_Town.
    ''' </summary>
    Public ReadOnly Property CentreID_Town_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_Town", result) Then
                result = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_Town_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Hides the field in ViewMode 0 for an empty or Nothing town, for example
                        ' a centre object whose Town is an empty string.
                        If CentreID_Town = "" Then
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
    ''' County of the centre object, with a MaxLength of 50 recorded in VSEditor.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(County Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.County
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Falls back to key County with default text County when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property CentreID_County_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_County", result) Then
                result = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_County_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The Nothing returned for a missing centre object compares equal to an
                        ' empty string here, so such a county is hidden in ViewMode 0.
                        If CentreID_County = "" Then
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
    ''' Post code of the centre object, with the shortest MaxLength in this set, 10, recorded in
    ''' VSEditor.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(PostCode Value)"
            Else
                Dim lookup As LKCentreViewModel = CentreID_CentreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.PostCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key PostCode with default text Post Code, spaced unlike the key.
    ''' </summary>
    Public ReadOnly Property CentreID_PostCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_PostCode", result) Then
                result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_PostCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 under Notspecified, a non-empty post code shows and an
                        ' empty or Nothing one hides.
                        If CentreID_PostCode = "" Then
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
    ''' The user override key is CentreID_Archive, but the language key is the shared Archive.
    ''' Department_Archive_Label, Genre_Archive_Label and LedgerCode_Archive_Label use the same key,
    ''' so one translation changes all four defaults.
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Has no value-based branch. Under Notspecified the item shows in every ViewMode, so only
    ''' UserCodeCheckVisibility can hide it.
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Archive")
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
    ''' Department description taken from the object returned by Department_DepartmentLK. That
    ''' object is separate from the centre object, so its absence affects only the Department_
    ''' properties.
    ''' </summary>
    <VSEditor("tblDepartment", "DepartmentDsc", MaxLength:=30)>
    Public ReadOnly Property Department_DepartmentDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DepartmentDsc Value)"
            Else
                Dim lookup As LKDepartmentViewModel = Department_DepartmentLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.DepartmentDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text Department under key DepartmentDsc.
    ''' </summary>
    Public ReadOnly Property Department_DepartmentDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Department_DepartmentDsc", result) Then
                result = XperiosLanguage.GetLanguageString("DepartmentDsc", "Department")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Department_DepartmentDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Department_DepartmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Hides the department description in ViewMode 0 when it is empty or when
                        ' Department_DepartmentLK returned Nothing.
                        If Department_DepartmentDsc = "" Then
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
    ''' The user override is keyed Department_Archive; the shared Archive language key supplies the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property Department_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Department_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in every ViewMode; only a Hide, or an unlisted enum value, from
    ''' UserCodeCheckVisibility hides it.
    ''' </summary>
    Public ReadOnly Property Department_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Department_Archive")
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
    ''' Genre description read from the Genre_GenreLK object, which Genre_Position also reads.
    ''' </summary>
    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
    Public ReadOnly Property Genre_GenreDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(GenreDsc Value)"
            Else
                Dim lookup As LKGenreViewModel = Genre_GenreLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.GenreDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text Genre under key GenreDsc.
    ''' </summary>
    Public ReadOnly Property Genre_GenreDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Genre_GenreDsc", result) Then
                result = XperiosLanguage.GetLanguageString("GenreDsc", "Genre")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Genre_GenreDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Genre_GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 under Notspecified, an empty or Nothing genre description
                        ' hides the field.
                        If Genre_GenreDsc = "" Then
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
    ''' Integer position. An Integer cannot hold Nothing, so a missing Genre_GenreLK object is
    ''' reported as 0.
    ''' </summary>
    <VSEditor("tblGenre", "Position")>
    Public ReadOnly Property Genre_Position As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero value, so Genre_Position_Visible stays True in
                ' the designer under Notspecified.
                result = 1
            Else
                Dim lookup As LKGenreViewModel = Genre_GenreLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.Position
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Genre_Position_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Genre_Position", result) Then
                result = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Genre_Position_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Genre_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Zero is the empty marker for this integer field. In ViewMode 0, both a
                        ' missing genre object and a stored Position of 0 hide it, while Position
                        ' 3, say, shows it.
                        If Genre_Position = 0 Then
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
    ''' The user override is keyed Genre_Archive, and the fallback uses the shared Archive key.
    ''' </summary>
    Public ReadOnly Property Genre_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Genre_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Ignores ViewMode; it is shown unless UserCodeCheckVisibility returns Hide or an unlisted
    ''' value.
    ''' </summary>
    Public ReadOnly Property Genre_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Genre_Archive")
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
    ''' Ledger code description read from the LedgerCode_LedgerCodeLK object, which the other
    ''' LedgerCode_ value getters here also read.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LedgerCodeDsc Value)"
            Else
                Dim lookup As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LedgerCodeDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text Ledger Code under key LedgerCodeDsc.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Hides the description in ViewMode 0 when it is empty or when
                        ' LedgerCode_LedgerCodeLK returned Nothing.
                        If LedgerCode_LedgerCodeDsc = "" Then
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
    ''' Ledger code reference string, with a MaxLength of 50 recorded in VSEditor, from the same
    ''' ledger code object.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LedgerCodeRef Value)"
            Else
                Dim lookup As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LedgerCodeRef
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text Ledger Code Ref under key LedgerCodeRef.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 under Notspecified, an empty reference hides the field
                        ' whether or not the description has text.
                        If LedgerCode_LedgerCodeRef = "" Then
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
    ''' Integer type code from the ledger code object. It is 0 when that object is absent.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 10, which LedgerCode_LedgerCodeType_Formatted maps to Asset,
                ' so the designer previews that text.
                result = 10
            Else
                Dim lookup As LKLedgerCodeViewModel = LedgerCode_LedgerCodeLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.LedgerCodeType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the type code. UserGetFormattedValue gets the first chance under the key
    ''' LedgerCode_LedgerCodeType, and the built-in codes are mapped only when it returns False.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("LedgerCode_LedgerCodeType", result) Then
                ' Trace: 10 gives Asset, 60 gives Income, and any other value, including the 0
                ' returned without a ledger code object, gives an empty string. These texts do not
                ' go through XperiosLanguage, unlike the labels.
                Select Case LedgerCode_LedgerCodeType
                    Case 10
                        result = "Asset"
                    Case 60
                        result = "Income"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text Ledger Code Type under key LedgerCodeType.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeType", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Tests the raw code, not the formatted text. An unmapped non-zero code
                        ' such as 20 still shows the field in ViewMode 0, even though its
                        ' formatted text is empty.
                        If LedgerCode_LedgerCodeType = 0 Then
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
    ''' Visibility of the Asset option of the type code, keyed with an _Asset suffix. It checks
    ''' neither ViewMode nor the current code, so under Notspecified it is shown.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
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
    ''' Visibility of the Income option, keyed with an _Income suffix. It behaves the same way as
    ''' the Asset option and is independent of it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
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
    ''' The user override is keyed LedgerCode_Archive, and the fallback uses the shared Archive key.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LedgerCode_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified in every ViewMode, the same as the other Archive items.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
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
    ''' Form description read from the AdditionalInformationForm_TortenixFormLK object, with a
    ''' MaxLength of 100 recorded in VSEditor.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(TortenixFormDsc Value)"
            Else
                Dim lookup As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.TortenixFormDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default text Tortenix Form under key TortenixFormDsc; the user override carries the
    ''' AdditionalInformationForm_ prefix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", result) Then
                result = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 under Notspecified, an empty description, or Nothing from
                        ' a missing form object, hides the field.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then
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
    ''' Integer form type from the same form object. It is 0 when that object is absent.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value 1 maps to Audition Application in the _Formatted getter
                ' below.
                result = 1
            Else
                Dim lookup As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.TortenixFormType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue is asked first under the key
    ''' AdditionalInformationForm_TortenixFormType. The fixed mapping below runs only when that call
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", result) Then
                ' Codes 1 to 8 each map to a fixed English text. Any other value gives an empty
                ' string, including 0, which is returned when the form object is absent.
                Select Case AdditionalInformationForm_TortenixFormType
                    Case 1
                        result = "Audition Application"
                    Case 2
                        result = "Event Application"
                    Case 3
                        result = "Exam Application"
                    Case 4
                        result = "Group Application"
                    Case 5
                        result = "Tuition Application"
                    Case 6
                        result = "Hire Application"
                    Case 7
                        result = "Record Card"
                    Case 8
                        result = "Note Of Interest"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The user override for this label is keyed AdditionalInformationForm_TortenixFormType,
    ''' matching the key used by the _Formatted getter.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", result) Then
                ' The fallback label "Tortenix Form Type" applies only when neither a user
                ' label nor a translation for "TortenixFormType" exists.
                result = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return result
        End Get
    End Property

End Class
