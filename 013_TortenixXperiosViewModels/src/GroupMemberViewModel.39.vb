' Supplies read-only display properties for columns of the subject, subsidy and VAT code records
' linked to a group member, plus captions and visibility for remission and archive fields, and one
' writable diary-loaded flag. Each value property reads through a lookup object
' (Subject_SubjectLK, Subsidy_SubsidyLK or VATCode_VATCodeLK) with the null-conditional operator,
' and returns a fixed value without touching that object while Bootstrapper.IsDesignMode is set.
' Each caption property first asks UserGetLabelDsc for an override keyed by the property's base
' name, and only then falls back to XperiosLanguage.GetLanguageString. Each visibility property
' first asks UserCodeCheckVisibility; most then fall back on the shared ViewMode, some also
' testing whether the matching value is empty, Nothing or zero.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Data

''' <summary>
''' The ViewModel class for the tklv_GroupMember entity.
''' </summary>
Partial Public Class GroupMemberViewModel
   
#Region " Calculated / Read Only Properties "  ' The Place that all the base property code lives.

    ''' <summary>
    ''' Caption for the remission To School Year field. strRet starts empty; if UserGetLabelDsc
    ''' reports False, the language lookup with key "ToSchoolYear" and fallback "To School Year"
    ''' supplies the text, and if it reports True, strRet is returned as that call left it.
    ''' Subsidy_ToSchoolYear_Label reads the same language key, so changing that translation moves
    ''' both captions unless one has its own user override.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim strRet = String.Empty
            ' The override key is a hard-coded literal, not derived from the property name, so
            ' renaming the property does not rename the key.
            If Not UserGetLabelDsc("Remission_ToSchoolYear", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility is settled in two stages: a Hide or Show result from UserCodeCheckVisibility for
    ''' "Remission_ToSchoolYear" wins outright; any other result drops to ViewMode, where Add, Edit
    ''' and View all show the field.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Reached for every CheckVisibilityEnum result other than Hide and Show.
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        ' Any ViewMode outside Add, Edit and View, including any further
                        ' TableViewMode member, hides the field.
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the shared language key "Archive", which the Subject, Subsidy and VATCode archive
    ''' captions also read; only the override key "Remission_Archive" is particular to this caption,
    ''' so a wording for this field alone has to come through UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Remission_Archive", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' No value is tested here: without a user-code decision the field shows in Add, Edit and View
    ''' whatever the record holds.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Description of the related subject, read through Subject_SubjectLK; in design mode fixed
    ''' text is returned before the lookup is touched.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            ' Gives Nothing rather than throwing when Subject_SubjectLK is Nothing;
            ' Subject_SubjectDsc_Visible depends on VB treating that Nothing as equal to "".
            Return Subject_SubjectLK?.SubjectDsc
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subject_SubjectDsc"; the language fallback uses key "SubjectDsc" with the
    ''' default text "Subject".
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subject_SubjectDsc", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Without a user-code decision the field shows in Add, Edit or View only when
    ''' Subject_SubjectDsc is non-empty. VB string equality treats Nothing and "" alike, so with no
    ''' subject lookup the comparison is True and the field hides, while a description such as
    ''' "Maths" shows it. In design mode the fixed text is non-empty, so the field shows.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            ' The same emptiness test is repeated in the Edit and View branches; a
                            ' change to the rule has to be made in all three.
                            If Subject_SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If Subject_SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If Subject_SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Typed Guid? so a missing Subject_SubjectLK, or a subject with no resource group, surfaces as
    ''' Nothing, which is what Subject_ResourceGroup_Visible tests. In design mode a Guid parsed
    ''' from a fixed literal is returned instead.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Subject_SubjectLK?.ResourceGroup
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subject_ResourceGroup"; language key "ResourceGroup" with default text
    ''' "Resource Group".
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subject_ResourceGroup", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Tests Is Nothing rather than an empty string: with no lookup, or a lookup whose
    ''' ResourceGroup is Nothing, the field hides in Add, Edit and View. The design-mode Guid is a
    ''' value, not Nothing, so the field shows in the designer.
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If Subject_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If Subject_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If Subject_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Another reader of the shared "Archive" language key; the override key "Subject_Archive" is
    ''' what separates it from the remission, subsidy and VAT code archive captions.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subject_Archive", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Unlike the subject description and resource-group rules above, this reads no subject value,
    ''' so it shows in Add, Edit and View even when Subject_SubjectLK is Nothing.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Short subsidy description. Every Subsidy_ value property below reads Subsidy_SubsidyLK
    ''' afresh on each get, so each read reflects whichever object that property holds at the moment
    ''' of the call.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            Return Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SubsidyDsc"; language key "SubsidyDsc" with default text "Subsidy".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyDsc", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Reads Subsidy_SubsidyDsc, and so Subsidy_SubsidyLK, once per call. Only Nothing or "" hides
    ''' the field; whitespace such as " " is not equal to "" and still shows it in Add, Edit and
    ''' View.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If Subsidy_SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If Subsidy_SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If Subsidy_SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Long description of the same subsidy; the attribute gives it MaxLength 500 against 50 for
    ''' Subsidy_SubsidyDsc. Design mode returns its own fixed text.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            Return Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property

    ''' <summary>
    ''' Language key "SubsidyFullDsc" with default text "Subsidy Full".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyFullDsc", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Decided independently of Subsidy_SubsidyDsc: a subsidy with a long description but an empty
    ''' short one shows this field and hides the short one.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If Subsidy_SubsidyFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If Subsidy_SubsidyFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If Subsidy_SubsidyFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike Subject_ResourceGroup this is declared as a non-nullable Guid, and
    ''' Subsidy_SchoolID_Visible does not test its value.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Subsidy_SubsidyLK?.SchoolID
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SchoolID"; language key "SchoolID" with default text "School ID".
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SchoolID", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Shown in Add, Edit and View whatever school the subsidy holds, since no value test is made
    ''' here.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single-character type code (MaxLength 1). The codes this class recognises are "P" and "V",
    ''' which Subsidy_SubsidyType_Formatted turns into text. Design mode returns "P", so the
    ''' formatted text there reads Percentage Subsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property

    ''' <summary>
    ''' A UserGetFormattedValue override wins; otherwise Nothing becomes "", "P" becomes Percentage
    ''' Subsidy and "V" becomes Value Subsidy. The display strings are literals, not language
    ''' lookups, so they do not follow XperiosLanguage as the captions do.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim strRet = String.Empty
            If Not UserGetFormattedValue("Subsidy_SubsidyType", strRet) Then
                ' Nothing yields empty text, the same result an unrecognised code reaches through
                ' the empty Case Else.
                If Subsidy_SubsidyType Is Nothing Then
                    strRet = ""
                Else
                    Select Case Subsidy_SubsidyType
                        Case "P"
                            strRet = "Percentage Subsidy"
                        Case "V"
                            strRet = "Value Subsidy"
                        ' Unrecognised codes leave strRet at String.Empty rather than showing the
                        ' raw code; "X", for example, displays as blank text.
                        Case Else
                    End Select
                End If
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SubsidyType"; language key "SubsidyType" with default text "Subsidy
    ''' Type".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyType", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not the formatted text: "X" is non-empty, so the field shows in Add,
    ''' Edit and View even though Subsidy_SubsidyType_Formatted renders it blank.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If Subsidy_SubsidyType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If Subsidy_SubsidyType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If Subsidy_SubsidyType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Percentage Subsidy choice for the type field. It ignores ViewMode and the
    ''' current code: unless user code answers Hide it is True in every mode, including modes in
    ''' which Subsidy_SubsidyType_Visible returns False.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Value Subsidy choice under its own key "Subsidy_SubsidyType_ValueSubsidy";
    ''' the two choices are decided separately, so user code can hide one while the other stays.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Return True
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Subsidy amount held as Single. Design mode returns 1, which is non-zero, so
    ''' Subsidy_SubsidyValue_Visible shows the field in the designer.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Subsidy_SubsidyLK?.SubsidyValue
        End Get
    End Property

    ''' <summary>
    ''' Without a user override the number goes through String.Format with no format string, so the
    ''' current culture picks the decimal separator: 12.5 becomes "12.5" or "12,5". No percent sign
    ''' or currency symbol is added whichever type code the subsidy holds.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim strRet = String.Empty
            If Not UserGetFormattedValue("Subsidy_SubsidyValue", strRet) Then
                strRet = String.Format("{0}", Subsidy_SubsidyValue)
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SubsidyValue"; language key "SubsidyValue" with default text "Subsidy
    ''' Value".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyValue", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' A zero amount hides the field in Add, Edit and View. The test is exact equality on a Single,
    ''' so 0 hides it while 0.0001 still shows it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If Subsidy_SubsidyValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If Subsidy_SubsidyValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If Subsidy_SubsidyValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First of three Covers flags read from Subsidy_SubsidyLK as Boolean; design mode returns
    ''' False for each.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SubsidyCoversOutOfSchoolActivity"; the language fallback spells the
    ''' caption out in full.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags get no value test, since False is a real answer: the field shows in Add, Edit
    ''' and View whatever the flag holds.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second Covers flag; each flag is read and shown on its own, with no rule in this class tying
    ''' the three together.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Subsidy_SubsidyLK?.SubsidyCoversTuition
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SubsidyCoversTuition"; language key "SubsidyCoversTuition".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversTuition", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage rule as the other flags: user code first, then Add, Edit and View show the
    ''' field and other modes hide it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Third Covers flag, read the same way as the other two.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Subsidy_SubsidyLK?.SubsidyCoversHire
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_SubsidyCoversHire"; language key "SubsidyCoversHire" with default text
    ''' "Subsidy Covers Hire".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversHire", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' No value test, so the field shows in Add, Edit and View whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Starting school year as a Byte, so values run from 0 to 255; it is read independently of
    ''' Subsidy_ToSchoolYear. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Subsidy_SubsidyLK?.FromSchoolYear
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_FromSchoolYear"; language key "FromSchoolYear" with default text "From
    ''' School Year".
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_FromSchoolYear", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Unlike Subsidy_SubsidyValue, a year of 0 does not hide this field; only user code or a
    ''' ViewMode outside Add, Edit and View does.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Ending school year as a Byte, 0 to 255; design mode returns 1, the same as the starting
    ''' year.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Subsidy_SubsidyLK?.ToSchoolYear
        End Get
    End Property

    ''' <summary>
    ''' Shares the language key "ToSchoolYear" with Remission_ToSchoolYear_Label; only the override
    ''' key "Subsidy_ToSchoolYear" tells them apart.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_ToSchoolYear", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Shown in Add, Edit and View whatever year is held, since no value is tested.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean limit flag from Subsidy_SubsidyLK; design mode returns False.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Subsidy_SubsidyLK?.LimitToOne
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_LimitToOne"; language key "LimitToOne" with default text "Limit To
    ''' One".
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_LimitToOne", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' No value test: True and False both leave the field visible in Add, Edit and View.
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag from Subsidy_SubsidyLK; design mode returns False.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Subsidy_SubsidyLK?.OfferApplicants
        End Get
    End Property

    ''' <summary>
    ''' Override key "Subsidy_OfferApplicants"; language key "OfferApplicants" with default text
    ''' "Offer Applicants".
    ''' </summary>
    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_OfferApplicants", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other subsidy flags; only a Hide from user code or another ViewMode hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fourth reader of the shared "Archive" language key, told apart from the others by the
    ''' override key "Subsidy_Archive".
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("Subsidy_Archive", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Reads no subsidy value, so it shows in Add, Edit and View even when Subsidy_SubsidyLK is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' VAT code description through VATCode_VATCodeLK, MaxLength 30; Nothing when no VAT code
    ''' lookup is loaded.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
            Return VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    ''' <summary>
    ''' Override key "VATCode_VATCodeDsc"; language key "VATCodeDsc" whose default text is
    ''' "VATCode", without a space.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Nothing or "" hides the field in Add, Edit and View; any other text, including the
    ''' design-mode text, shows it.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If VATCode_VATCodeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If VATCode_VATCodeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If VATCode_VATCodeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' VAT rate as Decimal; design mode returns 1, which keeps VATCode_VATRate_Visible True in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return VATCode_VATCodeLK?.VATRate
        End Get
    End Property

    ''' <summary>
    ''' Without a user override, String.Format with no format string keeps the Decimal's stored
    ''' scale, so 20.00 formats as "20.00" while 20 formats as "20", with the current culture's
    ''' decimal separator.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim strRet = String.Empty
            If Not UserGetFormattedValue("VATCode_VATRate", strRet) Then
                strRet = String.Format("{0}", VATCode_VATRate)
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Override key "VATCode_VATRate"; language key "VATRate" with the same text as the default.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("VATCode_VATRate", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' A zero rate hides the field in Add, Edit and View: 0.00 equals 0 as a Decimal and hides,
    ''' while 5 shows. A zero-rated code therefore shows no rate field unless user code answers
    ''' Show.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If VATCode_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If VATCode_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If VATCode_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' External reference of the VAT code, MaxLength 30, read through VATCode_VATCodeLK like the
    ''' description.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
            Return VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property

    ''' <summary>
    ''' Override key "VATCode_VATCodeRef"; language key "VATCodeRef" with default text "VATCode
    ''' Ref".
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("VATCode_VATCodeRef", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Tested apart from the description: a code with a description but no reference shows the
    ''' description field and hides this one.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            If VATCode_VATCodeRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.Edit
                            If VATCode_VATCodeRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.TableViewMode.View
                            If VATCode_VATCodeRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Last reader of the shared "Archive" language key; the override key "VATCode_Archive" keeps
    ''' it separate from the other three archive captions.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim strRet = String.Empty
            If Not UserGetLabelDsc("VATCode_Archive", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Reads no VAT code value, so it shows in Add, Edit and View even when VATCode_VATCodeLK is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else
                    '-- not specified for the UserCode property
                    Select Case ViewMode
                        Case TortenixCoreEnums.TableViewMode.Add
                            Return True
                        Case TortenixCoreEnums.TableViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.TableViewMode.View
                            Return True
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property

#End Region  ' The Place that all the base property code lives.

#Region " User Modificatons Allowed Here "  ' This is the Place that you can add your own property code or override property code.

    ''' <summary>
    ''' The GroupMemberDiary viewmodel can load the diary for a Member of the Group.
    ''' </summary>
    ''' <returns></returns>
    Public Property IsPupilDiaryLoaded As Boolean
        Get
            ' Returns the backing field directly; nothing is loaded or checked when the flag is
            ' read.
            Return m_IsPupilDiaryLoaded
        End Get
        Set
            ' ChangePropertyValue is given the backing field and the new value, and
            ' PropertyChanged is raised only on calls where it returns True. NameOf keeps the
            ' notified name in step with the property if it is renamed.
            If ChangePropertyValue(m_IsPupilDiaryLoaded, value, String.Empty) Then
                RaisePropertyChanged(NameOf(IsPupilDiaryLoaded))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing field for IsPupilDiaryLoaded; as a Boolean it starts False, so the diary counts as
    ''' not loaded until the setter changes it.
    ''' </summary>
    Private m_IsPupilDiaryLoaded As Boolean

#End Region  ' This is the Place that you can add your own property code or override property code.

End Class
