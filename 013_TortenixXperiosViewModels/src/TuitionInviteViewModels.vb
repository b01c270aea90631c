' Exposes read-only display fields taken from two linked objects: a contact reached through
' Debtor_DebtorLK and a pupil reached through PupilID_PupilLK. Most columns come as a set of
' properties that share one key stem. A value getter reads the linked object through a
' null-conditional, a label getter tries a per-field override before the shared language text, and
' a visibility getter lets a user rule win and otherwise falls back to ViewMode and whether the
' value is empty. The visibility getters call their own value getters, so design mode, the linked
' objects and ViewMode together decide what a field shows. Nothing is cached: every read goes back
' to the linked objects and the inherited helpers, so the properties can be read in any order.
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.DataProxy
Imports WebClient = System.Net.WebClient
Imports System.Xml.Serialization
Imports System.IO.Compression


Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "LK Properties"

    '*************************************************************
    ' LK Values
    '*************************************************************

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' In the designer there is no lookup row to read, so a fixed placeholder is returned
            ' and the field has visible text at design time. Every LK value property in this
            ' region starts with the same check.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Debtor_DebtorLK is Nothing when no bill payer is linked. The null-conditional then
            ' gives Nothing instead of throwing, and the visibility rule treats that the same as
            ' an empty string.
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    ''' <summary>
    ''' Each label is resolved in a fixed order: a per-field override first, then the shared
    ''' language text.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            ' The override key carries the "Debtor_" prefix, so a screen can relabel the debtor's
            ' Title without changing any other Title field.
            Dim L_String As String = ""
            ' A True result means UserGetLabelDsc has supplied the text in L_String, and the
            ' language lookup is skipped.
            If UserGetLabelDsc("Debtor_Title", L_String) = False Then
                ' The language key is the bare column name, without the prefix, so one translation
                ' serves every field built on that column.
                L_String = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            ' When the override call reports success, whatever it left in L_String comes back
            ' unchanged. The getter adds no fallback of its own on that path, so an override that
            ' supplies blank text yields a blank label rather than the language text.
            Return L_String
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two layers. An explicit user rule wins outright, and only when none
    ''' is configured does the view mode decide.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            ' The rule is looked up under the same prefixed key as the label override,
            ' Debtor_Title, so one key stem ties together a field's label, its visibility rule and
            ' its value.
            Select Case UserCodeCheckVisibility("Debtor_Title")
                ' Hide wins even when the field holds a value and even outside data entry. Neither
                ' ViewMode nor Debtor_Title is read on this path.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' Show likewise skips the emptiness test, so a rule can force an empty Title onto
                ' a data-entry screen.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No rule is configured for this field, so the result depends on ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read again on each get, so a change of mode changes the result
                    ' at the next read. Nothing here keeps an earlier answer.
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' In data entry an empty value hides the field. VB's = treats Nothing
                            ' as equal to "", so a missing debtor also hides it. For example, if
                            ' Debtor_DebtorLK is Nothing, Debtor_Title is Nothing, and the field
                            ' is hidden in DataEntry but shown in every other mode.
                            Return If(Debtor_Title = "", False, True)
                        Case Else
                            ' Outside data entry the field is shown even when its value is empty.
                            Return True
                    End Select
            End Select
            ' Any result from UserCodeCheckVisibility other than the three handled above falls
            ' through to here and hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each later contact column repeats the Title pattern under its own key stem. The attribute
    ''' gives the table, the column and, for text, a MaxLength, and the design placeholder is the
    ''' column name in parentheses.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            ' The design-mode check comes before any access to Debtor_DebtorLK, so the designer
            ' gets placeholder text whatever state the lookup is in.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Each read goes back to Debtor_DebtorLK, so if that object changes, the next read
            ' returns the new object's FirstName.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim L_String As String = ""
            ' The default text passed after the language key differs from it only by spacing, as
            ' FirstName against First Name. The later labels keep to the same pairing.
            If UserGetLabelDsc("Debtor_FirstName", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return L_String
        End Get
    End Property
    ''' <summary>
    ''' Each _Visible getter works apart from the matching _Label getter. A hidden field's label can
    ''' still be read, and the label getter never consults visibility.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' A value made only of spaces is not equal to "", so a FirstName of
                            ' one space counts as filled and stays visible in data entry. Only
                            ' Nothing or a zero-length string hides it.
                            Return If(Debtor_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' When Debtor_DebtorLK is set but its LastName is Nothing, the result is the same
            ' Nothing as when no debtor is linked. Callers cannot tell the two cases apart from
            ' this value.
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_LastName", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' The rule tests LastName alone. A contact with a FirstName but no
                            ' LastName shows one field and hides the other in data entry.
                            Return If(Debtor_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1 and AddressLine2 both carry MaxLength 50 on the attribute, against 30 for the
    ''' name fields and 10 for Title.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            ' Design mode returns the placeholder even when a debtor is linked. The lookup is
            ' consulted only outside the designer.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' Each address line is judged on its own value, so in data entry an
                            ' empty AddressLine1 is hidden even when AddressLine2 is shown.
                            Return If(Debtor_AddressLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    ''' <summary>
    ''' AddressLine2 has its own override key, so a screen can relabel the second line without
    ''' touching the first.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' For example, a debtor with AddressLine1 filled and AddressLine2
                            ' Nothing shows only the first line in data entry, and shows both
                            ' lines in any other mode.
                            Return If(Debtor_AddressLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town, County and PostCode follow the same pattern. Only their keys, default texts and
    ''' MaxLength values differ.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_Town", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(Debtor_Town = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_County", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            ' The rule key here is Debtor_County. A user rule configured for Town does not carry
            ' over, because each getter asks only about its own key.
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(Debtor_County = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode shares MaxLength 10 with Title, the shortest limit among the debtor text columns.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_PostCode", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(Debtor_PostCode = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email and FinanceEmail are separate columns with separate keys, each with MaxLength 100, the
    ''' longest limit among the debtor text columns.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_Email", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' In data entry, a debtor with only a FinanceEmail has its Email field
                            ' hidden and its FinanceEmail field shown, since each getter tests
                            ' only its own value.
                            Return If(Debtor_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FinanceEmail reads its own lookup member and does not fall back to Email when empty.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(Debtor_FinanceEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 and LandLine1 both allow 20 characters. The override and language keys use each
    ''' column name as it stands, digit included.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(Debtor_Mobile1 = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(Debtor_LandLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text columns, this attribute has no MaxLength, and the value type is Nullable(Of
    ''' Guid), so an absent id can be Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional yields Nothing both when no debtor is linked and when the
            ' debtor's own value is Nothing. The visibility rule below treats the two cases alike.
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", L_String) = False Then
                ' The default text is spaced as Zendevio Contact ID, while the override and
                ' language keys keep the joined name.
                L_String = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' A Nullable(Of Guid) cannot be compared with "", so emptiness is
                            ' tested with Is Nothing. A missing debtor gives Nothing here and
                            ' hides the field in data entry.
                            Return If(Debtor_ZendevioContactID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The property type is a non-nullable Boolean, so the getter must map the Nothing that the
    ''' null-conditional can produce to a concrete value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            ' In the designer this returns False, the same value as an unlinked debtor, so the
            ' designer shows the not-blocked state.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(..., False) turns a missing debtor into False, so this property never returns
            ' Nothing. When no bill payer is linked, it reads as communication not blocked.
            Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return L_String
        End Get
    End Property
    ''' <summary>
    ''' The Hide and Show handling matches the text fields. The only change is in the fallback,
    ''' which has no emptiness test.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            ' A Hide rule is the only way to remove this field from a screen, because the fallback
            ' below never returns False.
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean always has a value, so there is no empty case to hide. With no
                    ' rule configured, the field is shown in every view mode, including data
                    ' entry.
                    Select Case ViewMode
                        ' Case Else is the only branch, so every ViewMode value, DataEntry
                        ' included, ends here.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The label follows the same order as the fields above: the "Debtor_Archive" override first,
    ''' then the language key "Archive".
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("Debtor_Archive", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return L_String
        End Get
    End Property
    ''' <summary>
    ''' This visibility getter reads no value property. Its result depends only on the user rule for
    ''' Debtor_Archive, never on the linked debtor's data.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is the same rule as BlockAllCommunication: the field is shown in every
                    ' mode unless a user rule hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute points at tblPupil, and the value type is a plain Integer, so the lookup
    ''' member is given a default rather than passed through.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            ' The design-time placeholder is 1 rather than 0, so the data-entry visibility rule
            ' below does not hide the field in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing pupil yields 0 through the If default, so this property never returns
            ' Nothing.
            Return If(PupilID_PupilLK?.PupilNo, 0)
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_PupilNo", L_String) = False Then
                ' As with the debtor fields, the language key is the bare column name PupilNo,
                ' while the override key carries the PupilID_ prefix.
                L_String = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            ' The rule key uses the PupilID_ prefix, so pupil and debtor fields with the same
            ' column name can have separate rules, as PupilID_LastName and Debtor_LastName do.
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' Zero stands for "no pupil" here. A pupil whose stored PupilNo is 0
                            ' is hidden in data entry just as if no pupil were linked. For
                            ' example, if PupilID_PupilLK is Nothing, the value is 0 and the field
                            ' is hidden.
                            Return If(PupilID_PupilNo = 0, False, True)
                        ' Outside data entry, a PupilNo of 0 is shown as 0 rather than hidden.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' This value comes from the pupil lookup, PupilID_PupilLK, not the debtor lookup, even
            ' though it shares the column name with Debtor_LastName.
            Return PupilID_PupilLK?.LastName
        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_LastName", L_String) = False Then
                ' This uses the same language key as Debtor_LastName, so both fields show the same
                ' translated text. They can still be relabelled separately through their prefixed
                ' override keys.
                L_String = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            ' Visibility here tests the pupil's LastName, so a debtor's LastName does not keep
            ' this field visible when no pupil is linked.
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(PupilID_LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DietaryNeeds, MedicalNotes and MedicalInformationXML all carry MaxLength 10000, far above
    ''' any debtor column.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            ' The value is passed through unchanged at any length. The MaxLength on the attribute
            ' is not applied by this getter.
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_DietaryNeeds", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' A DietaryNeeds value of Nothing and one of zero length both hide the
                            ' field in data entry. Any other text, whatever its length, shows it.
                            Return If(PupilID_DietaryNeeds = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            ' MedicalNotes is returned raw. Only MedicalInformationXML gets a _Formatted getter in
            ' this class.
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(PupilID_MedicalNotes = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The raw XML is exposed here, and the _Formatted getter below builds display text from it.
    ''' Both share the PupilID_MedicalInformationXML key stem.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property
    ''' <summary>
    ''' This getter has the label getter's shape but asks UserGetFormattedValue instead of
    ''' UserGetLabelDsc. User code can therefore replace the display text of the XML while the raw
    ''' value stays as read.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim L_String As String = ""
            ' A True result from UserGetFormattedValue means its text is used unchanged and
            ' CoreFunctions.FormatXMLContent is not called.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", L_String) = False Then
                ' When no pupil is linked, this passes Nothing to FormatXMLContent.
                L_String = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            ' Each read formats the XML again and keeps no result, so a changed PupilID_PupilLK
            ' shows up at the next read.
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            ' Visibility tests the raw XML, not
                            ' PupilID_MedicalInformationXML_Formatted. A formatted result that
                            ' comes out empty therefore does not hide the field while the raw
                            ' value has content.
                            Return If(PupilID_MedicalInformationXML = "", False, True)
                        ' Outside data entry the field shows even when the raw XML is empty.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UPID is a text column with MaxLength 50. Its override, language key and default text all use
    ''' the name UPID as it stands.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Return PupilID_PupilLK?.UPID
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_UPID", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return L_String
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModelMode.DataEntry
                            Return If(PupilID_UPID = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SEND is a Boolean column. Its value gets its default the same way as
    ''' Debtor_BlockAllCommunication, and its keys use the name as it stands.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            ' The designer sees False, the same value shown when no pupil is linked.
            If Bootstrapper.IsDesignMode Then Return False
            ' This uses the same defaulting as Debtor_BlockAllCommunication. When no pupil is
            ' linked, it reads False, not Nothing.
            Return If(PupilID_PupilLK?.SEND, False)
        End Get
    End Property
    ''' <summary>
    ''' The language key and the default text are the same string, SEND, so the label differs from
    ''' it only when the override or GetLanguageString supplies other text.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim L_String As String = ""
            If UserGetLabelDsc("PupilID_SEND", L_String) = False Then
                L_String = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return L_String
        End Get
    End Property

#End Region


End Class
