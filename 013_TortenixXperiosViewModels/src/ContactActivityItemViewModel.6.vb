' Exposes fields of the contact held in ContactID_ContactLK as read-only properties for a view to
' bind to, each with a value property and usually _Label and _Visible, plus _Formatted for numbers
' and dates. Value getters return a fixed placeholder while Bootstrapper.IsDesignMode is set, and
' otherwise read the contact through a null-conditional, so a missing contact gives Nothing, 0 or
' False. Labels ask UserGetLabelDsc before XperiosLanguage. Visibility asks
' UserCodeCheckVisibility first, and only on Notspecified applies a Details-view emptiness test
' that re-reads the value property. Nothing is cached, so every read recomputes.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Field - Contact Category (No Overwrite)"

    ''' <summary>
    ''' Each field of the linked contact is exposed as a set of read-only properties: the value,
    ''' sometimes a _Formatted text, a _Label and a _Visible flag. The category flags in this region
    ''' have only a _Visible property and no empty check, so they show in every view unless custom
    ''' code hides them.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            ' Custom code is asked first, using the ContactID_-prefixed field name. Hide and Show
            ' are final, and only Notspecified falls through to the built-in default.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for an enum value not matched above, and any such value hides the
            ' field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Show and Notspecified both give True here, so for every category flag the only hook result
    ''' that changes the outcome is Hide.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            ' The hook is called once and its single result is matched against each Case in turn,
            ' so a hook with side effects runs exactly once per read.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Same fallthrough as the None flag: only an enum value outside Hide, Show and
            ' Notspecified reaches this line.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key is the property name without its _Visible suffix, the same pairing every _Visible
    ''' property in this part uses, so renaming the property without changing the literal keeps the
    ''' old key.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' No ViewMode test appears in any category flag, so Details and every other view give
            ' the same answer for the same hook result.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Worked cases: the hook returns Hide and the property is False, it returns Show and the
    ''' property is True, it returns Notspecified and the property is still True.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The result is not stored, so if the hook's answer changes between reads, the next read of
    ''' this property reflects it.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The literal passed to the hook is the only link to custom code, and nothing checks it
    ''' against the property name at compile time.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like the other category flags, this one never reads ContactID_ContactLK, so it answers the
    ''' same whether or not a contact is linked.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode is not checked here, so in the designer the answer comes from the hook as well.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The order of the Case arms does not change the result, because the three values are distinct
    ''' and each arm returns at once.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This flag follows the same three-way rule as the others in the region; only the key string
    ''' differs.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A new category flag added here would need its own copy of this Select Case, because the
    ''' region shares no helper between flags.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Custom code that wants to hide a whole group of categories must return Hide for each of
    ''' these keys separately.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returning True for Notspecified means a hook that knows nothing about this key leaves the
    ''' flag visible.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The getter does no work beyond the hook call, so reading it is as cheap as
    ''' UserCodeCheckVisibility itself.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the last category flag in the region, and it keeps the same Hide-only override rule
    ''' as the flags above it.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - Notes (No Overwrite)"

    ''' <summary>
    ''' The attribute ties the property to the Notes column of tblContact and carries
    ''' MaxLength:=10000, but nothing in this getter trims or checks the length of what it returns.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            ' In design mode the linked contact is never read. The fixed text is non-empty, so the
            ' Details rule below keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' When ContactID_ContactLK is Nothing, the null-conditional yields Nothing. The
                ' Details rule then treats the field as empty.
                Return Me.ContactID_ContactLK?.Notes
            End If
        End Get
    End Property

    ''' <summary>
    ''' Custom code may supply the label. The language lookup uses the bare field name, while the
    ''' hook uses the ContactID_ name, so renaming one key does not rename the other.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            ' myText starts as "", so a hook that returns True without writing any text leaves the
            ' label empty rather than Nothing.
            Dim myText As String = ""
            ' A True result from the hook means its text is used as is and the language lookup is
            ' skipped.
            If Not Me.UserGetLabelDsc("ContactID_Notes", myText) Then
                ' Reached only when custom code returns False. Any text it wrote into myText is
                ' then replaced by the translated text.
                myText = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            ' Each read repeats both the hook call and the language lookup, so a change of UI
            ' language shows on the next read.
            Return myText
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from custom code are final and skip the emptiness test, so Show keeps an empty
    ''' note visible even in Details view.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            ' The hook runs before ContactID_Notes is read, so the Hide and Show answers never
            ' touch the linked contact.
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the Details view hides empty values. Every other view shows the field
                    ' even when it has nothing in it.
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' VB string equality treats Nothing as equal to "", so a blank note and a
                        ' missing contact both hide the field. Text made only of spaces is not
                        ' empty and still shows.
                        If Me.ContactID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Any view other than Details reaches here, so a missing contact still
                        ' shows an empty Notes field in those views.
                        Return True
                    End If
            End Select
            ' Reached only for an enum value outside the three handled cases.
            Return False
        End Get
    End Property

