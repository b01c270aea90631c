Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region "Pupil Contact Details"

#Region "Gender"

    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid? '5 Gender Drop Down Enum
        Get
            ' The designer has no pupil, so a fixed Guid is returned. Because it has a value, it
            ' also passes the HasValue test in the Edit-mode visibility rule.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing when no pupil is loaded. The visibility rule below treats that
            ' the same as an unset gender.
            Return PupilID_PupilLK?.Gender
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim result As String = ""
            ' Any user label for this field is looked up by this literal, which is the property
            ' name. The two must change together, or an existing override stops applying.
            If Not UserGetLabelDsc("PupilID_Gender", result) Then
                ' Without a user label, the text comes from the language table under the bare
                ' field name.
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            ' A user label is returned exactly as UserGetLabelDsc supplied it.
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            ' A user rule from UserCodeCheckVisibility beats the default rule. Any result other
            ' than Hide, Show or UseDefault falls to Case Else and hides the field, so a new enum
            ' value hides every field until it is handled here.
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Only Edit mode hides an empty value. Add and every other view mode show the
                    ' field even when it is blank.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an unset gender hides the field, and so does the case where
                        ' no pupil is loaded, because the lookup then yields Nothing. In any other
                        ' view mode the field stays visible.
                        If Not (PupilID_Gender).HasValue Then
                            Return False
                        End If
                        Return True
                    End If

                    ' Any mode other than Edit reaches this line whether or not a gender is set.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "FirstName"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String '3 String
        Get
            ' Placeholder text lets the designer lay out the field without a pupil. Being
            ' non-empty, it also passes the Edit-mode emptiness check.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The result is Nothing when no pupil is loaded, and the visibility rule treats that
            ' as empty.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_FirstName", result) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB's = operator treats a Nothing string as equal to "", so a first name
                        ' that is unset, or missing because no pupil is loaded, hides the field in
                        ' Edit mode just as an empty one does.
                        If PupilID_FirstName = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AddressLine1"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", result) Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If PupilID_AddressLine1 = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AddressLine2"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine2", result) Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Same rule as the other text fields: an unset or blank second address
                        ' line is hidden only in Edit mode.
                        If PupilID_AddressLine2 = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Town"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return PupilID_PupilLK?.Town
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Town", result) Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A Nothing town counts as empty under VB string comparison, so it hides
                        ' in Edit mode.
                        If PupilID_Town = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "County"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return PupilID_PupilLK?.County
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_County", result) Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset or blank county hides in Edit mode and shows in all other
                        ' modes.
                        If PupilID_County = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PostCode"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_PostCode", result) Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A post code that is Nothing or "" hides in Edit mode. Whitespace alone
                        ' counts as a value and keeps the field visible.
                        If PupilID_PostCode = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "CountryCode"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", result) Then
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A country code that is Nothing or "" hides in Edit mode. Any other value
                        ' keeps it visible, whatever its length.
                        If PupilID_CountryCode = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Email"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return PupilID_PupilLK?.Email
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Email", result) Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An email that is Nothing or "" hides in Edit mode. The text is not
                        ' checked for format here.
                        If PupilID_Email = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Mobile1"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", result) Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset or blank mobile number hides in Edit mode only.
                        If PupilID_Mobile1 = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LandLine1"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", result) Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset or blank land line hides in Edit mode only.
                        If PupilID_LandLine1 = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ZendevioContactID"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid? '5 Guid
        Get
            ' The designer has no pupil, so a fixed Guid is returned. It has a value, so the
            ' Edit-mode visibility test passes.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing when no pupil is loaded or the pupil has no Zendevio contact
            ' ID.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", result) Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset Zendevio contact ID hides the field in Edit mode. Other modes
                        ' show it regardless.
                        If Not (PupilID_ZendevioContactID).HasValue Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "BlockAllCommunication"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean '2 Boolean
        Get
            ' In the designer the flag always reads False.
            If Bootstrapper.IsDesignMode Then Return False
            ' With no pupil loaded, the null-conditional lookup yields Nothing, and If turns that
            ' into False. The property therefore never returns Nothing, and "unset" cannot be told
            ' apart from "not blocked".
            Return If(PupilID_PupilLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", result) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches are empty, so under UseDefault this flag shows in every view
                    ' mode, including when its value is False. Unlike the text fields, it is never
                    ' hidden for being empty.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case Else
                    End Select

                    Return True
                ' An unhandled visibility result hides the flag even though UseDefault would show
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean '2 Boolean
        Get
            ' In the designer the flag always reads False.
            If Bootstrapper.IsDesignMode Then Return False
            ' No pupil loaded reads as False, never Nothing.
            Return If(PupilID_PupilLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Archive", result) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches are empty, so under UseDefault the Archive flag shows in every
                    ' view mode, whether it is True or False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Contact2IncludeInCorrespondence"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean '2 Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' No pupil loaded reads as False, never Nothing.
            Return If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", result) Then
                Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches are empty, so under UseDefault this flag shows in every view
                    ' mode, whatever its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "MatureStudent"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean '2 Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' No pupil loaded reads as False, never Nothing.
            Return If(PupilID_PupilLK?.MatureStudent, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_MatureStudent", result) Then
                Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches are empty, so under UseDefault this flag shows in every view
                    ' mode, whatever its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case Else
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Pronouns"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            ' The result is Nothing when no pupil is loaded, and the visibility rule treats that
            ' as empty.
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Pronouns", result) Then
                Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Pronouns that are Nothing or "" hide in Edit mode and show in all other
                        ' modes.
                        If PupilID_Pronouns = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "GenderSelfIdentify"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            ' The result is Nothing when no pupil is loaded, and the visibility rule treats that
            ' as empty.
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_GenderSelfIdentify", result) Then
                Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An unset or blank self-identified gender hides in Edit mode only.
                        If PupilID_GenderSelfIdentify = "" Then
                            Return False
                        End If
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_EthnicitySelfIdentify"

    ' Note: If you are modifying properties bound to a control, you really SHOULD use DataContext.RegisterPropertyChanged() to pick up these changes!!!
    '       This handles cases when there are changes in one property that would change the values displayed in OTHER properties.

    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String '3 String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            ' The result is Nothing when no pupil is loaded.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim result As String = ""
            ' This lookup key, the property name, must change together with the property, or an
            ' existing user label stops applying.
            If Not UserGetLabelDsc("PupilID_EthnicitySelfIdentify", result) Then
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return result
        End Get
    End Property

#End Region

End Class
