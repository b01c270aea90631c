' Exposes the fields of two linked contacts as read-only properties on the contact association
' view model, so a view can bind one group of members per field. Values are read from
' ChildContactID_ContactLK or ContactID_ContactLK through null-conditional access. Most getters
' therefore yield Nothing, False or 0 when no contact is linked, and Bootstrapper.IsDesignMode
' swaps in sample values for the designer. Labels go first to UserGetLabelDsc and then to
' XperiosLanguage. Visibility goes first to UserCodeCheckVisibility and then to ViewMode, so user
' code can override either per property key. No property stores state of its own; each getter
' recomputes from the linked contact, the view mode and the user hooks on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataModels.Models

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Child Contact Section"


    ''' <summary>
    ''' Each contact field is exposed as a set of members that share one key of the form
    ''' "&lt;Section&gt;_&lt;Field&gt;": the value itself, an optional _Formatted text, a _Label and
    ''' a _Visible flag. Values in this section are read through ChildContactID_ContactLK, so the
    ''' properties can be read before a child contact is linked.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ChildContactID_AnonymisedDate As Date?
        Get
            ' In design mode no contact is loaded, so a fixed sample value is returned to give the
            ' designer something to render. The sample is non-null, so the edit-mode visibility
            ' rule below shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                ' This is only reached in design mode, and the text becomes a Date through Visual
                ' Basic's implicit conversion.
                Return "01-Jan-2000"
            Else
                ' The null-conditional access yields Nothing when no child contact is linked, and
                ' the nullable return type passes that on unchanged.
                Return Me.ChildContactID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the anonymised date. It is an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property ChildContactID_AnonymisedDate_Formatted As String
        Get
            ' strOut starts as "" and goes to UserGetFormattedValue as its output argument. The
            ' built-in format below only overwrites it when the hook returns False and a date is
            ' set.
            Dim strOut As String = ""

            ' A user-supplied formatter gets the first chance. The built-in format below runs only
            ' when that call returns False.
            If Not UserGetFormattedValue("ChildContactID_AnonymisedDate", strOut) Then
                ' Without a date the result stays "", so the field renders blank instead of
                ' showing a default date.
                If (Me.ChildContactID_AnonymisedDate.HasValue = True) Then
                    ' The UI culture is used, so the month abbreviation follows the user's display
                    ' language. For 1 January 2000 under an English UI culture this gives
                    ' "01-Jan-00", with a two-digit year.
                    strOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ChildContactID_AnonymisedDate)
                End If
            End If

            ' Outside design mode with no child contact linked, the date is Nothing, so unless the
            ' hook supplies text this returns "".
            Return strOut
        End Get
    End Property

    ''' <summary>
    ''' Label lookup order: first a user override keyed by the full property name, then the language
    ''' table keyed by the bare field name, and finally the English text passed as the fallback.
    ''' </summary>
    Public ReadOnly Property ChildContactID_AnonymisedDate_Label As String
        Get
            ' strOut is the output argument for the label override. A True result from
            ' UserGetLabelDsc keeps whatever it holds and skips the language lookup.
            Dim strOut As String = ""

            ' The override key includes the "ChildContactID_" prefix, so each section can be
            ' relabelled separately while both share the language key "AnonymisedDate".
            If Not Me.UserGetLabelDsc("ChildContactID_AnonymisedDate", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If


            ' The label depends on neither the linked contact nor the view mode, so it reads the
            ' same before and after a child contact is linked.
            Return strOut
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from user code always wins. Only Notspecified falls back to the
    ''' view-mode rule.
    ''' </summary>
    Public ReadOnly Property ChildContactID_AnonymisedDate_Visible As Boolean
        Get
            ' A result other than the three listed cases falls through without a Return, and the
            ' getter then yields False.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_AnonymisedDate")
                ' Hide is tested before any view-mode rule, so user code can hide a field that has
                ' a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Only Notspecified consults ViewMode. The edit-mode branch then depends on the
                ' current date, so the result flips when a child contact with or without a date is
                ' linked.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Not binds more loosely than =, so this reads Not (HasValue = False)
                            ' and equals HasValue. In edit mode the date is shown only when one is
                            ' set.
                            Return Not ChildContactID_AnonymisedDate.HasValue = False
                        ' Every view mode other than Edit shows the field, so a date that is
                        ' Nothing still gets a row there.
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The archive flags below each read one boolean from the child contact and return False in
    ''' design mode.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ChildContactID_UserArchive As Boolean
        Get
            ' The design-mode sample is False, and the boolean visibility rule shows the field
            ' regardless of its value, unlike the date, string and number fields.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The ?. makes the read a Boolean?, and If(..., False) turns the unlinked case
                ' into False. For example, with no child contact the read gives Nothing and the
                ' property returns False, the same as a linked contact whose flag is False.
                Return If(Me.ChildContactID_ContactLK?.UserArchive, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the date has a _Formatted member in this file. The booleans expose just value, label
    ''' and visibility.
    ''' </summary>
    Public ReadOnly Property ChildContactID_UserArchive_Label As String
        Get
            Dim strOut As String = ""

            ' The override key is a string literal rather than being derived from the property, so
            ' it has to be kept in step by hand with the _Visible key and the property name.
            If Not Me.UserGetLabelDsc("ChildContactID_UserArchive", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If


            Return strOut
        End Get
    End Property

    ''' <summary>
    ''' A boolean has no empty state, so in edit mode the flag is always shown unless user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ChildContactID_UserArchive_Visible As Boolean
        Get
            ' User code is asked with the same key that the label override uses, so one key
            ' addresses both the label and the visibility of this flag.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Edit and every other mode both return True here, so without a decision from user
                ' code this flag is shown in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ChildContactID_DebtorArchive As Boolean
        Get
            ' This follows the same design-mode rule as UserArchive: False is returned, and the
            ' field still shows because boolean visibility never looks at the value.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A linked contact whose DebtorArchive is False and no linked contact at all both
                ' give False here.
                Return If(Me.ChildContactID_ContactLK?.DebtorArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_DebtorArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_DebtorArchive", strOut) Then
                ' For example, with no override the language table is asked for "DebtorArchive",
                ' and "Debtor Archive" is the default text passed with it.
                strOut = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ChildContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no user decision both branches return True, so the debtor flag stays
                ' visible in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ChildContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' SchoolArchive is read from the same ChildContactID_ContactLK as the other flags,
                ' so all the flags change together when a different child contact is linked.
                Return If(Me.ChildContactID_ContactLK?.SchoolArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_SchoolArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_SchoolArchive", strOut) Then
                ' The language key omits the section prefix, so this lookup is shared by any
                ' section that exposes a SchoolArchive field.
                strOut = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_SchoolArchive_Visible As Boolean
        Get
            ' Show and Notspecified both end in True, so only an explicit Hide from user code
            ' removes this flag from view.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ChildContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' For example, a linked contact with CentreArchive True yields True. If
                ' ChildContactID_ContactLK is Nothing, the ?. gives Nothing, which If maps to
                ' False.
                Return If(Me.ChildContactID_ContactLK?.CentreArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CentreArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_CentreArchive", strOut) Then
                ' If UserGetLabelDsc returns True for "ChildContactID_CentreArchive", this lookup
                ' is skipped entirely.
                strOut = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CentreArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ChildContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' The nested Select on ViewMode has identical branches for this flag, so the view
                ' mode never changes the result here.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ChildContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' TeacherArchive follows the archive pattern: False in design mode, and otherwise
                ' the contact's flag with False when no contact is linked.
                Return If(Me.ChildContactID_ContactLK?.TeacherArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_TeacherArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_TeacherArchive", strOut) Then
                ' The label comes from the override when one exists, and otherwise from the
                ' "TeacherArchive" language entry with "Teacher Archive" as its default text.
                strOut = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_TeacherArchive_Visible As Boolean
        Get
            ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified falls past the
            ' Select, and the getter returns False.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ChildContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The If operator evaluates the null-conditional read once, so the contact's
                ' BookerArchive is read only a single time per call.
                Return If(Me.ChildContactID_ContactLK?.BookerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_BookerArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_BookerArchive", strOut) Then
                ' The override key "ChildContactID_BookerArchive" and the language key
                ' "BookerArchive" differ only by the section prefix.
                strOut = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_BookerArchive_Visible As Boolean
        Get
            ' Only Hide from user code gives False, because every other listed case returns True
            ' for this boolean.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ChildContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' PupilArchive is read through the child contact link, so its value stays False
                ' until a child contact is linked outside design mode.
                Return If(Me.ChildContactID_ContactLK?.PupilArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_PupilArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_PupilArchive", strOut) Then
                ' With no override, "PupilArchive" is looked up, with "Pupil Archive" as the
                ' default text.
                strOut = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_PupilArchive_Visible As Boolean
        Get
            ' The key passed to user code matches the property name, which lets a single user rule
            ' target this field.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ChildContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' RepairerArchive uses the same null-to-False mapping as the other archive flags,
                ' so bindings never receive Nothing from it.
                Return If(Me.ChildContactID_ContactLK?.RepairerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_RepairerArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_RepairerArchive", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_RepairerArchive_Visible As Boolean
        Get
            ' Edit mode does not hide this flag when it is False, because a boolean has no unset
            ' state to test.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ChildContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' For example, an unlinked child contact gives False, and a linked one returns its
                ' own CustomerArchive value unchanged.
                Return If(Me.ChildContactID_ContactLK?.CustomerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CustomerArchive_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_CustomerArchive", strOut) Then
                ' The label lookup does not depend on whether a contact is linked, so the label
                ' renders even while the value is still False by default.
                strOut = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CustomerArchive_Visible As Boolean
        Get
            ' This is the last archive flag in the child section, and it uses the same three-way
            ' visibility rule as the rest.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-mode placeholder is non-empty, so the edit-mode check below shows the field in
    ''' the designer.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ChildContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' This is Nothing when no child contact is linked.
                Return Me.ChildContactID_ContactLK?.AccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_AccountNo_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_AccountNo", strOut) Then
                ' With no override, the language key "AccountNo" is used, with "Account No" as the
                ' default text.
                strOut = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_AccountNo_Visible As Boolean
        Get
            ' This string key is shared with the label override, so user code keyed on
            ' "ChildContactID_AccountNo" can act on both.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the date, Not applies to the whole comparison, so the edit-mode
                    ' result is True exactly when the account number is neither Nothing nor "".
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' The string = operator treats Nothing as "", so in edit mode a
                            ' missing account number and an empty one are both hidden.
                            Return Not ChildContactID_AccountNo = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ChildContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-zero sample keeps the field visible in the designer under the edit-mode
                ' rule.
                Return 1
            Else
                ' For example, with no child contact the ?. gives Nothing and If returns 0, which
                ' the edit-mode rule below treats as unset. A stored CustomerNo of 0 behaves the
                ' same way.
                Return If(Me.ChildContactID_ContactLK?.CustomerNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CustomerNo_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_CustomerNo", strOut) Then
                ' With no override, the language key "CustomerNo" is used, with "Customer No" as
                ' the default text.
                strOut = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CustomerNo_Visible As Boolean
        Get
            ' Hide or Show from user code settles the result before the zero test below is
            ' reached.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In edit mode a customer number of 0 counts as unset and hides the
                            ' field.
                            Return Not ChildContactID_CustomerNo = 0
                        ' Outside edit mode a customer number of 0 is still shown.
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The three area properties are Guid? and follow the date rule: in edit mode they are hidden
    ''' when they have no value.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ChildContactID_SchoolArea As Guid?
        Get
            ' Guid.Parse produces a non-null sample, so HasValue is True and the area row shows in
            ' the designer under the edit-mode rule.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Guid? passes Nothing straight through when no child contact is linked. No
                ' default is substituted, unlike the If(..., False) used for the booleans.
                Return Me.ChildContactID_ContactLK?.SchoolArea
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_SchoolArea_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_SchoolArea", strOut) Then
                ' The label key "SchoolArea" carries no section prefix, while the override key
                ' does.
                strOut = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_SchoolArea_Visible As Boolean
        Get
            ' An explicit decision from user code bypasses the HasValue test, so a Show keeps an
            ' empty area row visible even in edit mode.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' By the same operator precedence as the date, this equals
                            ' ChildContactID_SchoolArea.HasValue.
                            Return Not ChildContactID_SchoolArea.HasValue = False
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ChildContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' CentreArea is read the same way as SchoolArea, so Nothing when unlinked reaches
                ' the HasValue test below.
                Return Me.ChildContactID_ContactLK?.CentreArea
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CentreArea_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_CentreArea", strOut) Then
                ' With no override, the language key "CentreArea" is used, with "Centre Area" as
                ' the default text.
                strOut = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_CentreArea_Visible As Boolean
        Get
            ' Like the other Guid? fields, the result in edit mode depends on whether the linked
            ' contact has a CentreArea.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' This equals ChildContactID_CentreArea.HasValue.
                            Return Not ChildContactID_CentreArea.HasValue = False
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ChildContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' TeacherArea is also read from ChildContactID_ContactLK, so all three area rows
                ' hide together in edit mode while no child contact is linked.
                Return Me.ChildContactID_ContactLK?.TeacherArea
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_TeacherArea_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_TeacherArea", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_TeacherArea_Visible As Boolean
        Get
            ' Hide and Show from user code apply before the HasValue test, the same as for the
            ' other area fields.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' This equals ChildContactID_TeacherArea.HasValue.
                            Return Not ChildContactID_TeacherArea.HasValue = False
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                ' This is Nothing when no child contact is linked, which the visibility rule
                ' treats the same as "".
                Return Me.ChildContactID_ContactLK?.SchoolName
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_SchoolName_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ChildContactID_SchoolName", strOut) Then
                ' With no override, the language key "SchoolName" is used, with "School Name" as
                ' the default text.
                strOut = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ChildContactID_SchoolName_Visible As Boolean
        Get
            ' This is the last field in the child section. Its key follows the "ChildContactID_"
            ' prefix rule that the section's label and visibility calls share.
            Select Case Me.UserCodeCheckVisibility("ChildContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' As with the account number, both Nothing and "" hide the school name
                            ' in edit mode.
                            Return Not ChildContactID_SchoolName = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
#End Region

#Region "Contact Section"


    ''' <summary>
    ''' This section repeats the pattern for the other side of the association, read through
    ''' ContactID_ContactLK instead of the child contact. Label override keys carry the "ContactID_"
    ''' prefix.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName As String
        Get
            ' The placeholder is non-empty, so the edit-mode string test below shows the contact
            ' name in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' This is Nothing when no contact is linked.
                Return Me.ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim strOut As String = ""

            ' The override key uses the "ContactID_" prefix, so it can be relabelled apart from
            ' any ChildContactID_ field of the same name.
            If Not Me.UserGetLabelDsc("ContactID_ContactName", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            ' This visibility check reads ContactID_ContactName, so it follows the contact linked
            ' through ContactID_ContactLK and not the child contact.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Both Nothing and "" hide the contact name in edit mode, because
                            ' string = treats them alike.
                            Return Not ContactID_ContactName = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual As Boolean
        Get
            ' The design-mode sample is False, and this boolean is still shown because its
            ' edit-mode branch returns True regardless of the value.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.ContactID_ContactLK?.Individual
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ContactID_Individual", strOut) Then
                ' Here the language key and the default text are the same word, so a missing
                ' language entry still gives "Individual".
                strOut = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            ' User code is consulted under "ContactID_Individual", separately from any
            ' child-contact key.
            Select Case Me.UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Like the archive flags, this boolean is always shown in edit mode
                            ' unless user code hides it.
                            Return True
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' When no contact is linked this is Nothing, which the edit-mode rule below hides
                ' in the same way as "".
                Return Me.ContactID_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ContactID_Title", strOut) Then
                ' With no override, the language key "Title" is used, with "Title" as the default
                ' text.
                strOut = XperiosLanguage.GetLanguageString("Title", "Title")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            ' Hide and Show from user code take effect before the emptiness test on the title.
            Select Case Me.UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' A title that is missing or empty is hidden in edit mode. In other
                            ' view modes it is shown even when blank.
                            Return Not ContactID_Title = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' The first name is read straight from ContactID_ContactLK with no trimming, so a
                ' value made only of spaces is not "" and stays visible in edit mode.
                Return Me.ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ContactID_FirstName", strOut) Then
                ' With no override, the language key "FirstName" is used, with "First Name" as the
                ' default text.
                strOut = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            ' The same key, "ContactID_FirstName", addresses both the label override and this
            ' visibility hook.
            Select Case Me.UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Both Nothing and "" hide the first name in edit mode.
                            Return Not ContactID_FirstName = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                ' The middle name is Nothing when no contact is linked, and the edit-mode rule
                ' hides it in that case.
                Return Me.ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ContactID_MiddleName", strOut) Then
                ' With no override, the language key "MiddleName" is used, with "Middle Name" as
                ' the default text.
                strOut = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            ' Only Notspecified reaches the view-mode rule, so user code can force an empty middle
            ' name to show.
            Select Case Me.UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' An unset middle name is hidden in edit mode. In other modes the row
                            ' stays visible even when blank.
                            Return Not ContactID_MiddleName = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' The last name is read like the other name fields, so Nothing when unlinked and
                ' "" when blank both count as unset in edit mode.
                Return Me.ContactID_ContactLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim strOut As String = ""

            If Not Me.UserGetLabelDsc("ContactID_LastName", strOut) Then
                ' With no override, the language key "LastName" is used, with "Last Name" as the
                ' default text.
                strOut = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If


            Return strOut
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            ' This is the last field in the contact section, and it uses the same Hide, Show and
            ' Notspecified handling as every string field here.
            Select Case Me.UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a linked contact with last name "Smith" is shown in edit mode,
                    ' while no contact or a blank last name hides the row.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Both Nothing and "" hide the last name in edit mode.
                            Return Not ContactID_LastName = ""
                        Case Else
                            Return True 'Default value
                    End Select
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
