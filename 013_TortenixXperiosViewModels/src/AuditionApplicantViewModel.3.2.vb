' Exposes read-only display fields that come through from two linked bursary records and one
' linked booker contact, each as a value, a label and a visibility flag. A value getter returns a
' fixed placeholder in the designer; otherwise it reads the matching member of Bursary1_BursaryLK,
' Bursary2_BursaryLK or Booker_ContactLK, and gives Nothing when that link is absent. A label
' getter asks UserGetLabelDsc under the field's own name before it turns to XperiosLanguage keyed
' by the column name. A visibility getter lets UserCodeCheckVisibility decide first, and only on
' Notspecified applies the base rule by ViewMode. In Add mode several visibility getters call
' their own value getter, so any change to a value getter also changes when that field is shown.
Option Explicit On
Option Infer Off

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel



#Region "Lk tblBursary Bursary1LK - BursaryDsc"

    ''' <summary>
    ''' The attribute ties this property to column BursaryDsc of tblBursary with a 50-character
    ''' limit. The getter only reads, so the limit is not checked here.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc() As String
        Get
            ' The design-mode test comes before any lookup, so the designer never reads
            ' Bursary1_BursaryLK and always gets the fixed sample text.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the Add-mode empty check keeps the field
                ' visible in the designer.
                Return "(BursaryDsc Value)"
            Else
                ' Declared with an explicit type because Option Infer is Off in this file.
                Dim viewModel As LKBursaryViewModel
                ' The lookup property is read once into a local, so the null test and the member
                ' read below act on the same instance even if the property would return a
                ' different object on a second read.
                viewModel = Bursary1_BursaryLK
                ' ReferenceEquals tests identity against Nothing directly and does not depend on
                ' any equality operator that LKBursaryViewModel might define.
                If ReferenceEquals(viewModel, Nothing) Then
                    ' Returns Nothing rather than "". Bursary1_BursaryDsc_Visible treats the two
                    ' the same, because it compares with the string = operator.
                    Return Nothing
                Else
                    ' The description is passed through as stored, with no trimming. For example,
                    ' "  " reaches the visibility check unchanged and counts as non-empty there.
                    Return viewModel.BursaryDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same label pattern as every other field here: a per-field override first, then
    ''' the shared language text.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Label() As String
        Get
            ' strRet starts as an empty string. When UserGetLabelDsc returns True, whatever strRet
            ' then holds is the label, with no language lookup.
            Dim strRet As String = ""
            ' The key passed here is the property name, so a label override is found per field and
            ' not per column.
            If Not Me.UserGetLabelDsc("Bursary1_BursaryDsc", strRet) Then
                ' Both bursary slots use the language key "BursaryDsc", so by default both labels
                ' read "Bursary". To tell them apart, set labels under the per-field keys
                ' "Bursary1_BursaryDsc" and "Bursary2_BursaryDsc".
                strRet = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            ' No check for empty is made. An override that leaves strRet empty still yields an
            ' empty label.
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: the user code answer from UserCodeCheckVisibility, and
    ''' then, only when that answer is Notspecified, a base rule by view mode.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible() As Boolean
        Get
            ' The string passed must match the value property's name exactly. Renaming the
            ' property without renaming this key breaks any user-code rule tied to the field.
            Select Case Me.UserCodeCheckVisibility("Bursary1_BursaryDsc")
                ' An explicit Hide wins over everything else, including a non-empty description in
                ' Add mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' An explicit Show keeps the field visible even in Add mode with no bursary
                ' linked, where the base rule would hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Only this answer reaches the view-mode rule. For example, Notspecified in Add
                ' mode with description "Music" gives True, and with no bursary it gives False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Visual Basic string equality treats Nothing and "" as equal. This
                            ' hides the bursary in Add mode whether no bursary is linked or its
                            ' description is empty. A description made only of spaces is not equal
                            ' to "" and still shows.
                            Return If(Me.Bursary1_BursaryDsc = "", False, True)
                        ' In every mode other than Add, the field shows whether or not a bursary
                        ' is linked.
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than Hide, Show or Notspecified hides the field, so a new
                ' member added to the enum is hidden here until a case is written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblBursary Bursary1LK - Archive"
	
    ''' <summary>
    ''' This region exposes only a label and a visibility flag for the archive field, with no value
    ''' property. The language key "Archive" is shared with the second bursary slot.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Label() As String
        Get
            Dim strRet As String = ""
            ' A per-field override under "Bursary1_Archive" is the only way to give this label
            ' text that differs from Bursary2_Archive_Label.
            If Not Me.UserGetLabelDsc("Bursary1_Archive", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Both branches return True, so the archive field of the first bursary shows by default in
    ''' every view mode; only an explicit Hide removes it.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible() As Boolean
        Get
            ' Unlike the description, this check never reads the linked bursary, so a missing
            ' Bursary1_BursaryLK does not affect the result.
            Select Case Me.UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        ' Add mode gets the same answer as every other mode. For example,
                        ' Notspecified in Add mode gives True, and so does Notspecified in any
                        ' other mode.
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                ' As with the description field, an unrecognised enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblBursary Bursary2LK - BursaryDsc"

    ''' <summary>
    ''' Same column and 50-character limit as the first slot, but read from the second lookup,
    ''' Bursary2_BursaryLK.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc() As String
        Get
            ' The sample text matches the first slot's, so in the designer both bursary
            ' descriptions look identical.
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Dim viewModel As LKBursaryViewModel
                ' The second lookup is read once and held locally, just as the first slot does
                ' with its own lookup.
                viewModel = Bursary2_BursaryLK
                ' With no second bursary linked, the result is Nothing, whatever the first slot
                ' holds.
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' The two slots are independent. Linking the same bursary in both gives the
                    ' same text in both.
                    Return viewModel.BursaryDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label() As String
        Get
            ' Starts empty. An override from UserGetLabelDsc replaces it, and without one the
            ' language text fills it.
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Bursary2_BursaryDsc", strRet) Then
                ' Shares its default label text with Bursary1; only a per-field override under
                ' "Bursary2_BursaryDsc" makes the two labels differ.
                strRet = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two-stage rule as Bursary1_BursaryDsc_Visible, but keyed to
    ''' "Bursary2_BursaryDsc", so user code can hide one slot and show the other.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible() As Boolean
        Get
            ' The user-code key names the second slot, which keeps any Hide or Show rule for it
            ' apart from the first.
            Select Case Me.UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Same rule as Bursary1: both the Nothing from a missing lookup and an
                            ' empty description compare equal to "", which hides the field in Add
                            ' mode.
                            Return If(Me.Bursary2_BursaryDsc = "", False, True)
                        ' Outside Add mode the second description shows even when it is Nothing.
                        Case Else
                            Return True
                    End Select
                ' Any enum value that none of the listed cases matches hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblBursary Bursary2LK - Archive"
	
    ''' <summary>
    ''' Shares the "Archive" language key and default text with Bursary1_Archive_Label.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Label() As String
        Get
            Dim strRet As String = ""
            ' Overrides are looked up under "Bursary2_Archive", separately from the first slot.
            If Not Me.UserGetLabelDsc("Bursary2_Archive", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' As with Bursary1, only an explicit Hide or an unrecognised enum value hides this field.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible() As Boolean
        Get
            ' The linked bursary is never read here, so the result depends only on the user-code
            ' answer.
            Select Case Me.UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        ' Both view-mode branches return True. Making archive visibility depend on
                        ' the mode means changing one of them.
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - Work Functions"


#End Region

#Region "Lk tblContact Booker_ContactLK - ContactName"

    ''' <summary>
    ''' Links the property to ContactName in tblContact with a 100-character limit, the same limit
    ''' as KnownAs, Email and WorkEmail.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName() As String
        Get
            ' In the designer the placeholder is non-empty, so Booker_ContactName_Visible sees a
            ' value and shows the field in Add mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' The local has an explicit type because Option Infer is Off in this file.
                Dim viewModel As LKContactViewModel
                ' The same pattern repeats in each booker getter below. Each one reads
                ' Booker_ContactLK once on its own, so the fields are not read from a single
                ' shared snapshot.
                viewModel = Booker_ContactLK
                ' With no linked contact, every string field of the booker returns Nothing, and
                ' the Boolean field returns False.
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' The name is returned as stored. A name of " " is non-empty to the Add-mode
                    ' check and keeps the field visible.
                    Return viewModel.ContactName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label() As String
        Get
            Dim strRet As String = ""
            ' A per-field override under "Booker_ContactName" comes first. The shared key
            ' "ContactName" is used only when there is none.
            If Not Me.UserGetLabelDsc("Booker_ContactName", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Visible() As Boolean
        Get
            ' Hide and Show from user code override the Add-mode emptiness check below.
            Select Case Me.UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' The getter returns Nothing when no contact is linked, and the string
                            ' = operator treats that as "". The name stays hidden in Add mode
                            ' until a booker with a non-empty name is linked.
                            Return If(Me.Booker_ContactName = "", False, True)
                        ' In modes other than Add the name always shows, even with no booker
                        ' linked.
                        Case Else
                            Return True
                    End Select
                ' An unrecognised enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - Individual"

    ''' <summary>
    ''' No MaxLength is given because the column is read as a Boolean and has no text length.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual() As Boolean
        Get
            ' The design-mode branch still runs first, so the designer never reads
            ' Booker_ContactLK for this field.
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is False, which matches what a missing booker produces at
                ' run time.
                Return False
            Else
                Dim viewModel As LKContactViewModel
                ' The lookup is read once into a local, as the string fields do.
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' Nothing converts to False for a Boolean. A missing booker reads the same as
                    ' a contact who is not an individual.
                    Return Nothing
                Else
                    ' The flag is returned as stored on the linked contact.
                    Return viewModel.Individual
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label() As String
        Get
            Dim strRet As String = ""
            ' Falls back to the language key "Individual" when no per-field override exists.
            If Not Me.UserGetLabelDsc("Booker_Individual", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' There is no Add-mode emptiness check for this Boolean. A missing booker reads False and
    ''' still shows by default.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible() As Boolean
        Get
            ' Because the value is never read here, a missing booker cannot hide this field. Only
            ' user code can hide it.
            Select Case Me.UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        ' Add mode has no data check. For example, Notspecified in Add mode with
                        ' no booker gives True, and the field shows False.
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                ' An unrecognised enum value still hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - Title"

    ''' <summary>
    ''' Title has a 10-character limit, the shortest among the booker text fields here.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title() As String
        Get
            ' The design-time sample is non-empty, so the Add-mode check shows the title in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Dim viewModel As LKContactViewModel
                ' Reads the booker lookup once for this getter.
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' No trimming is done, so a title of spaces is counted as present in Add mode.
                    Return viewModel.Title
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Label() As String
        Get
            Dim strRet As String = ""
            ' Uses "Booker_Title" for overrides and "Title" for the shared language text.
            If Not Me.UserGetLabelDsc("Booker_Title", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Visible() As Boolean
        Get
            ' The user-code key matches the value property's name.
            Select Case Me.UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Same rule as the contact name: in Add mode, a missing booker and an
                            ' empty title both hide the field.
                            Return If(Me.Booker_Title = "", False, True)
                        Case Else
                            Return True
                    End Select
                ' Any other enum value hides the title.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - FirstName"

    ''' <summary>
    ''' FirstName, MiddleName and LastName all use a 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName() As String
        Get
            ' A non-empty placeholder keeps the field visible in the designer in Add mode.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim viewModel As LKContactViewModel
                ' Read once so the null test and the member read see one instance.
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' The first name is returned as stored.
                    Return viewModel.FirstName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_FirstName", strRet) Then
                ' Without an override, the label comes from the key "FirstName" with "First Name"
                ' passed as the second argument.
                strRet = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Visible() As Boolean
        Get
            ' Hide and Show from user code are final. Only Notspecified reaches the Add-mode
            ' emptiness check.
            Select Case Me.UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A missing booker compares equal to "" here, the same as an empty
                            ' first name.
                            Return If(Me.Booker_FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                ' An unrecognised enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - MiddleName"

    ''' <summary>
    ''' Same 30-character limit as the other name parts.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Booker_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder, like the other samples, is wrapped in parentheses so it does
                ' not look like real data.
                Return "(MiddleName Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                ' With no booker linked, the result is Nothing, which the visibility check treats
                ' as empty.
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    Return viewModel.MiddleName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_MiddleName", strRet) Then
                ' Falls back to "MiddleName" with "Middle Name" as the second argument.
                strRet = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Visible() As Boolean
        Get
            ' An explicit Show from user code is the way to keep this field visible in Add mode
            ' when the middle name is blank.
            Select Case Me.UserCodeCheckVisibility("Booker_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Middle names are often blank, so in Add mode this field is hidden
                            ' for many bookers as well as when no booker is linked.
                            Return If(Me.Booker_MiddleName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - LastName"

    ''' <summary>
    ''' Same 30-character limit as FirstName and MiddleName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName() As String
        Get
            ' The designer gets a fixed sample instead of reading the booker lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' With no booker, Nothing is returned, and in Add mode that hides the field.
                    Return Nothing
                Else
                    Return viewModel.LastName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Label() As String
        Get
            Dim strRet As String = ""
            ' The per-field key comes first, then "LastName" with "Last Name".
            If Not Me.UserGetLabelDsc("Booker_LastName", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Visible() As Boolean
        Get
            ' User code decides first, as for the other booker fields.
            Select Case Me.UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For example, a last name of "Lee" gives True, while "" or no booker
                            ' gives False.
                            Return If(Me.Booker_LastName = "", False, True)
                        Case Else
                            ' Outside Add mode the field shows even when the last name is empty or
                            ' no booker is linked.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - KnownAs"

    ''' <summary>
    ''' KnownAs has a 100-character limit, the same as ContactName.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Booker_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                ' With no linked contact the getter returns Nothing rather than falling back to
                ' another name field.
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' No other booker field is substituted when this value is empty.
                    Return viewModel.KnownAs
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_KnownAs", strRet) Then
                ' The default label uses the key "KnownAs" and the text "Known As".
                strRet = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Visible() As Boolean
        Get
            ' The Hide and Show answers from user code are final here.
            Select Case Me.UserCodeCheckVisibility("Booker_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For example, in Add mode KnownAs "Sam" shows the field, and an empty
                            ' value hides it even when FirstName is set, because each field is
                            ' checked on its own.
                            Return If(Me.Booker_KnownAs = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - Email"

    ''' <summary>
    ''' The email column has a 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email() As String
        Get
            ' The designer sample is non-empty, so the field shows in the designer under the
            ' Add-mode rule.
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' The address is returned without any format check.
                    Return viewModel.Email
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_Email", strRet) Then
                ' Without an override, the label comes from the key "Email" with "Email" as the
                ' second argument.
                strRet = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Visible() As Boolean
        Get
            ' Email and WorkEmail are keyed separately, so user code can hide one and keep the
            ' other.
            Select Case Me.UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Nothing from a missing contact and an empty address both hide the
                            ' email in Add mode.
                            Return If(Me.Booker_Email = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - WorkEmail"

    ''' <summary>
    ''' Same 100-character limit as Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Booker_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' Read from the booker's own WorkEmail member. Email is never used in its
                    ' place.
                    Return viewModel.WorkEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_WorkEmail", strRet) Then
                ' Falls back to "WorkEmail" with "Work Email".
                strRet = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For example, in Add mode an empty work email hides this field even
                            ' when Email is set.
                            Return If(Me.Booker_WorkEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - WebSiteURL"

    ''' <summary>
    ''' MaxLength is 256 for this column, longer than the other contact fields, whose limits here
    ''' range from 10 to 100.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Booker_WebSiteURL() As String
        Get
            ' The design-time sample keeps the field visible in the designer under the Add-mode
            ' rule.
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' The URL is returned as stored, with no parsing.
                    Return viewModel.WebSiteURL
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_WebSiteURL_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_WebSiteURL", strRet) Then
                ' The key "WebSiteURL" with "Web Site URL" gives the default label text.
                strRet = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_WebSiteURL_Visible() As Boolean
        Get
            ' Hide and Show from user code take priority over the Add-mode text check.
            Select Case Me.UserCodeCheckVisibility("Booker_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Only an exactly empty or missing value hides the field. Any
                            ' non-empty text shows, whatever its form.
                            Return If(Me.Booker_WebSiteURL = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - LandLine1"

    ''' <summary>
    ''' Land lines and the mobile share a 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' Returned as stored. Any formatting of the number is kept.
                    Return viewModel.LandLine1
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_LandLine1", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For example, in Add mode an empty first number hides this field even
                            ' when LandLine2 holds a number, because the check reads only this
                            ' field.
                            Return If(Me.Booker_LandLine1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - LandLine2"

    ''' <summary>
    ''' Same 20-character limit as LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    Return Nothing
                Else
                    ' Read from the second land-line member on its own, with no fallback to
                    ' LandLine1.
                    Return viewModel.LandLine2
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("Booker_LandLine2", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Visible() As Boolean
        Get
            ' Keyed separately from LandLine1, so each number can be shown or hidden on its own.
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Same Add-mode rule as LandLine1: the field shows only when the
                            ' second number is non-empty.
                            Return If(Me.Booker_LandLine2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblContact Booker_ContactLK - Mobile1"

    ''' <summary>
    ''' Mobile1 exposes only its value in this region. The design-mode sample and the
    ''' missing-contact fallback to Nothing work the same as for the other Booker_ string fields.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1() As String
        Get
            ' In the designer the sample string is returned and the lookup is not read.
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Dim viewModel As LKContactViewModel
                viewModel = Booker_ContactLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' Nothing from here compares equal to "" under Visual Basic string rules, the
                    ' same as an empty mobile number.
                    Return Nothing
                Else
                    ' The number is passed through unchanged, as for the land lines.
                    Return viewModel.Mobile1
                End If
            End If
        End Get
    End Property

#End Region

End Class
