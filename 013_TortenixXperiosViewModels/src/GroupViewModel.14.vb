' Extends GroupViewModel with read-only display properties for a group's referenced teacher
' contact and VAT code, plus filter, tab, subject-lookup and caption properties for the group
' screen. Each referenced field is a trio: a value property that reads through the
' TeacherID_TeacherLK or VATCode_VATCodeLK lookup object, a _Label property that prefers a
' user-supplied caption over the language table, and a _Visible property that lets user code force
' Show or Hide before a view-mode default applies. In design mode the value properties return
' fixed placeholders so a designer can draw them. Settable properties go through
' ChangePropertyValue and raise RaisePropertyChanged only when it returns True. Changing the
' members tab also starts a background load of the matching list in
' PupilActivityViewModelCollection and refreshes the toolbar.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client.Models
Imports Tortenix.Xperios.Client.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Variables"

#End Region

#Region "Referenced Data Items"

#Region "Teacher Details (referenced)"

#Region "Teacher Details Label"

    ''' <summary>
    ''' Visibility is resolved in two steps: a Hide or Show answer from UserCodeCheckVisibility wins
    ''' outright, and only Notspecified falls through to the default rule. That rule hides the field
    ''' in Edit mode when its value is empty and shows it in every other view mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB string equality treats Nothing as equal to "", so a title that is
                        ' Nothing hides the field here just as an empty one does, while any
                        ' non-empty title keeps it visible.
                        If Me.TeacherID_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when user code returns a value other than the three handled members,
            ' and such a result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the tblContact table, the FirstName column and a MaxLength of 30 for
    ''' whatever reads VSEditor. The property itself is read-only and enforces no length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            ' In design mode a bracketed placeholder is returned before the lookup is touched, so
            ' the designer shows sample text without a loaded teacher.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            End If

            ' The null-conditional ?. yields Nothing instead of throwing when no teacher lookup is
            ' loaded, so callers must accept a Nothing name.
            Return Me.TeacherID_TeacherLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim l_CustomLabel As String = ""
            ' UserGetLabelDsc fills l_CustomLabel by reference. When it returns True, that user
            ' caption is used verbatim. Otherwise the language table is asked for the "FirstName"
            ' key, with "First Name" as the default text.
            If UserGetLabelDsc("TeacherID_FirstName", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: in Edit mode, a teacher whose FirstName is "Ann" shows the
                        ' field. With no teacher loaded, the ?. chain gives Nothing, which
                        ' compares equal to "", so the field is hidden. Outside Edit mode it shows
                        ' either way.
                        If Me.TeacherID_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This trio follows the FirstName pattern, keyed "TeacherID_LastName" in both user-code hooks,
    ''' with its own 30-character MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            End If

            Return Me.TeacherID_TeacherLK?.LastName
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_LastName", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            ' The key "LastName" falls back to the spaced caption "Last Name" when no translation
            ' exists.
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.TeacherID_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email carries a 100-character MaxLength, wider than the 30 of the name fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            End If

            Return Me.TeacherID_TeacherLK?.Email
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_Email", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            ' The key and the default text are both "Email", so a missing translation still reads
            ' "Email".
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.TeacherID_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail is read from the same teacher lookup object as Email. The two are separate
    ''' columns, and either may be empty while the other is set.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(WorkEmail Value)"
            End If

            Return Me.TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_WorkEmail", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Visibility is judged on WorkEmail's own value, so in Edit mode a teacher
                        ' with only a personal Email shows that row and hides this one.
                        If Me.TeacherID_WorkEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 carries a 20-character MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Mobile1 Value)"
            End If

            Return Me.TeacherID_TeacherLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_Mobile1", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            ' The default caption inserts a space, so the key "Mobile1" displays as "Mobile 1"
            ' when untranslated.
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.TeacherID_Mobile1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Both address lines carry a 50-character MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine1 Value)"
            End If

            Return Me.TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine1", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Each address line hides independently in Edit mode, so a blank
                        ' AddressLine2 disappears while AddressLine1 stays visible.
                        If Me.TeacherID_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AddressLine2 Value)"
            End If

            Return Me.TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine2", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.TeacherID_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town and County follow the same 50-character address pattern, each read separately from the
    ''' teacher lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Town Value)"
            End If

            Return Me.TeacherID_TeacherLK?.Town
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_Town", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.TeacherID_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If

            Return Me.TeacherID_TeacherLK?.County
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_County", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.TeacherID_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode carries a 10-character MaxLength, the shortest of the contact strings.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            End If

            Return Me.TeacherID_TeacherLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_PostCode", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the post code row hides when the value is Nothing or "",
                        ' for example when no teacher is loaded.
                        If Me.TeacherID_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this value is a nullable Guid, and in design mode it returns a
    ''' fixed Guid rather than Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The result is Nothing both when no teacher lookup is loaded and when the lookup's
            ' stored ID is itself Nothing.
            Return Me.TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_ZendevioContactID", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A Guid? cannot be compared with "", so emptiness is tested with Is
                        ' Nothing, and any non-null Guid counts as present.
                        If Me.TeacherID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False, which matches the value used when no teacher is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            ' A Nothing result is replaced with False. With no teacher loaded this
            ' therefore reads as communication not blocked.
            Return If(Me.TeacherID_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("TeacherID_BlockAllCommunication", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean field the Notspecified branch ignores the view mode and always shows the
    ''' field, because a Boolean has no empty value for the Edit-mode test used by the string
    ''' fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim l_result = Me.ViewMode

                    Return True

            End Select

            ' Reached only when user code returns a value other than the three handled members.
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "VAT Code (referenced)"

#Region "Housekeeping Label"

    ''' <summary>
    ''' VAT values come through VATCode_VATCodeLK, a lookup separate from the teacher's, and the
    ''' description is Nothing when no VAT code is loaded.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(VATCodeDsc Value)"
            End If

            Return Me.VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            ' The key "VATCodeDsc" defaults to the caption "VATCode", not to a spaced form of the
            ' key.
            Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the description hides when empty or Nothing, so the row
                        ' disappears while no VAT code is loaded.
                        If Me.VATCode_VATCodeDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "CoreData"

    ''' <summary>
    ''' Design mode returns 1D, so the formatted value and the Edit-mode visibility test both see a
    ''' non-zero rate in the designer.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1D
            End If

            ' With no VAT code loaded, the Nothing result is replaced with 0D. The _Visible check below
            ' then treats it as a zero rate.
            Return If(Me.VATCode_VATCodeLK?.VATRate, 0D)
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim l_ReturnValue As String = ""

            ' UserGetFormattedValue may supply display text by reference, and that text is used
            ' only when the call returns True.
            If UserGetFormattedValue("VATCode_VATRate", l_ReturnValue) = True Then
                Return l_ReturnValue
            End If
            ' The fallback interpolation uses Decimal's default formatting in the current culture.
            ' A rate stored as 20.00 appears as "20.00", or as "20,00" under a comma-decimal
            ' culture, and no percent sign is added.
            Return $"{VATCode_VATRate}"
        End Get
    End Property


    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("VATCode_VATRate", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: in Edit mode a rate of 17.5 shows, while a rate of 0 hides, so
                        ' a zero-rate code is hidden exactly like a missing one.
                        If Me.VATCode_VATRate = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' VATCodeRef carries a 30-character MaxLength and is Nothing when no VAT code is loaded.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(VATCodeRef Value)"
            End If

            Return Me.VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the reference row hides when the reference is Nothing or
                        ' "".
                        If Me.VATCode_VATCodeRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "Hidden fields"

    ''' <summary>
    ''' The Archive label uses the same user-caption-then-language-table lookup, with "Archive" as
    ''' both key and default.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim l_CustomLabel As String = ""
            If UserGetLabelDsc("VATCode_Archive", l_CustomLabel) = True Then
                Return l_CustomLabel
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' As with BlockAllCommunication, a Notspecified answer shows this field in every view mode.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible() As Boolean ' Expression
        Get
            ' User Code
            Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim l_result = Me.ViewMode

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "View Properties"