#End Region

#Region "Field - ZendevioContactID (No Overwrite)"

    ''' <summary>
    ''' Unlike Notes and Tags, this attribute carries no MaxLength, since the value is a nullable
    ''' Guid and not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' This Guid is wrapped in a Nullable that has a value, so HasValue is True and the
                ' Details rule keeps the field visible in the designer.
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when no contact is linked, so HasValue is False and Details view
                ' hides the field.
                Return Me.ContactID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key is ContactID_ZendevioContactID while the language key drops the prefix, the
    ''' same split as the Notes label.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim myText As String = ""
            ' The second argument to GetLanguageString is a spaced form of the key, so the two can
            ' drift apart if only one is renamed.
            If Not Me.UserGetLabelDsc("ContactID_ZendevioContactID", myText) Then
                myText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            ' Custom code is consulted before the value is read, as in every _Visible property
            ' here.
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' Emptiness here depends only on HasValue, and the Guid's own value is not
                        ' inspected. ContactID_BusinessType below follows the same rule.
                        If Me.ContactID_ZendevioContactID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Details view the field shows even when no contact is linked and
                        ' the value is Nothing.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - BusinessType (No Overwrite)"

    ''' <summary>
    ''' Only the identifier is exposed, and no _Formatted property sits beside it, so any text shown
    ''' for it comes from the binding.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with ZendevioContactID, the design-mode result has a value, so the field
                ' stays visible in the designer's Details view.
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional over a Guid? member gives Guid? directly, Nothing when no
                ' contact is linked.
                Return Me.ContactID_ContactLK?.BusinessType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Custom code gets first say on the label under the ContactID_BusinessType key.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BusinessType", myText) Then
                ' When the hook declines, the translated text replaces anything it wrote into
                ' myText.
                myText = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            ' Show from custom code keeps the field visible even when the value is Nothing in
            ' Details view.
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        If Me.ContactID_BusinessType.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Every view other than Details shows the field regardless of HasValue.
                        Return True
                    End If
            End Select
            ' Reached only for an enum value outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

#End Region

#Region "Field - Longitude (No Overwrite)"

    ''' <summary>
    ''' The value is a non-nullable Single, so "no value" cannot be told apart from a longitude of
    ''' exactly 0.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            ' The design-mode value 1.0 is non-zero, so the Details rule keeps the field visible
            ' in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                ' If(…, 0) turns a missing contact into 0, which the Details rule below treats as
                ' empty, so a missing contact and a stored 0 both hide the field.
                Return If(Me.ContactID_ContactLK?.Longitude, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is built from ContactID_Longitude, so in design mode it is the text of
    ''' 1.0 rather than a contact value.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim myText As String = ""
            ' Custom code formats first. Otherwise String.Format without a provider uses the
            ' current culture, so 12.5 prints as "12,5" under a culture whose decimal separator is
            ' a comma.
            If Not Me.UserGetFormattedValue("ContactID_Longitude", myText) Then
                ' The general "{0}" format adds no fixed decimals, so 12.5 prints as 12.5 with no
                ' trailing zeros, subject to the culture rule above.
                myText = String.Format("{0}", Me.ContactID_Longitude)
            End If
            ' When the hook returns True, its text is returned unchanged and no culture formatting
            ' is applied.
            Return myText
        End Get
    End Property

    ''' <summary>
    ''' Label and formatted text use separate hooks, UserGetLabelDsc and UserGetFormattedValue,
    ''' under the same key.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Longitude", myText) Then
                myText = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return myText
        End Get
    End Property

    ''' <summary>
    ''' The visibility test reads the raw Single, not the formatted text, so a hook that formats 0
    ''' as a word still leaves the field hidden in Details view.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' A longitude of exactly 0 counts as empty and is hidden in Details view.
                        ' The comparison is exact, so 0.0001 still shows.
                        If Me.ContactID_Longitude = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Details view a longitude of 0 is shown like any other value.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - Latitude (No Overwrite)"

    ''' <summary>
    ''' Latitude uses the same Single type and the same 0-as-empty rule as Longitude, and the two
    ''' are tested independently.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-zero placeholder keeps the field visible in the designer's Details view,
                ' as for Longitude.
                Return 1.0
            Else
                ' A missing contact gives 0 here as well, so latitude and longitude hide together
                ' in Details view when no contact is linked.
                Return If(Me.ContactID_ContactLK?.Latitude, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is built from ContactID_Latitude, so it matches whatever that getter returns,
    ''' placeholder included.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetFormattedValue("ContactID_Latitude", myText) Then
                ' This follows the same culture rule as the longitude text: 12.5 may print as
                ' "12.5" or "12,5" depending on the current culture.
                myText = String.Format("{0}", Me.ContactID_Latitude)
            End If
            Return myText
        End Get
    End Property

    ''' <summary>
    ''' The language key is the bare name Latitude, while custom code sees ContactID_Latitude.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Latitude", myText) Then
                myText = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return myText
        End Get
    End Property

    ''' <summary>
    ''' Worked case: latitude 0 with longitude 12.5 in Details view hides latitude and shows
    ''' longitude, because each field tests only its own value.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' A latitude of exactly 0 counts as empty in Details view, the same as
                        ' longitude. A contact sitting on the equator therefore has its latitude
                        ' hidden there unless custom code returns Show.
                        If Me.ContactID_Latitude = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Every view other than Details shows the latitude even when it is 0.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - BlockAllCommunication (No Overwrite)"

    ''' <summary>
    ''' A non-nullable Boolean, so a missing contact and a stored False look the same.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode False does not hide the field, because the visibility rule below
                ' never hides Boolean flags for their value.
                Return False
            Else
                ' If(…, False) collapses the Nothing from a missing contact into False.
                Return If(Me.ContactID_ContactLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label follows the same hook-then-language order as every other _Label here.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_BlockAllCommunication", myText) Then
                ' If the hook returns False, anything it wrote into myText is discarded in favour
                ' of the translated text.
                myText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True. A False flag is a real value rather than an empty
                    ' one, so Boolean fields are never hidden for emptiness and only custom code
                    ' can hide them.
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value outside the three handled cases.
            Return False
        End Get
    End Property

#End Region

#Region "Field - Tags (No Overwrite)"

    ''' <summary>
    ''' MaxLength:=4000 sits on the attribute only; this getter returns the stored text without
    ''' checking its length.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-empty placeholder keeps Tags visible in the designer's Details view.
                Return "(Tags Value)"
            Else
                ' Nothing when no contact is linked; the Details rule below then treats the field
                ' as empty.
                Return Me.ContactID_ContactLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim myText As String = ""
            ' The hook key is ContactID_Tags and the language key is Tags, so each must be renamed
            ' separately.
            If Not Me.UserGetLabelDsc("ContactID_Tags", myText) Then
                myText = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            ' Show from custom code keeps Tags visible even when empty in Details view.
            Select Case Me.UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' The same emptiness rule as Notes: Nothing and "" hide the field, while a
                        ' value of a single space still shows.
                        If Me.ContactID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Details view Tags is shown even when empty.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - Archive (No Overwrite)"

    ''' <summary>
    ''' Archive has a label and a visibility rule here but no value property. Its visibility depends
    ''' only on custom code, because both view branches return True.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            ' myText starts as "", so a hook returning True without writing text gives an empty
            ' label.
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_Archive", myText) Then
                ' Translated text is used only when the hook returns False.
                myText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            ' With both view branches returning True, only Hide from custom code can remove this
            ' field.
            Select Case Me.UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value outside the three handled cases.
            Return False
        End Get
    End Property

#End Region

#Region "Field - AnonymisedDate (No Overwrite)"

    ''' <summary>
    ''' A nullable DateTime, so an absent date stays Nothing rather than becoming a default date.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As System.DateTime?
        Get
            ' Design mode returns a fixed date, so both the Formatted text and the Details rule
            ' see a value.
            If Bootstrapper.IsDesignMode Then
                ' The design-mode date has a value, so HasValue is True and the field stays
                ' visible in Details view in the designer.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing either when the contact has no date or when no contact is linked.
                Return Me.ContactID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The date is formatted only here; the raw property keeps the full DateTime, time of day
    ''' included.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            ' Passing the nullable to String.Format works because boxing a Nullable that has a
            ' value yields the DateTime itself, so the dd-MMM-yy pattern applies to it.
            Dim myText As String = ""
            ' Custom code formats first. When it returns False and no date is stored, the text
            ' stays "" rather than formatting Nothing.
            If Not Me.UserGetFormattedValue("ContactID_AnonymisedDate", myText) Then
                ' This uses CurrentUICulture rather than CurrentCulture, so the month abbreviation
                ' follows the UI language. The pattern gives a two-digit day, the abbreviated
                ' month name and a two-digit year, so day 5 prints as "05".
                If Me.ContactID_AnonymisedDate.HasValue Then myText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
            End If
            ' The time of day is not part of the pattern, so two values on the same day give the
            ' same text.
            Return myText
        End Get
    End Property

    ''' <summary>
    ''' The hook gets first say, then the translated text for AnonymisedDate.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_AnonymisedDate", myText) Then
                myText = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            ' Show from custom code keeps the field visible in Details view even with no date.
            Select Case Me.UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' This is Nothing when no date is stored or no contact is linked, and
                        ' either case hides the field in Details view.
                        If Me.ContactID_AnonymisedDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Details view the field shows even when the date is Nothing, and
                        ' its formatted text is then "".
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - UserArchive (No Overwrite)"

    ''' <summary>
    ''' A non-nullable Boolean like BlockAllCommunication, so a missing contact reads as False.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) collapses a missing contact into False.
                Return If(Me.ContactID_ContactLK?.UserArchive, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key ContactID_UserArchive and the language key UserArchive are separate literals.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim myText As String = ""
            If Not Me.UserGetLabelDsc("ContactID_UserArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            ' Custom code is the only thing that can make this False, by returning Hide.
            Select Case Me.UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' Like the other Boolean flags, UserArchive is never hidden for being
                        ' False. Only a Hide from custom code removes it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value outside the three handled cases.
            Return False
        End Get
    End Property

#End Region

#Region "Field - DebtorArchive (No Overwrite)"

    ''' <summary>
    ''' Same shape as UserArchive: a Boolean read through the contact with False for a missing
    ''' contact.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact and a stored False both give False here.
                Return If(Me.ContactID_ContactLK?.DebtorArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim myText As String = ""
            ' When the hook returns True, its text becomes the label and no lookup runs.
            If Not Me.UserGetLabelDsc("ContactID_DebtorArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            ' Only Hide from custom code makes this False.
            Select Case Me.UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        ' DebtorArchive follows the same rule as UserArchive: both view branches
                        ' return True, so only custom code decides whether it shows.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - SchoolArchive (No Overwrite)"

    ''' <summary>
    ''' A Boolean flag read the same way as the other archive flags.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) makes a missing contact read as not archived.
                Return If(Me.ContactID_ContactLK?.SchoolArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim myText As String = ""
            ' Hook first, then the translated text for SchoolArchive.
            If Not Me.UserGetLabelDsc("ContactID_SchoolArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            ' Both view branches below return True, so only Hide from custom code hides this flag.
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - CentreArchive (No Overwrite)"

    ''' <summary>
    ''' A Boolean flag with the same missing-contact rule as the other archive flags.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact reads as False.
                Return If(Me.ContactID_ContactLK?.CentreArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim myText As String = ""
            ' Label text from the hook wins when it returns True.
            If Not Me.UserGetLabelDsc("ContactID_CentreArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            ' Only Hide from custom code makes this False; the view mode does not change the
            ' answer.
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - TeacherArchive (No Overwrite)"

    ''' <summary>
    ''' A Boolean flag read through the contact, False when none is linked.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) makes a missing contact read as not archived.
                Return If(Me.ContactID_ContactLK?.TeacherArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim myText As String = ""
            ' Hook first under ContactID_TeacherArchive, then the translated TeacherArchive text.
            If Not Me.UserGetLabelDsc("ContactID_TeacherArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            ' Both view branches return True, so custom code alone decides whether this shows.
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - BookerArchive (No Overwrite)"

    ''' <summary>
    ''' A Boolean flag with the same missing-contact rule as the other archive flags.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact reads as False.
                Return If(Me.ContactID_ContactLK?.BookerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim myText As String = ""
            ' The hook key keeps the ContactID_ prefix, while the language key drops it.
            If Not Me.UserGetLabelDsc("ContactID_BookerArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            ' Only Hide from custom code hides this flag.
            Select Case Me.UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - PupilArchive (No Overwrite)"

    ''' <summary>
    ''' A Boolean flag read through the contact, False when none is linked.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) makes a missing contact read as not archived.
                Return If(Me.ContactID_ContactLK?.PupilArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim myText As String = ""
            ' Translated text is used only when the hook returns False.
            If Not Me.UserGetLabelDsc("ContactID_PupilArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return myText
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            ' Both view branches below return True, so only Hide from custom code changes the
            ' answer.
            Select Case Me.UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.BindingsView.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field - RepairerArchive (No Overwrite)"

    ''' <summary>
    ''' A Boolean flag read the same way as the other archive flags.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact reads as False, the same as a stored False.
                Return If(Me.ContactID_ContactLK?.RepairerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim myText As String = ""
            ' The hook key is ContactID_RepairerArchive and the language key is RepairerArchive,
            ' so renaming one does not rename the other.
            If Not Me.UserGetLabelDsc("ContactID_RepairerArchive", myText) Then
                myText = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return myText
        End Get
    End Property

#End Region


End Class
