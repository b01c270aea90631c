' Exposes fields of the pupil linked to a group member as read-only, display-ready properties for
' data binding, most in sets of value, label and visibility. Each value getter returns a fixed
' literal in design mode and otherwise reads the matching member of the LKPupilViewModel from
' PupilID_PupilLK, yielding Nothing or False when that lookup is absent. Label getters first offer
' the field key to UserGetLabelDsc and fall back to XperiosLanguage only when that hook declines.
' Visibility getters ask UserCodeCheckVisibility first, and without an explicit answer show every
' field in DataGrid mode but hide empty values elsewhere. Date fields also get a _Formatted string
' built the same hook-then-default way.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region "dbField: PupilID_ContactShareInfoQuestionDate"

    ''' <summary>
    ''' Builds the display text for this date; it yields an empty string, not Nothing, when neither
    ''' the hook nor the value supplies text, so bindings never receive a null.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim sHTML As String = ""
            ' UserGetFormattedValue gets the field key and sHTML; when it returns True the default
            ' formatting below is skipped and whatever sHTML then holds is returned as is.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", sHTML) = False Then
                If PupilID_ContactShareInfoQuestionDate.HasValue = True Then
                    ' The pattern gives a two-digit day, the month abbreviation and a two-digit
                    ' year, and the month name follows the current UI culture rather than the
                    ' formatting culture, so the same date reads differently per user language.
                    sHTML = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            ' An empty string here means either the hook supplied it or the date has no value.
            Return sHTML
        End Get
    End Property

    ''' <summary>
    ''' Label text follows a two-step lookup: a per-field override from UserGetLabelDsc, else the
    ''' language string for the bare column key without the PupilID_ prefix.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim Label_Dsc As String = ""
            ' The override hook is keyed by the full property name while the language table is
            ' keyed by the column name, so renaming a property changes which override applies but
            ' not the default text.
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in order: an explicit Hide or Show from the hook wins; otherwise a
    ''' DataGrid always shows the field, and other view modes show it only when the date has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            ' The hook is consulted on every get, so its result can change between reads and is
            ' not cached here.
            Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    ' In a grid the column is kept for every row, so visibility there does not
                    ' depend on this row's value.
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Outside the grid, a date with no value hides the field entirely
                            ' instead of showing an empty label and value.
                            If PupilID_ContactShareInfoQuestionDate.HasValue = False Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_Contact1ShareInfoAllowed"

    ''' <summary>
    ''' The VSEditor attribute tags this property with the table and column names it is taken from;
    ''' the value itself comes only through the pupil lookup below.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False, so design mode shows this
            ' flag unset.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' A missing pupil lookup also gives False, so callers cannot tell an absent pupil from
            ' a flag that is genuinely off.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return False
            Return LK.Contact1ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' Label follows the same override-then-language-string order, keyed by the property name and
    ''' then the column name.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' For a Boolean there is no empty state, so without an explicit Hide from the hook this field
    ''' is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_Contact2ShareInfoAllowed"

    ''' <summary>
    ''' Same table and column tagging as the contact 1 flag, pointing at the second contact's share
    ''' setting.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            ' Nothing converts to False for a Boolean return.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Re-reads PupilID_PupilLK on each get; the value is never cached in this class, so it
            ' reflects the lookup's current state.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return False
            Return LK.Contact2ShareInfoAllowed
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide from UserCodeCheckVisibility removes this flag; both view-mode
    ''' branches return True.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_NationalityCode"

    ''' <summary>
    ''' MaxLength:=3 is passed to the editor attribute, which limits the code to three characters
    ''' where that attribute is honoured.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' Design mode returns a fixed literal so bound views show text without a loaded pupil.
            If Bootstrapper.IsDesignMode = True Then Return "(NationalityCode Value)"
            ' A missing lookup gives Nothing rather than an empty string; the visibility check
            ' below treats both alike.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.NationalityCode
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Text fields use string emptiness as the visibility test outside the grid.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' In Visual Basic, comparing Nothing with "" is True, so a null code
                            ' from a missing lookup and an empty code both hide the field. For
                            ' example, with no pupil loaded this returns False in any non-grid
                            ' view.
                            If PupilID_NationalityCode = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_EthnicGroup"

    ''' <summary>
    ''' A nullable Guid, so a missing lookup or an unset group comes back with HasValue False.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As System.Nullable(Of Guid)
        Get
            ' Design mode yields a fixed Guid literal, so HasValue is True there and the field
            ' stays visible.
            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' Return Nothing in a Nullable(Of Guid) getter produces an empty nullable, not a Guid
            ' value.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.EthnicGroup
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the hook-first rule; outside the grid the field shows only when a Guid is set.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' HasValue is the only test, so any stored Guid, whatever its value,
                            ' counts as present.
                            If PupilID_EthnicGroup.HasValue = False Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_DOB"

    ''' <summary>
    ''' The date comes from the pupil lookup; the _Formatted and _Visible properties below both read
    ''' it through this getter.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As System.Nullable(Of Date)
        Get
            ' CDate parses this literal with the current culture's rules, so the design-mode value
            ' is built at run time, not as a compile-time constant.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Nothing in a Nullable(Of Date) getter gives a value with HasValue False, which
            ' drives both the formatting and visibility checks.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.DOB
        End Get
    End Property

    ''' <summary>
    ''' Produces the display string for the date, preferring a hook-supplied text over the built-in
    ''' format.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim sHTML As String = ""
            ' The hook receives the full property key; when it returns True its text is kept even
            ' if empty.
            If UserGetFormattedValue("PupilID_DOB", sHTML) = False Then
                If PupilID_DOB.HasValue = True Then
                    ' Passing the nullable straight to String.Format formats the boxed date,
                    ' because HasValue has already been checked.
                    sHTML = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return sHTML
        End Get
    End Property

    ''' <summary>
    ''' The language key and its fallback text are the same here, so an untranslated label reads the
    ''' same as the key.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_DOB", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other nullable fields: hook first, then always visible in DataGrid, else
    ''' visible only when a date exists.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' A missing pupil lookup also lands here, because PupilID_DOB then has
                            ' no value.
                            If PupilID_DOB.HasValue = False Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_Gender"

    ''' <summary>
    ''' Nullable Guid read from the pupil lookup; it carries an identifier only and no display text.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            ' Returned unchanged; any mapping from this Guid to a name is not done here.
            Return LK.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Gender", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Outside the grid the field is hidden when the Guid is unset, including when no pupil lookup
    ''' is present.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            If PupilID_Gender.HasValue = False Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_FirstName"

    ''' <summary>
    ''' From here on the attribute names a different table than the fields above, yet every value is
    ''' still read from the same LKPupilViewModel.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            ' Nothing here makes the visibility check below treat the name as empty.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.FirstName
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_FirstName", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Uses the string-empty test; a missing name hides the field outside the grid.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Nothing and "" compare equal in Visual Basic, so both cases hide the
                            ' field. Whitespace-only text is not empty and stays visible.
                            If PupilID_FirstName = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_AddressLine1"

    ''' <summary>
    ''' MaxLength:=50 is passed to the editor attribute for the first address line; the getter
    ''' itself does not trim or check length.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
            ' Same null-lookup rule as the other text fields: Nothing, not an empty string.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Empty or missing address lines are hidden outside the grid so forms do not show blank rows.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' A value of Nothing from a missing lookup also satisfies this test.
                            If PupilID_AddressLine1 = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_AddressLine2"

    ''' <summary>
    ''' Second address line, with the same length hint and lookup path as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.AddressLine2
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return Label_Dsc
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' The empty test applies to this line only; it does not look at the
                            ' other address fields.
                            If PupilID_AddressLine2 = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_Town"

    ''' <summary>
    ''' Town text read straight from the lookup, with no formatting.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.Town
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Town", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Town", "Town")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Visible in the grid regardless of value; elsewhere hidden when Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            If PupilID_Town = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_County"

    ''' <summary>
    ''' County text with MaxLength:=50 passed to the editor attribute.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_County", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("County", "County")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' The hook can force Show even for an empty county, which overrides the empty check below.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Reached only when the hook returned neither Hide nor Show and the
                            ' view is not a grid.
                            If PupilID_County = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_PostCode"

    ''' <summary>
    ''' Post code carries MaxLength:=10 on its attribute; the getter does no formatting or
    ''' validation.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_PostCode", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the other address text fields.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' A post code of Nothing or "" hides the field outside the grid.
                            If PupilID_PostCode = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_CountryCode"

    ''' <summary>
    ''' A three-character code limit is passed to the attribute, the same length as NationalityCode.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the hook result, view mode and whether the code text is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Relies on Visual Basic treating Nothing as equal to "".
                            If PupilID_CountryCode = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_Email"

    ''' <summary>
    ''' Email text is returned as stored; MaxLength:=100 is the largest limit passed to any
    ''' attribute here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Email", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' No format check is made; any non-empty text counts as present for visibility.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Hidden outside the grid when empty or when the pupil lookup is
                            ' missing.
                            If PupilID_Email = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_Mobile1"

    ''' <summary>
    ''' First mobile number read directly from the lookup, with MaxLength:=20 passed to the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Same hook, then view-mode rule; the number's content is never inspected beyond emptiness.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Nothing from a missing lookup hides the field as well.
                            If PupilID_Mobile1 = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_LandLine1"

    ''' <summary>
    ''' First landline number, with the same length hint and lookup path as the mobile field.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            Return LK.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared rule; a grid always shows the column.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' Empty or absent landline text hides the field outside the grid.
                            If PupilID_LandLine1 = "" Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_ZendevioContactID"

    ''' <summary>
    ''' Nullable Guid field from the lookup; design mode returns a fixed Guid literal.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return Nothing
            ' Returned unchanged; an empty nullable means either no lookup or an unset identifier.
            Return LK.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Outside the grid the field is shown only when the Guid has a value.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            ' HasValue is the only check; the Guid's contents are not examined.
                            If PupilID_ZendevioContactID.HasValue = False Then
                                Return False
                            End If
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_BlockAllCommunication"

    ''' <summary>
    ''' Boolean flag read from the lookup; like the other Boolean fields it cannot be empty.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' Nothing converts to False here, so design mode shows the flag cleared.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' False is returned when the lookup is missing, which looks the same as communication
            ' not being blocked.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return False
            Return LK.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Only a Hide from the hook removes this field; otherwise it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Label for the archive field, keyed PupilID_Archive for overrides and Archive in the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Archive", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook returns Hide, regardless of view mode; no value is consulted.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#Region "dbField: PupilID_Contact2IncludeInCorrespondence"

    ''' <summary>
    ''' Boolean flag from the lookup, tagged with the pupil table and its column name.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            ' Nothing converts to False for this Boolean.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' A missing lookup reads as False, the same as the contact not being included.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return False
            Return LK.Contact2IncludeInCorrespondence
        End Get
    End Property

    ''' <summary>
    ''' Label follows the usual order: override hook by property name, then language string by
    ''' column key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim Label_Dsc As String = ""
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", Label_Dsc) = False Then Label_Dsc = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            Return Label_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields are never empty, so this is hidden only by an explicit Hide from the hook.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else '.CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case ViewModeEnum.DataGrid
                            Return True
                        Case Else
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "dbField: PupilID_MatureStudent"

    ''' <summary>
    ''' Boolean flag from the pupil lookup, tagged with the pupil table and its column name.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            ' Design mode returns Nothing, which a Boolean getter turns into False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' False is also returned when no pupil lookup is present, so an absent pupil reads as
            ' a flag that is off.
            Dim LK As LKPupilViewModel = Me.PupilID_PupilLK : If LK Is Nothing = True Then Return False
            Return LK.MatureStudent
        End Get
    End Property

#End Region

End Class