#Region "Links to other booking Options"

    ''' <summary>
    ''' The value is stored in m_PupilActivityLoaded. PropertyChanged is raised only when
    ''' ChangePropertyValue returns True, so assigning an equal value raises nothing.
    ''' </summary>
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(m_PupilActivityLoaded, value) Then
                RaisePropertyChanged("PupilActivityLoaded")
            End If
        End Set
    End Property

#End Region

#Region "Web Link to Site"

    Public ReadOnly Property LinkURL As String
        Get
            ' The address is rebuilt on every read from the portal base address for the
            ' live-or-test setting and the current customer's prefix, followed by the customer
            ' number, GroupID as the c query value and a fixed v value of 4. Reading it while no
            ' current customer model is set throws a NullReferenceException.
            Return $"{Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Registration/Booking/{XperiosViewModel.CurrentCustomerModel.CustomerNo}?c={Me.GroupID.ToString}&v=4"
        End Get
    End Property

#End Region

    Public Property FilterOn As Boolean
        Get
            ' FilterOn has no field of its own: it mirrors the children collection's FilterOn, and
            ' reads False while no collection is attached.
            Return Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)
            If Me.PupilActivityViewModelCollection IsNot Nothing Then
                ' The collection's FilterOn property is passed ByRef. VB copies it in and writes
                ' the result back after the call, so the collection's own setter runs. Only on a
                ' change are FilterOn notified and the toolbar refreshed once, and setting the
                ' property with no collection attached does nothing.
                If Me.ChangePropertyValue(Me.PupilActivityViewModelCollection.FilterOn, value) Then
                    Me.RaisePropertyChanged("FilterOn")
                    Call ToolbarCoordinator.RefreshToolbarOnce()
                End If
            End If
        End Set
    End Property

