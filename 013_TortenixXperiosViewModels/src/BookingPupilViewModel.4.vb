' Exposes the fields of a booking pupil record to a data-bound view. Each field has a value
' property that reads and writes the matching member of ItemModel. Alongside it are Label, Visible
' and ToolTip properties, and for some fields an IsChecked or Formatted property. Every setter
' follows the same path: ChangePropertyValue stores the value and reports a change, notifications
' are raised, then the item, its parent collection and this view model are flagged modified and
' PropertyModified is told. Display text is taken from the user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) before falling back to
' XperiosLanguage strings or default formatting.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Drives a check box for the optional Disability7 guid. The getter is true exactly when
    ''' Disability7 holds a value. The setter can only clear the value. Setting True leaves
    ''' Disability7 as it is, so the getter still reads False when there was no value to begin with.
    ''' </summary>
    Public Property Disability7_IsChecked As Boolean
        Get
            Return Me.Disability7.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is captured before any clearing, so PropertyModified receives the
            ' checked state as it was before this call.
            Dim oldValue = Not (Me.Disability7 Is Nothing)
            ' Clearing goes through the Disability7 property setter rather than ItemModel
            ' directly. That way the model is marked modified and the value-level notifications
            ' fire as well.
            If (value = False) Then
                Disability7 = Nothing
            End If
            RaisePropertyChanged(NameOf(Disability7_IsChecked))
            RaisePropertyChanged(NameOf(Disability7_Visible))
            ' This is reported even when the value did not change, for example when setting False
            ' on an already empty field.
            PropertyModified(NameOf(Disability7_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the Disability7 editor. A user-code rule takes priority. With no rule, the
    ''' field is hidden only in Browse mode when it has no value, because an empty read-only field
    ''' has nothing to show.
    ''' </summary>
    Public ReadOnly Property Disability7_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets customisation code force the field shown or hidden by
            ' its field name. The name string must match the one used by that code.
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("Disability7")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' This case has no Return of its own when the field has a value or the mode is not
                ' Browse. VB does not fall through to Case Else, so control leaves the Select and
                ' reaches the Return True below.
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If Disability7 Is Nothing Then
                            Return False
                        End If
                    End If
                ' Any other enum value hides the field.
                Case Else
                    Return False
            End Select

            ' Reached only from the Notspecified case when the field should be shown, for example
            ' in edit mode or in Browse mode with a value present.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Uses the user-defined tooltip when one exists. An empty result, from no tooltip being
    ''' defined, falls back to the language table entry keyed "Disability7_ToolTip" with an English
    ''' default.
    ''' </summary>
    Public ReadOnly Property Disability7_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Disability7")
            If result = "" Then result = XperiosLanguage.GetLanguageString("Disability7_ToolTip", "Enter Disability 7")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name the tblBookingPupil table and the Disability8 field. The value
    ''' is a nullable guid, where Nothing means no selection.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability8")>
    Public Property Disability8 As Guid?
        Get
            ' In design mode a fixed placeholder guid is returned so designers have something to
            ' bind to, and ItemModel is not touched.
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no ItemModel loaded the getter yields Nothing rather than failing, so
                ' bindings see an empty field.
                If Not (ItemModel Is Nothing) Then
                    If (ItemModel.Disability8.HasValue) Then
                        Return ItemModel.Disability8
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' When ItemModel is Nothing the assignment is silently dropped: nothing is stored,
            ' notified or marked. Unlike the string setters, Nothing is accepted here and clears
            ' the guid.
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.Disability8
                ' The setter makes no assignment of its own, so the new value reaches ItemModel
                ' only through ChangePropertyValue. Notifications are raised only when it reports
                ' True. Disability8_Visible is refreshed because Browse-mode visibility depends on
                ' whether a value exists.
                If ChangePropertyValue(ItemModel.Disability8, value, NameOf(ItemModel.Disability8)) Then
                    RaisePropertyChanged(NameOf(Disability8))
                    RaisePropertyChanged(NameOf(Disability8_Visible))
                End If
                ' The modified flags and PropertyModified run whether or not ChangePropertyValue
                ' reported a change. Assigning the same guid therefore still marks the record
                ' dirty.
                ItemModel.MarkAsModified()
                ' The parent list is flagged only while this item is attached to it. A detached
                ' item changes only its own Modified flag.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The value read before ChangePropertyValue is passed as the old value, so
                ' listeners can compare before and after.
                PropertyModified(NameOf(Disability8), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text for Disability8. A user label takes precedence over the language table entry.
    ''' </summary>
    Public ReadOnly Property Disability8_Label() As String
        Get
            Dim result As String = ""
            ' result starts empty and is handed to UserGetLabelDsc to fill. When that call returns
            ' False, the language string keyed "Disability8", with default "Disability 8",
            ' replaces it.
            If UserGetLabelDsc("Disability8", result) = False Then result = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same behaviour as Disability7_IsChecked. Unchecking clears Disability8 through its setter,
    ''' while checking changes nothing.
    ''' </summary>
    Public Property Disability8_IsChecked As Boolean
        Get
            Return Me.Disability8.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Not (Me.Disability8 Is Nothing)
            If (value = False) Then
                Disability8 = Nothing
            End If
            RaisePropertyChanged(NameOf(Disability8_IsChecked))
            RaisePropertyChanged(NameOf(Disability8_Visible))
            PropertyModified(NameOf(Disability8_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for Disability8 follows the same rule as the other fields. The Notspecified path
    ''' in Browse mode hides it while Disability8 is Nothing.
    ''' </summary>
    Public ReadOnly Property Disability8_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("Disability8")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If Disability8 Is Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property Disability8_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Disability8")
            If result = "" Then result = XperiosLanguage.GetLanguageString("Disability8_ToolTip", "Enter Disability 8")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text note. The attribute carries MaxLength 10000, but this setter neither checks nor
    ''' trims the length.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DisabilityNote", MaxLength:=10000)>
    Public Property DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(DisabilityNote Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.DisabilityNote
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored outright, so the note can be emptied with "" but never
            ' set back to Nothing through this property.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.DisabilityNote
                    ' Only the DisabilityNote notification is raised on change. Dependent display
                    ' properties are not refreshed here.
                    If ChangePropertyValue(ItemModel.DisabilityNote, value, NameOf(ItemModel.DisabilityNote)) Then RaisePropertyChanged(NameOf(DisabilityNote))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(DisabilityNote), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DisabilityNote_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DisabilityNote", result) = False Then result = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode the note is hidden when empty. The comparison with "" is a VB string
    ''' comparison, where Nothing equals "", so both a missing and an empty note hide it.
    ''' </summary>
    Public ReadOnly Property DisabilityNote_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("DisabilityNote")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Example: a record with no note loaded has DisabilityNote returning
                        ' Nothing, the comparison is True, and False is returned. In Edit mode
                        ' this test is skipped and the field stays visible.
                        If (Me.DisabilityNote = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DisabilityNote")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DisabilityNote_ToolTip", "Enter Disability Note")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read-only display text for DOB. A user formatter wins. Otherwise the date is shown as day,
    ''' abbreviated month and two-digit year.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue returns True when it has written its own text into result. In
            ' that case the default formatting is skipped entirely.
            If (UserGetFormattedValue("DOB", result) = False) Then
                If (Me.DOB.HasValue) Then
                    ' Formatting uses the current UI culture, so month names follow the user's
                    ' language. In an English culture, 5 March 2010 gives "05-Mar-10". With no
                    ' DOB, result stays "".
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DOB)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Date of birth as a nullable date, where Nothing means unknown.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DOB")>
    Public Property DOB As Date?
        Get
            ' The design-time sample is a string literal that VB converts implicitly to the Date?
            ' return type.
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "01-Jan-2000"
            Else
                If Not (ItemModel Is Nothing) Then
                    If (ItemModel.DOB.HasValue) Then
                        Return ItemModel.DOB
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.DOB
                ' The formatted text and the visibility both depend on DOB, so all three
                ' notifications go out together when the value changes.
                If ChangePropertyValue(ItemModel.DOB, value, NameOf(ItemModel.DOB)) Then
                    RaisePropertyChanged(NameOf(DOB))
                    RaisePropertyChanged(NameOf(DOB_Formatted))
                    RaisePropertyChanged(NameOf(DOB_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(DOB), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DOB_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DOB", result) = False Then result = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Check box for DOB. Unlike the guid check boxes, checking here actively supplies a value.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return Me.DOB.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Not (Me.DOB Is Nothing)
            ' Unchecking goes through the DOB setter, so the model is marked modified and DOB,
            ' DOB_Formatted and DOB_Visible are notified there.
            If (value = False) Then
                DOB = Nothing
            Else
                ' Checking always writes today's date with the time part removed, even when DOB
                ' already holds a date, so ticking an already-ticked box replaces the stored birth
                ' date with today.
                DOB = Now.Date
            End If
            ' These notifications follow the DOB setter's own. One toggle therefore produces
            ' PropertyModified for both DOB and DOB_IsChecked.
            RaisePropertyChanged(NameOf(DOB_IsChecked))
            RaisePropertyChanged(NameOf(DOB_Visible))
            PropertyModified(NameOf(DOB_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The same visibility rule applied to DOB. In Browse mode it is hidden while DOB is Nothing,
    ''' whether never set or cleared by unchecking.
    ''' </summary>
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("DOB")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If DOB Is Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DOB, taken from user code when it is non-empty, otherwise from the "DOB_ToolTip"
    ''' language key.
    ''' </summary>
    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DOB")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter DOB")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Doctor's address as free text. The attribute records MaxLength 1000, which this code does
    ''' not enforce.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DoctorsAddress", MaxLength:=1000)>
    Public Property DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(DoctorsAddress Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.DoctorsAddress
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' As with every string field here, a Nothing assignment does nothing at all, including
            ' no modified flags. An empty string is stored normally.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.DoctorsAddress
                    If ChangePropertyValue(ItemModel.DoctorsAddress, value, NameOf(ItemModel.DoctorsAddress)) Then RaisePropertyChanged(NameOf(DoctorsAddress))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(DoctorsAddress), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DoctorsAddress_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DoctorsAddress", result) = False Then result = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Browse-mode rule hides the address when it is Nothing or "". Hide and Show from user
    ''' code override this in every mode.
    ''' </summary>
    Public ReadOnly Property DoctorsAddress_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("DoctorsAddress")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Reading DoctorsAddress in design mode returns the sample text, so the
                        ' field is visible at design time.
                        If (Me.DoctorsAddress = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property DoctorsAddress_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DoctorsAddress")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DoctorsAddress_ToolTip", "Enter Doctors Address")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Doctor's name as free text, with MaxLength 256 declared on the attribute. It follows the
    ''' same read, write and flag pattern as the address.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DoctorsName", MaxLength:=256)>
    Public Property DoctorsName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(DoctorsName Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.DoctorsName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.DoctorsName
                    If ChangePropertyValue(ItemModel.DoctorsName, value, NameOf(ItemModel.DoctorsName)) Then RaisePropertyChanged(NameOf(DoctorsName))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(DoctorsName), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DoctorsName_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DoctorsName", result) = False Then result = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            Return result
        End Get
    End Property

    Public ReadOnly Property DoctorsName_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("DoctorsName")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If (Me.DoctorsName = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property DoctorsName_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DoctorsName")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DoctorsName_ToolTip", "Enter Doctors Name")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Doctor's surgery as free text, with MaxLength 256 declared. It uses the same null-ignoring
    ''' setter and Browse-mode emptiness rule as the other strings.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DoctorsSurgery", MaxLength:=256)>
    Public Property DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(DoctorsSurgery Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.DoctorsSurgery
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.DoctorsSurgery
                    If ChangePropertyValue(ItemModel.DoctorsSurgery, value, NameOf(ItemModel.DoctorsSurgery)) Then RaisePropertyChanged(NameOf(DoctorsSurgery))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(DoctorsSurgery), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DoctorsSurgery_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DoctorsSurgery", result) = False Then result = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            Return result
        End Get
    End Property

    Public ReadOnly Property DoctorsSurgery_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("DoctorsSurgery")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If (Me.DoctorsSurgery = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property DoctorsSurgery_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DoctorsSurgery")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DoctorsSurgery_ToolTip", "Enter Doctors Surgery")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Doctor's telephone number, held as a string so that any formatting the user types is kept.
    ''' MaxLength 20 is declared but not checked here.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DoctorsTelNo", MaxLength:=20)>
    Public Property DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(DoctorsTelNo Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.DoctorsTelNo
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is skipped before ItemModel is checked, so neither a missing value nor a
            ' missing model marks anything modified.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.DoctorsTelNo
                    If ChangePropertyValue(ItemModel.DoctorsTelNo, value, NameOf(ItemModel.DoctorsTelNo)) Then RaisePropertyChanged(NameOf(DoctorsTelNo))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(DoctorsTelNo), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DoctorsTelNo_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DoctorsTelNo", result) = False Then result = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            Return result
        End Get
    End Property

    Public ReadOnly Property DoctorsTelNo_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("DoctorsTelNo")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' An empty or Nothing number hides the field in Browse mode only.
                        If (Me.DoctorsTelNo = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property DoctorsTelNo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DoctorsTelNo")
            If result = "" Then result = XperiosLanguage.GetLanguageString("DoctorsTelNo_ToolTip", "Enter Doctors Tel No")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Name of the pupil's education establishment, with MaxLength 128 declared. It follows the
    ''' standard string field pattern.
    ''' </summary>
    <VSEditor("tblBookingPupil", "EducationEstablishment", MaxLength:=128)>
    Public Property EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(EducationEstablishment Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.EducationEstablishment
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.EducationEstablishment
                    If ChangePropertyValue(ItemModel.EducationEstablishment, value, NameOf(ItemModel.EducationEstablishment)) Then RaisePropertyChanged(NameOf(EducationEstablishment))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(EducationEstablishment), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property EducationEstablishment_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EducationEstablishment", result) = False Then result = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return result
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("EducationEstablishment")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If (Me.EducationEstablishment = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("EducationEstablishment")
            If result = "" Then result = XperiosLanguage.GetLanguageString("EducationEstablishment_ToolTip", "Enter Education Establishment")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Email address as plain text. No format validation happens in this property, and MaxLength
    ''' 100 is only declared on the attribute.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(Email Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.Email
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.Email
                    If ChangePropertyValue(ItemModel.Email, value, NameOf(ItemModel.Email)) Then RaisePropertyChanged(NameOf(Email))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(Email), oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Email", result) = False Then result = XperiosLanguage.GetLanguageString("Email", "Email")
            Return result
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("Email")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Example: in Browse mode with Email "" or Nothing, this returns False,
                        ' while a value such as "x" falls through to Return True.
                        If (Me.Email = "") Then Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Email")
            If result = "" Then result = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Ethnic group as a nullable guid. It behaves like Disability8: Nothing clears it and the
    ''' visibility is refreshed when it changes.
    ''' </summary>
    <VSEditor("tblBookingPupil", "EthnicGroup")>
    Public Property EthnicGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (ItemModel Is Nothing) Then
                    If (ItemModel.EthnicGroup.HasValue) Then
                        Return ItemModel.EthnicGroup
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is lost without any notification or modified flag.
            If Not (ItemModel Is Nothing) Then
                Dim oldValue = ItemModel.EthnicGroup
                If ChangePropertyValue(ItemModel.EthnicGroup, value, NameOf(ItemModel.EthnicGroup)) Then
                    RaisePropertyChanged(NameOf(EthnicGroup))
                    RaisePropertyChanged(NameOf(EthnicGroup_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(EthnicGroup), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicGroup_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EthnicGroup", result) = False Then result = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Check box for EthnicGroup. It reads True while a value exists, and setting False clears the
    ''' value through the EthnicGroup setter.
    ''' </summary>
    Public Property EthnicGroup_IsChecked As Boolean
        Get
            Return Me.EthnicGroup.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Not (Me.EthnicGroup Is Nothing)
            If (value = False) Then
                ' Only unchecking changes data. Setting True leaves EthnicGroup untouched, so a
                ' selection has to be made through EthnicGroup itself.
                EthnicGroup = Nothing
            End If
            RaisePropertyChanged(NameOf(EthnicGroup_IsChecked))
            RaisePropertyChanged(NameOf(EthnicGroup_Visible))
            PropertyModified(NameOf(EthnicGroup_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' EthnicGroup visibility follows the same rule as the other nullable fields: user code first,
    ''' then Browse mode hides it when there is no value.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            Dim ucValue As CheckVisibilityEnum = UserCodeCheckVisibility("EthnicGroup")
            Select Case ucValue
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If EthnicGroup Is Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("EthnicGroup")
            If result = "" Then result = XperiosLanguage.GetLanguageString("EthnicGroup_ToolTip", "Enter Ethnic Group")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Self-described ethnicity as free text, declared with MaxLength 30. The setter ignores
    ''' Nothing and does not enforce the length.
    ''' </summary>
    <VSEditor("tblBookingPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public Property EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' If system has been initialised for design mode, return some suitable value
                Return "(EthnicitySelfIdentify Value)"
            Else
                If Not (ItemModel Is Nothing) Then
                    Return ItemModel.EthnicitySelfIdentify
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' The old value is read only once Nothing and a missing ItemModel have been ruled out,
            ' so PropertyModified is never reached on those paths.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim oldValue = ItemModel.EthnicitySelfIdentify
                    If ChangePropertyValue(ItemModel.EthnicitySelfIdentify, value, NameOf(ItemModel.EthnicitySelfIdentify)) Then RaisePropertyChanged(NameOf(EthnicitySelfIdentify))
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified(NameOf(EthnicitySelfIdentify), oldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for EthnicitySelfIdentify. A user-supplied label wins, otherwise the
    ''' "EthnicitySelfIdentify" language key is used with its English default.
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EthnicitySelfIdentify", result) = False Then result = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return result
        End Get
    End Property

End Class
