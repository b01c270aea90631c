' Exposes, for each field of a linked school record and a linked service type, a read-only value,
' a display label and a visibility flag that a view can bind to. Values are read through the
' SchoolID_SchoolLK and ServiceType_ServiceTypeLK lookups with null-conditional access, so a
' missing lookup yields Nothing rather than an exception. In design mode the value getters return
' placeholder values instead of reading the lookups. Labels first ask UserGetLabelDsc for an
' override keyed by the prefixed property name, then fall back to XperiosLanguage with the bare
' field key and an English text. Visibility first asks UserCodeCheckVisibility, and only on
' Notspecified does ViewMode decide; in Read mode most fields hide when their own value is empty,
' so each such _Visible getter calls the matching value getter.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' Only the user-code check decides this flag: Hide gives False, while Show and Notspecified
    ''' both give True. There is no ViewMode or empty-value test, so the field is visible by default
    ''' whatever the record holds.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            ' The string key is the property name without its _Visible suffix; renaming the
            ' property without changing this literal leaves the rule keyed to the old name.
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Reached only for a CheckVisibilityEnum value other than the three named above,
                ' and such a value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Applies the same rule as the Alternative1 flag under its own key, so each alternative can be
    ''' hidden separately; Notspecified again means visible.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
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
    ''' The override is looked up under the prefixed key "SchoolID_Archive", while the language
    ''' fallback uses the bare key "Archive" with "Archive" as its second argument, so both literals
    ''' need updating together on a rename.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Label As String
        Get
            ' Starts empty so that, when the override call reports False, the fallback assignment
            ' below replaces whatever is here.
            Dim sResult As String = ""
            ' Only an explicit False triggers the fallback; on True, sResult is returned as
            ' UserGetLabelDsc left it.
            If UserGetLabelDsc("SchoolID_Archive", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Unlike the value-backed fields further down, Notspecified yields True in every ViewMode, so
    ''' this field shows unless user code answers Hide.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All four branches return True, so ViewMode has no effect on this field;
                    ' giving one mode a different result means editing only that branch.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records table "tblContact", column "AddressLine1" and MaxLength 50; the
    ''' property itself is read-only and enforces no length.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine1 As String
        Get
            ' In design mode a placeholder is returned before the lookup is touched, so a designer
            ' sees text and the Read-mode visibility check finds a non-empty value.
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
            ' The ?. operator yields Nothing when SchoolID_SchoolLK is Nothing, so a record
            ' without a linked school raises no exception here.
            Return Me.SchoolID_SchoolLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine1_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine1", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Precedence rule: the user-code answer wins outright for Hide and Show, and ViewMode and the
    ''' field's own value are consulted only for Notspecified.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode picks between the empty-value rule for Read and unconditional
                    ' display for Add, Edit and any other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' Visual Basic's string = treats Nothing as equal to "", so both a
                            ' missing school lookup and an empty address hide the field. Example:
                            ' SchoolID_SchoolLK is Nothing, the getter returns Nothing, Nothing =
                            ' "" is True, and the result is False. A value of "   " does not equal
                            ' "", so a whitespace-only address is shown.
                            If Me.SchoolID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In Add and Edit the field is shown even when empty, so emptiness hides
                        ' fields only in Read mode.
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        ' Any ViewMode value not named above also shows the field.
                        Case Else
                            Return True
                    End Select
                ' An unrecognised CheckVisibilityEnum value hides the field, the same outcome as
                ' Hide.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives the same table and 50-character MaxLength as AddressLine1, and the value
    ''' comes from the same SchoolID_SchoolLK object, so both lines reflect that lookup at the
    ''' moment of reading.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            ' Each read goes back to the lookup and nothing is cached, so the value and its
            ' Read-mode visibility follow the lookup object's current state.
            Return Me.SchoolID_SchoolLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine2_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine2", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' Each field tests only its own value, so a school with AddressLine1
                            ' set but AddressLine2 empty shows only the first line in Read mode.
                            If Me.SchoolID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute arguments are table "tblContact", column "Town" and MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property SchoolID_Town As String
        Get
            ' The placeholder "(Town Value)" is non-empty, so in design mode Town_Visible returns
            ' True in Read mode even with no data loaded.
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            Return Me.SchoolID_SchoolLK?.Town
        End Get
    End Property
    Public ReadOnly Property SchoolID_Town_Label As String
        Get
            Dim sResult As String = ""
            ' The override key "SchoolID_Town" and the language key "Town" differ only by the
            ' prefix, and the second argument is also "Town".
            If UserGetLabelDsc("SchoolID_Town", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' Town is hidden in Read mode when it is Nothing or "", so a missing
                            ' lookup and an empty column look the same here.
                            If Me.SchoolID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names table "tblContact", column "County" and MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property SchoolID_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            ' When the lookup is absent this returns Nothing, not "", so a caller that calls
            ' String methods directly on it must allow for Nothing.
            Return Me.SchoolID_SchoolLK?.County
        End Get
    End Property
    Public ReadOnly Property SchoolID_County_Label As String
        Get
            Dim sResult As String = ""
            ' The override key is "SchoolID_County"; the fallback key is "County" with "County" as
            ' the second argument.
            If UserGetLabelDsc("SchoolID_County", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' This test calls the SchoolID_County getter, which checks
                            ' IsDesignMode and reads the lookup again, so each visibility query
                            ' repeats that work.
                            If Me.SchoolID_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength is 10 here, the shortest limit among the tblContact fields in this class.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property SchoolID_PostCode As String
        Get
            ' The design-mode placeholder is longer than the 10-character MaxLength; the getter
            ' does no length check, so this has no effect here.
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            Return Me.SchoolID_SchoolLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property SchoolID_PostCode_Label As String
        Get
            Dim sResult As String = ""
            ' The override key is "SchoolID_PostCode"; the fallback key is "PostCode" with "Post
            ' Code" as the second argument.
            If UserGetLabelDsc("SchoolID_PostCode", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' An empty or missing post code hides the field in Read mode, and any
                            ' non-empty string, however short, shows it.
                            If Me.SchoolID_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives MaxLength 100 for "Email" in "tblContact", double the limit of the
    ''' address lines.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SchoolID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            Return Me.SchoolID_SchoolLK?.Email
        End Get
    End Property
    Public ReadOnly Property SchoolID_Email_Label As String
        Get
            Dim sResult As String = ""
            ' The override key is "SchoolID_Email"; the fallback key is "Email" with "Email" as
            ' the second argument.
            If UserGetLabelDsc("SchoolID_Email", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' An Email holding only spaces passes this test and is shown in Read
                            ' mode, because only exact equality with "" or Nothing hides the
                            ' field.
                            If Me.SchoolID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives MaxLength 20 for "LandLine1" in "tblContact".
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SchoolID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            Return Me.SchoolID_SchoolLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property SchoolID_LandLine1_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_LandLine1", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' This is the same Read-mode rule as the other contact fields and
                            ' depends on SchoolID_LandLine1 alone.
                            If Me.SchoolID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute gives MaxLength 256, the largest limit in this class.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SchoolID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
            ' The string is returned as the lookup holds it, and this getter does no parsing or
            ' format check.
            Return Me.SchoolID_SchoolLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property SchoolID_WebSiteURL_Label As String
        Get
            Dim sResult As String = ""
            ' The override key is "SchoolID_WebSiteURL"; the fallback key is "WebSiteURL" with
            ' "Web Site URL" as the second argument.
            If UserGetLabelDsc("SchoolID_WebSiteURL", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The field is hidden in Read mode when the URL is Nothing or "", and
                            ' shown otherwise.
                            If Me.SchoolID_WebSiteURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names table "tblSchoolType" rather than "tblContact", yet the value is still
    ''' read from SchoolID_SchoolLK, which carries the school type description alongside the contact
    ''' columns.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_SchoolTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolTypeDsc Value)"
            Return Me.SchoolID_SchoolLK?.SchoolTypeDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_SchoolTypeDsc", sResult) = False Then
                ' The second argument "School Type" drops the "Dsc" suffix that the key keeps.
                sResult = XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' An empty school type hides the field in Read mode, using the same
                            ' Nothing-equals-"" comparison as the contact fields.
                            If Me.SchoolID_SchoolTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute passes an empty table name with column "SchoolCategoryDsc" and MaxLength 30.
    ''' </summary>
    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolCategoryDsc Value)"
            ' This reads from the same SchoolID_SchoolLK object as the contact fields, so it is
            ' Nothing whenever that lookup is missing.
            Return Me.SchoolID_SchoolLK?.SchoolCategoryDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategoryDsc", sResult) = False Then
                ' The override key is "SchoolID_SchoolCategoryDsc"; the fallback key is
                ' "SchoolCategoryDsc" with "School Category" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The field is hidden in Read mode when the category description is
                            ' Nothing or "".
                            If Me.SchoolID_SchoolCategoryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' As for SchoolCategoryDsc, the attribute passes an empty table name, here with MaxLength 30.
    ''' </summary>
    <VSEditor("", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_FundingDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FundingDsc Value)"
            Return Me.SchoolID_SchoolLK?.FundingDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_FundingDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_FundingDsc", sResult) = False Then
                ' The override key is "SchoolID_FundingDsc"; the fallback key is "FundingDsc" with
                ' "Funding" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_FundingDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_FundingDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The field is hidden in Read mode when the funding description is
                            ' Nothing or "".
                            If Me.SchoolID_FundingDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute passes an empty table name with column "WardDsc" and MaxLength 100.
    ''' </summary>
    <VSEditor("", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property SchoolID_WardDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WardDsc Value)"
            Return Me.SchoolID_SchoolLK?.WardDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_WardDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_WardDsc", sResult) = False Then
                ' The override key is "SchoolID_WardDsc"; the fallback key is "WardDsc" with
                ' "Ward" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_WardDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WardDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The field is hidden in Read mode when the ward description is
                            ' Nothing or "".
                            If Me.SchoolID_WardDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute passes an empty table name with column "LocalAuthorityDsc" and MaxLength 50.
    ''' </summary>
    <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LocalAuthorityDsc Value)"
            Return Me.SchoolID_SchoolLK?.LocalAuthorityDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthorityDsc", sResult) = False Then
                ' The override key is "SchoolID_LocalAuthorityDsc"; the fallback key is
                ' "LocalAuthorityDsc" with "Local Authority" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The field is hidden in Read mode when the local authority
                            ' description is Nothing or "".
                            If Me.SchoolID_LocalAuthorityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No MaxLength is passed because the value is a Guid?, not a string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property SchoolID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed, non-Nothing Guid, so the Read-mode check below treats
            ' the field as present; Guid.Parse runs again on every design-time read.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When SchoolID_SchoolLK is Nothing, the ?. result is a Guid? with no value, which the
            ' visibility check below detects.
            Return Me.SchoolID_SchoolLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("SchoolID_ZendevioContactID", sResult) = False Then
                ' The override key is "SchoolID_ZendevioContactID"; the fallback key is
                ' "ZendevioContactID" with "Zendevio Contact ID" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' This test uses Is Nothing rather than = "" because the value is a
                            ' Guid?. It hides the field in Read mode only when no Guid is present,
                            ' and any Guid value counts as present.
                            If Me.SchoolID_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' From here on, values come from ServiceType_ServiceTypeLK, a second lookup, so a missing
    ''' service type hides these fields in Read mode independently of the school fields.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"
            ' When ServiceType_ServiceTypeLK is Nothing, ?. returns Nothing, which the Read-mode
            ' check treats as empty.
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", sResult) = False Then
                ' The override key is "ServiceType_ServiceTypeDsc"; the fallback key is
                ' "ServiceTypeDsc" with "Service Type" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The field is hidden in Read mode when the service type description
                            ' is Nothing or "".
                            If Me.ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names table "tblServiceType", column "ServiceTypeTitle" and MaxLength 100,
    ''' read through the same service type lookup as ServiceTypeDsc.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeTitle Value)"
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeTitle", sResult) = False Then
                ' The override key is "ServiceType_ServiceTypeTitle"; the fallback key is
                ' "ServiceTypeTitle" with "Service Type Title" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The title is hidden in Read mode when empty, even if ServiceTypeDsc
                            ' from the same lookup is filled.
                            If Me.ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute names table "tblServiceType", column "ServiceTypeSubTitle" and MaxLength 100.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeSubTitle Value)"
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", sResult) = False Then
                ' The override key is "ServiceType_ServiceTypeSubTitle"; the fallback key is
                ' "ServiceTypeSubTitle" with "Service Type Sub Title" as the second argument.
                sResult = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelModificationModeEnum.Read
                            ' The sub title is hidden in Read mode when Nothing or "", tested
                            ' independently of the title.
                            If Me.ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ModelModificationModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ModelModificationModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Byte property with no MaxLength, and unlike the string fields it can never return
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            ' Design mode returns the number 1 rather than placeholder text, because the property
            ' type is Byte.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' If(x, CByte(0)) coalesces the nullable result: when ServiceType_ServiceTypeLK is
            ' Nothing, the ?. yields Nothing and 0 is returned, so a missing lookup reads the same
            ' as a stored category of 0. Example: with the lookup present and category 3 the
            ' result is 3; with the lookup absent the result is 0.
            Return If(Me.ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property
End Class