#End Region

#Region "Children"

    ''' <summary>
    ''' The Associated Children Grid
    ''' </summary>
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            ' The value is stored in m_GroupMemberViewModelCollection. FilterOn,
            ' MembersSelectedTabIndex and the tab loads all go through this property, so replacing
            ' the collection redirects all of them to the new one.
            Return m_GroupMemberViewModelCollection
        End Get
        Set(ByVal value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(m_GroupMemberViewModelCollection, value) Then
                Me.RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "Lookups"

#Region "Subjects"

    Public ReadOnly Property GroupSubjectUnallocatedList() As Generic.List(Of LKSubjectViewModel)
        Get
            ' Both lists must be present, or Nothing is returned rather than an empty list. The
            ' result holds each available subject whose ID matches no Subject in the group's
            ' VmList, sorted by SubjectDsc. For available subjects A, B and C, with B already in
            ' the group, the result is A, C. A new list is built on every read, at a cost
            ' proportional to available times allocated.
            If Me.AvailableSubjectLK IsNot Nothing AndAlso Me.GroupSubjectViewModelCollection IsNot Nothing Then
                Return Me.AvailableSubjectLK.Where(Function(c) Not Me.GroupSubjectViewModelCollection.VmList.Any(Function(d) d.Subject = c.ID)).OrderBy(Function(e) e.SubjectDsc).ToList
            End If
            Return Nothing
        End Get
    End Property

#End Region

#End Region

#Region "UI"

#Region "Member Imports"

    ''' <summary>
    ''' The Selected Subject Drop Down
    ''' </summary>
    Public Property SelectedLKSubjectViewModel As LKSubjectViewModel
        Get
            Return m_SelectedLKSubjectViewModel
        End Get
        Set(ByVal value As LKSubjectViewModel)
            ' This holds the subject picked in the drop-down, and a notification is raised only
            ' when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(m_SelectedLKSubjectViewModel, value) Then
                Me.RaisePropertyChanged("SelectedLKSubjectViewModel")
            End If
        End Set
    End Property

#End Region

