' Provides read-only display properties for ExamSessionApplicantViewModel, drawn from two related
' records: the debtor contact held in Debtor_DebtorLK and the discount code held in
' DiscountCodeID_DiscountCodeLK. Most fields come as a set of members. A value getter reads
' through the null-conditional operator and returns a placeholder in design mode. A _Label getter
' prefers a user-supplied caption and otherwise asks XperiosLanguage. A _Visible getter obeys
' UserCodeCheckVisibility first and falls back to ViewMode rules only when that reports
' Notspecified. Because the _Visible getters call the value getters, Edit-mode visibility follows
' whatever the lookup object holds at the moment the binding reads it.
#Region "TASK - ExamSessionApplicant"

    Partial Public Class ExamSessionApplicantViewModel

#Region "TblContact.Debtor"

        ''' <summary>
        ''' The caption comes from UserGetLabelDsc when that call returns True and fills strDsc.
        ''' Otherwise the language lookup supplies it. The other _Label getters below follow the
        ''' same two-step order.
        ''' </summary>
        Public ReadOnly Property Debtor_AddressLine2_Label As String
            Get
                Dim strDsc As String = ""
                ' The override key "Debtor_AddressLine2" is the property-name prefix, but the
                ' language key is the bare column name "AddressLine2", so the translation is
                ' shared by any field that asks for that key. Renaming the property means changing
                ' the first literal to keep existing user overrides working.
                If Me.UserGetLabelDsc("Debtor_AddressLine2", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2") 'tblContact.AddressLine2.Description
                Return strDsc
            End Get
        End Property

        ''' <summary>
        ''' Visibility is decided in a fixed order. An explicit Hide or Show from
        ''' UserCodeCheckVisibility always wins. Only Notspecified falls through to the ViewMode
        ''' rules, where Edit mode hides an empty value and every other mode shows the field.
        ''' </summary>
        Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
            Get
                ' The key must match the property-name prefix used by the matching _Label getter,
                ' so one override entry can drive both caption and visibility for the field.
                Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' VB compares a Nothing string as equal to "", so the field is
                                ' hidden in Edit mode both when AddressLine2 is blank and when
                                ' Debtor_DebtorLK is Nothing. In design mode the placeholder text
                                ' is non-empty, so the field shows.
                                If Debtor_AddressLine2 = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                ' In Create mode the field is shown even though the lookup is
                                ' usually still empty, so the user can see the slot.
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                ' This line is reached only if UserCodeCheckVisibility returns a value other than
                ' the three members handled above. The field is then hidden.
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The attribute ties the property to the Town column of tblContact with a MaxLength of 50.
        ''' The getter has no setter, so the view model only displays this debtor value.
        ''' </summary>
        <VSEditor("tblContact", "Town", MaxLength:=50)> _
        Public ReadOnly Property Debtor_Town As String ' tblContact.Town.Value
            Get
                ' Design-mode placeholders such as "(Town Value)" are non-empty, so the Edit-mode
                ' rule in Debtor_Town_Visible keeps the field visible on the design surface.
                If Bootstrapper.IsDesignMode Then Return "(Town Value)"
                ' ?. returns Nothing instead of throwing when no debtor record is loaded. Bindings
                ' then show an empty value, and Debtor_Town_Visible hides the field in Edit mode.
                Return Debtor_DebtorLK?.Town
            End Get
        End Property

        Public ReadOnly Property Debtor_Town_Label As String
            Get
                Dim strDsc As String = ""
                ' The language key "Town" is generic rather than debtor-specific, so the caption
                ' text is whatever that key resolves to everywhere.
                If Me.UserGetLabelDsc("Debtor_Town", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("Town", "Town") 'tblContact.Town.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_Town_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Example: with a debtor whose Town is "" in Edit mode and no user
                                ' rule, Notspecified leads here, "" = "" is True, and the field is
                                ' hidden.
                                If Debtor_Town = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' County has the same 50-character MaxLength as Town. Its getter falls back to the same
        ''' placeholder-or-lookup pattern.
        ''' </summary>
        <VSEditor("tblContact", "County", MaxLength:=50)> _
        Public ReadOnly Property Debtor_County As String ' tblContact.County.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(County Value)"
                ' Yields Nothing when Debtor_DebtorLK is Nothing, which the Edit-mode test in
                ' Debtor_County_Visible treats as empty.
                Return Debtor_DebtorLK?.County
            End Get
        End Property

        Public ReadOnly Property Debtor_County_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_County", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("County", "County") 'tblContact.County.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_County_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_County")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' A blank county or an unloaded debtor record both hide the field
                                ' in Edit mode, because Nothing = "" is True in VB string
                                ' comparison.
                                If Debtor_County = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' PostCode carries the smallest MaxLength in this debtor group, 10 characters, against 50
        ''' for Town and County.
        ''' </summary>
        <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
        Public ReadOnly Property Debtor_PostCode As String ' tblContact.PostCode.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
                ' Returns Nothing rather than an empty string when no debtor record is loaded.
                Return Debtor_DebtorLK?.PostCode
            End Get
        End Property

        Public ReadOnly Property Debtor_PostCode_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_PostCode", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code") 'tblContact.PostCode.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_PostCode_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Example: in Edit mode, Debtor_PostCode "AB1 2CD" is not equal to
                                ' "", so the field shows; Nothing or "" hides it.
                                If Debtor_PostCode = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' The attribute gives Email a MaxLength of 100, the same as FinanceEmail and
        ''' DiscountCodeID_Email.
        ''' </summary>
        <VSEditor("tblContact", "Email", MaxLength:=100)> _
        Public ReadOnly Property Debtor_Email As String ' tblContact.Email.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(Email Value)"
                Return Debtor_DebtorLK?.Email
            End Get
        End Property

        Public ReadOnly Property Debtor_Email_Label As String
            Get
                Dim strDsc As String = ""
                ' The language key "Email" is also used by DiscountCodeID_Email_Label, so both
                ' captions resolve to the same translated text unless a user override exists for
                ' either prefix.
                If Me.UserGetLabelDsc("Debtor_Email", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("Email", "Email") 'tblContact.Email.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_Email_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Email visibility in Edit mode depends on content alone when no
                                ' user rule is set. A debtor without an address never sees an
                                ' empty Email row.
                                If Debtor_Email = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' FinanceEmail is read from the same debtor lookup as Email but is a separate column with
        ''' its own override keys.
        ''' </summary>
        <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)> _
        Public ReadOnly Property Debtor_FinanceEmail As String ' tblContact.FinanceEmail.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
                ' Nothing when Debtor_DebtorLK is Nothing, so the Edit-mode check below hides the
                ' field.
                Return Debtor_DebtorLK?.FinanceEmail
            End Get
        End Property

        Public ReadOnly Property Debtor_FinanceEmail_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_FinanceEmail", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email") 'tblContact.FinanceEmail.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Edit mode shows FinanceEmail only when it holds text. Other
                                ' modes show it regardless.
                                If Debtor_FinanceEmail = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Mobile1 and LandLine1 both carry a MaxLength of 20.
        ''' </summary>
        <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
        Public ReadOnly Property Debtor_Mobile1 As String ' tblContact.Mobile1.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
                ' Null-conditional read: Nothing when no debtor record is loaded.
                Return Debtor_DebtorLK?.Mobile1
            End Get
        End Property

        Public ReadOnly Property Debtor_Mobile1_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_Mobile1", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1") 'tblContact.Mobile1.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' In Edit mode an empty or missing Mobile1 hides the field, since
                                ' VB string equality treats Nothing and "" alike.
                                If Debtor_Mobile1 = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' LandLine1 follows the same pattern as Mobile1, with the same MaxLength of 20.
        ''' </summary>
        <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
        Public ReadOnly Property Debtor_LandLine1 As String ' tblContact.LandLine1.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
                ' Nothing when Debtor_DebtorLK is Nothing.
                Return Debtor_DebtorLK?.LandLine1
            End Get
        End Property

        Public ReadOnly Property Debtor_LandLine1_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_LandLine1", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1") 'tblContact.LandLine1.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Hides an empty LandLine1 only in Edit mode. Create and any other
                                ' mode still show it.
                                If Debtor_LandLine1 = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' The value is a nullable Guid, so the Edit-mode visibility test for this field checks Is
        ''' Nothing rather than comparing with "".
        ''' </summary>
        <VSEditor("tblContact", "ZendevioContactID")> _
        Public ReadOnly Property Debtor_ZendevioContactID As Guid? ' tblContact.ZendevioContactID.Value
            Get
                ' At design time a parsed Guid is returned rather than Nothing, so the
                ' Edit-mode check in Debtor_ZendevioContactID_Visible shows the field.
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' Nothing when either the debtor record is missing or its ZendevioContactID has no
                ' value. The two cases are not distinguished here.
                Return Debtor_DebtorLK?.ZendevioContactID
            End Get
        End Property

        Public ReadOnly Property Debtor_ZendevioContactID_Label As String
            Get
                Dim strDsc As String = ""
                ' The fallback caption key is the bare column name "ZendevioContactID", while the
                ' override key carries the "Debtor_" prefix.
                If Me.UserGetLabelDsc("Debtor_ZendevioContactID", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID") 'tblContact.ZendevioContactID.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Nullable Guid is tested with Is Nothing. Any present Guid value
                                ' counts as filled, so only an absent value hides the field in
                                ' Edit mode.
                                If Debtor_ZendevioContactID Is Nothing Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Exposed as a plain Boolean rather than Boolean? so that bindings never receive Nothing.
        ''' </summary>
        <VSEditor("tblContact", "BlockAllCommunication")> _
        Public ReadOnly Property Debtor_BlockAllCommunication As Boolean ' tblContact.BlockAllCommunication.Value
            Get
                If Bootstrapper.IsDesignMode Then Return False
                ' If(...) coalesces a missing debtor record, or a Nothing result from ?., to
                ' False. An unloaded record therefore reads the same as communication not blocked.
                Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
            End Get
        End Property

        Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication") 'tblContact.BlockAllCommunication.Description
                Return strDsc
            End Get
        End Property

        ''' <summary>
        ''' Unlike the text fields, a Boolean has no empty state. When no user rule is given this
        ''' field is shown in Edit, Create and every other view mode alike.
        ''' </summary>
        Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                            Case ViewModeEnum.Create
                            Case Else
                        End Select

                        ' Reached for every ViewMode once the user rule is Notspecified, so the
                        ' default outcome is always visible.
                        Return True
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Only a caption and a visibility flag are exposed for Archive in this region. Both use
        ''' "Debtor_Archive" as the override key.
        ''' </summary>
        Public ReadOnly Property Debtor_Archive_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("Debtor_Archive", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("Archive", "Archive") 'tblContact.Archive.Description
                Return strDsc
            End Get
        End Property

        ''' <summary>
        ''' With no user rule the Archive field is shown in every view mode, because the
        ''' Notspecified branch ends in an unconditional Return True.
        ''' </summary>
        Public ReadOnly Property Debtor_Archive_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                            Case ViewModeEnum.Create
                            Case Else
                        End Select

                        Return True
                End Select

                Return False
            End Get
        End Property

#End Region

#Region "tblDiscountCode.DiscountCodeID"

        ''' <summary>
        ''' The discount-code fields read from DiscountCodeID_DiscountCodeLK, a separate lookup from
        ''' the debtor one, so they can be empty while debtor fields are filled, or the other way
        ''' round.
        ''' </summary>
        <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)> _
        Public ReadOnly Property DiscountCodeID_DiscountCode As String ' tblDiscountCode.DiscountCode.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
                ' Nothing when no discount code record is loaded.
                Return DiscountCodeID_DiscountCodeLK?.DiscountCode
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_DiscountCode", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code") 'tblDiscountCode.DiscountCode.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' In Edit mode the code field is hidden when no discount record is
                                ' loaded or its code is blank.
                                If DiscountCodeID_DiscountCode = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' The description column allows up to 255 characters, the longest MaxLength in this
        ''' region.
        ''' </summary>
        <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)> _
        Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String ' tblDiscountCode.DiscountCodeDsc.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
                ' Returns Nothing when DiscountCodeID_DiscountCodeLK is Nothing.
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code") 'tblDiscountCode.DiscountCodeDsc.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Same Edit-mode rule as the code itself: Nothing or "" hides the
                                ' description.
                                If DiscountCodeID_DiscountCodeDsc = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' The type is a single-character code, MaxLength 1.
        ''' DiscountCodeID_DiscountCodeType_Formatted turns it into readable text.
        ''' </summary>
        <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)> _
        Public ReadOnly Property DiscountCodeID_DiscountCodeType As String ' tblDiscountCode.DiscountCodeType.Value
            Get
                ' Design mode returns "P", so the designer shows "Percentage" through the
                ' _Formatted getter and the field passes the Edit-mode non-empty test.
                If Bootstrapper.IsDesignMode Then Return "P"
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
            End Get
        End Property

        ''' <summary>
        ''' Formatting follows the same override-then-default order as the labels.
        ''' UserGetFormattedValue may supply the text; otherwise a fixed mapping from the type code
        ''' is used.
        ''' </summary>
        Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
            Get
                Dim strVal As String = ""
                If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeType", strVal) = False Then
                    ' A missing lookup yields Nothing here and produces an empty display string
                    ' rather than entering the code mapping.
                    If DiscountCodeID_DiscountCodeType Is Nothing Then
                        strVal = ""
                    Else
                        ' Example: "P" gives "Percentage" and "V" gives "Value". Any other code,
                        ' such as "X" or "", gives "". The comparison is exact, so a lowercase "p"
                        ' also yields "".
                        Select Case DiscountCodeID_DiscountCodeType
                            Case "P"
                                strVal = "Percentage"
                            Case "V"
                                strVal = "Value"
                            Case Else
                                strVal = ""
                        End Select
                    End If
                End If
                Return strVal
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeType", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type") 'tblDiscountCode.DiscountCodeType.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' The raw code, not the formatted text, is tested. A type such as
                                ' "X" still counts as filled and shows in Edit mode, even though
                                ' its formatted text is "".
                                If DiscountCodeID_DiscountCodeType = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' This flag uses its own override key with a "_Percentage" suffix. Without a user rule it
        ''' is True regardless of ViewMode or of the current type code.
        ''' </summary>
        Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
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
        ''' This flag is the "_Value" counterpart: Hide and Show from the user rule apply, and
        ''' Notspecified always gives True.
        ''' </summary>
        Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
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
        ''' Stored as Single. A missing record is read as 0, which the Edit-mode visibility rule
        ''' treats as empty.
        ''' </summary>
        <VSEditor("tblDiscountCode", "DiscountCodeValue")> _
        Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single ' tblDiscountCode.DiscountCodeValue.Value
            Get
                ' The design-time value 1.0 is non-zero, so the field stays visible on the design
                ' surface in Edit mode.
                If Bootstrapper.IsDesignMode Then Return 1.0
                ' If(...) coalesces the nullable result of ?. to 0 when no discount record is
                ' loaded.
                Return If(DiscountCodeID_DiscountCodeLK?.DiscountCodeValue, 0)
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
            Get
                Dim strVal As String = ""
                If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", strVal) = False Then
                    ' String.Format with "{0}" uses the current culture, so 12.5 becomes "12.5" or
                    ' "12,5" depending on the decimal separator, with no fixed number of decimals.
                    strVal = String.Format("{0}", DiscountCodeID_DiscountCodeValue)
                End If
                Return strVal
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value") 'tblDiscountCode.DiscountCodeValue.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' A genuine discount value of 0 and an unloaded record both give 0
                                ' and hide the field in Edit mode. The two cannot be told apart
                                ' here.
                                If DiscountCodeID_DiscountCodeValue = 0 Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Integer count read from the discount record. A missing record reads as 0.
        ''' </summary>
        <VSEditor("tblDiscountCode", "NoOfUses")> _
        Public ReadOnly Property DiscountCodeID_NoOfUses As Integer ' tblDiscountCode.NoOfUses.Value
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                ' Coalesces Nothing to 0, so NoOfUses is never Nothing for bindings.
                Return If(DiscountCodeID_DiscountCodeLK?.NoOfUses, 0)
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses") 'tblDiscountCode.NoOfUses.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Example: NoOfUses of 5 shows in Edit mode, while 0 hides it,
                                ' whether 0 came from the record or from a missing lookup.
                                If DiscountCodeID_NoOfUses = 0 Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' NoUsed is read the same way as NoOfUses, with design mode returning 1 and a missing
        ''' record giving 0.
        ''' </summary>
        <VSEditor("tblDiscountCode", "NoUsed")> _
        Public ReadOnly Property DiscountCodeID_NoUsed As Integer ' tblDiscountCode.NoUsed.Value
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return If(DiscountCodeID_DiscountCodeLK?.NoUsed, 0)
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_NoUsed", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("NoUsed", "No Used") 'tblDiscountCode.NoUsed.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' A code that has never been used has NoUsed 0, so in Edit mode
                                ' this field stays hidden until the count rises.
                                If DiscountCodeID_NoUsed = 0 Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' A separate Email column on the discount record, distinct from Debtor_Email, with its own
        ''' override keys under the "DiscountCodeID_" prefix.
        ''' </summary>
        <VSEditor("tblDiscountCode", "Email", MaxLength:=100)> _
        Public ReadOnly Property DiscountCodeID_Email As String ' tblDiscountCode.Email.Value
            Get
                If Bootstrapper.IsDesignMode Then Return "(Email Value)"
                ' Nothing when DiscountCodeID_DiscountCodeLK is Nothing.
                Return DiscountCodeID_DiscountCodeLK?.Email
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_Email_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_Email", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("Email", "Email") 'tblDiscountCode.Email.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Email")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' Hidden in Edit mode when the discount record has no email or is
                                ' not loaded.
                                If DiscountCodeID_Email = "" Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid read from the discount record, visible in Edit mode only when a value is
        ''' present.
        ''' </summary>
        <VSEditor("tblDiscountCode", "ServiceType")> _
        Public ReadOnly Property DiscountCodeID_ServiceType As Guid? ' tblDiscountCode.ServiceType.Value
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ' Nothing when the record is missing or the column has no value.
                Return DiscountCodeID_DiscountCodeLK?.ServiceType
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_ServiceType", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type") 'tblDiscountCode.ServiceType.Description
                Return strDsc
            End Get
        End Property

        Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
            Get
                Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Edit
                                ' As with ZendevioContactID, only Nothing hides this field in
                                ' Edit mode.
                                If DiscountCodeID_ServiceType Is Nothing Then Return False Else Return True
                            Case ViewModeEnum.Create
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Nullable Guid read from the discount record through the same null-conditional pattern as
        ''' ServiceType.
        ''' </summary>
        <VSEditor("tblDiscountCode", "ActivitySection")> _
        Public ReadOnly Property DiscountCodeID_ActivitySection As Guid? ' tblDiscountCode.ActivitySection.Value
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return DiscountCodeID_DiscountCodeLK?.ActivitySection
            End Get
        End Property

        ''' <summary>
        ''' The caption falls back to the bare key "ActivitySection" when UserGetLabelDsc with
        ''' "DiscountCodeID_ActivitySection" supplies none.
        ''' </summary>
        Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
            Get
                Dim strDsc As String = ""
                If Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", strDsc) = False Then strDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section") 'tblDiscountCode.ActivitySection.Description
                Return strDsc
            End Get
        End Property

#End Region

    End Class

#End Region