#Region "Captions"

    Public ReadOnly Property DragMembers_Label As String
        Get
            ' Captions are fetched from the language table on every read, by key with a default.
            ' Unlike the field labels, they have no user-caption override.
            Return XperiosLanguage.GetLanguageString("DragMembers_Label", "Drag members to one of these Items")
        End Get
    End Property

    Public ReadOnly Property DragMembers_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragMembers_ToolTip", "Drag any Members and drop on to one of these Items")
        End Get
    End Property

    Public ReadOnly Property Date_Label As String
        Get
            ' The default Date caption keeps its leading spaces and its trailing " : ", so any
            ' layout that relies on that padding depends on the exact default string.
            Return XperiosLanguage.GetLanguageString("Date_Label", "     Date : ")
        End Get
    End Property

    Public ReadOnly Property Pupil_Header As String
        Get
            ' The key "PupilDetails_Label" differs from the property name, so translations must be
            ' entered under that key.
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property Booker_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Booker", "Booker")
        End Get
    End Property

    Public ReadOnly Property Membership_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Membership_Header", "Membership")
        End Get
    End Property

    Public ReadOnly Property Information_Header As String
        Get
            ' This caption is likewise keyed "Information_Label" rather than by the property's own
            ' name.
            Return XperiosLanguage.GetLanguageString("Information_Label", "Information")
        End Get
    End Property

#End Region

#End Region

#Region "UI Interaction"

    Public Property MembersSelectedTabIndex As Integer
        Get
            Return m_MembersSelectedTabIndex
        End Get
        Set(value As Integer)
            ' Precondition: PupilActivityViewModelCollection must be set before this setter runs,
            ' because the Select dereferences it. Tab 0 selects the current grid, 1 the waiting
            ' grid and 2 the alumni grid, by setting DataGridUID and starting that tab's load. Any
            ' other value skips the Select.
            Select Case value
                Case 0
                    Me.PupilActivityViewModelCollection.DataGridUID = "dgCurrent"
                    ' On tab 0, a selected current item reloads its children. With nothing
                    ' selected, the current list reloads only when VmList already has entries, and
                    ' an empty list triggers no load.
                    If Me.PupilActivityViewModelCollection.CurrentListSelectedItem IsNot Nothing Then
                        Task.Run(Async Sub()
                                     Await Me.PupilActivityViewModelCollection.LoadCurrentChildren()
                                 End Sub)
                    ElseIf Me.PupilActivityViewModelCollection.VmList.Count > 0 Then
                        Task.Run(Async Sub()
                                     Await Me.PupilActivityViewModelCollection.LoadCurrent()
                                 End Sub)
                    End If

                Case 2
                    Me.PupilActivityViewModelCollection.DataGridUID = "dgAlumni"
                    ' Each load is started through Task.Run and is not awaited, so the setter
                    ' finishes and raises its notification before the data arrives.
                    Task.Run(Async Sub()
                                 Await Me.PupilActivityViewModelCollection.LoadAlumni()
                             End Sub)
                Case 1
                    Me.PupilActivityViewModelCollection.DataGridUID = "dgWaiting"
                    Task.Run(Async Sub()
                                 Await Me.PupilActivityViewModelCollection.LoadWaiting()
                             End Sub)
            End Select
            ' This runs for every assigned value, including an unchanged or out-of-range index,
            ' and resets the selected item to the current-list view model.
            Me.PupilActivityViewModelCollection.SelectedDataItem = Me.PupilActivityViewModelCollection.CurrentListViewModel


            ' The loads and the selection reset happen before this change check. Reselecting the
            ' same tab therefore reloads its data, but raises no notification and does not call
            ' DefineSelectedMember.
            If Me.ChangePropertyValue(m_MembersSelectedTabIndex, value) Then
                Me.RaisePropertyChanged("MembersSelectedTabIndex")
                If Me.PupilActivityViewModelCollection IsNot Nothing Then
                    ' DefineSelectedMember runs only after the new index is stored and announced,
                    ' and the toolbar is then refreshed once.
                    Me.DefineSelectedMember()

                    Call ToolbarCoordinator.RefreshToolbarOnce()
                End If
            End If
        End Set
    End Property

#End Region

End Class
