' Exposes one ReportPupil_SendNotificationsModel row to a bound screen. Each getter reads the
' row's model through ItemModel. Each setter writes through ChangePropertyValue, then marks the
' model, the row and, when attached, its ParentCollection as modified, and passes the previous
' value to PropertyModified. The per-field Label, Visible and ToolTip properties try user
' overrides first (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip), then fall back
' to a language string, a ViewMode rule or "Enter" text. The constructor assigns no model, so
' until one is set, getters return Nothing or defaults and the field setters do nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' View model for one pupil notification row. Each field reads and writes through ItemModel and has
''' _Label, _Visible and _ToolTip companions for the screen to bind to.
''' </summary>
Public Class ReportPupil_SendNotificationsViewModel : Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

    ' Properties

    <VSEditor("tblPupil", "Adult")>
    Public Property [Adult]() As Boolean
        Get
            ' The designer preview gets a fixed value before ItemModel is read.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' The value is read from the model on every call and nothing is cached here, so a
                ' change made directly on ItemModel shows at the next read.
                Return ItemModel.[Adult]
            Else
                ' Nothing converts to the Boolean default, so a row with no model reads as False
                ' rather than null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            ' With no model assigned, the whole setter is skipped: no notification, no modified
            ' marks and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The old value is taken before the change so that PropertyModified receives what
                ' the field held beforehand.
                Dim pValue = ItemModel.[Adult]
                ' Change notification is raised only when ChangePropertyValue reports a change.
                If ChangePropertyValue(Of Boolean)(ItemModel.[Adult], value, "Adult") Then
        ' Only "Adult" is raised. Adult_Visible reads no field value in its own code, so this
        ' setter has nothing else to refresh.
        RaisePropertyChanged("Adult")
    End If
    ' These marking steps sit outside the If. A set to the same value still marks the record, this
    ' view model and, when attached, the list as modified.
    ItemModel.MarkAsModified()
    ' Only attached rows flag ParentCollection; a detached row leaves the list's Modified state
    ' alone.
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' The third argument is True in every setter of this class. pValue holds the value from before
    ' the set, so a same-value set reports an old value equal to the new one.
    PropertyModified("Adult", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [Adult_Label]() As String
        Get
            ' dsc starts as "" and goes to UserGetLabelDsc with the key. When that call returns
            ' True, whatever dsc then holds becomes the label, even if it is still "".
            Dim dsc = ""
            ' A user-defined label, when UserGetLabelDsc reports one, takes priority over the
            ' language lookup.
            If Not UserGetLabelDsc("Adult", dsc) Then
                ' The lookup gets the key and the readable text. For the other fields the text is
                ' the spaced form, such as "Business Email Address" for BusinessEmailAddress.
                dsc = XperiosLanguage.GetLanguageString ("Adult","Adult") 
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility is worked out on each read and not stored. A bound screen sees a change only when
    ''' "Adult_Visible" is raised, and no setter in this class raises it.
    ''' </summary>
    Public ReadOnly Property [Adult_Visible]() As Boolean
        Get
    ' A user-code result of FALSE or TRUE overrides the view mode. Only DEFAULT falls through to
    ' the mode rules below.
    Select Case UserCodeCheckVisibility("Adult")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        ' With no mode-specific case, Adult is shown in every view mode under DEFAULT.
        Select Case ViewMode 
            Case Else
                Return True
            End Select
    End Select
    ' This is reached only when UserCodeCheckVisibility returns a value outside the three handled
    ' cases.
    Return False
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is rebuilt on each read from the key passed to UserDefinedToolTip, which here
    ''' matches the property name.
    ''' </summary>
    Public ReadOnly Property [Adult_ToolTip]() As String
        Get
    ' An empty user-defined tooltip falls back to the generic "Enter Adult" text.
    Dim udt = UserDefinedToolTip("Adult")
    ' The VB = test treats Nothing as equal to "", so an override that comes back as Nothing also
    ' takes the fallback.
    If udt = "" Then
        ' For example, with no override this returns "Enter Adult". The key is joined without a
        ' space, so a key such as "BusinessName" gives "Enter BusinessName".
        udt = "Enter " & "Adult"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' The attribute links this field to tblConfiguration with MaxLength 128. This setter's own
    ''' code does no length check and hands the value to ChangePropertyValue as given.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessEmailAddress", MaxLength:=128)>
    Public Property [BusinessEmailAddress]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In the designer preview a bracketed placeholder stands in for the address, and
                ' the model is not read.
                Return "(EmailAddress Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[BusinessEmailAddress]
            Else
                ' A String can be Nothing, so a row without a model reads as Nothing.
                ' BusinessEmailAddress_Visible treats that the same as "".
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored. String fields can be set to "" but never to Nothing
            ' through this setter.
            If value Is Nothing Then Return
            ' The Nothing guard has already returned by this point, so this branch sees only
            ' non-Nothing strings, including "".
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[BusinessEmailAddress]
                ' Both the write to the model's field and the notification depend on
                ' ChangePropertyValue returning True.
                If ChangePropertyValue(Of String)(ItemModel.[BusinessEmailAddress], value, "BusinessEmailAddress") Then
        RaisePropertyChanged("BusinessEmailAddress")
    End If
    ItemModel.MarkAsModified()
    ' ParentCollection is the cast of ParentListCollection. Attached is set together with it in
    ' the constructor, and both decide whether the list gets flagged.
    If Attached Then ParentCollection.Modified = True
    ' This is the row's own Modified flag, which is separate from the collection's.
    Modified = True
    ' For example, changing "old" to "new" reports pValue "old". Setting "new" again still runs
    ' this call, with pValue "new".
    PropertyModified("BusinessEmailAddress", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [BusinessEmailAddress_Label]() As String
        Get
            Dim dsc = ""
            ' The label key is the property name; only some tooltips use a different key.
            If Not UserGetLabelDsc("BusinessEmailAddress", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("BusinessEmailAddress","Business Email Address") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [BusinessEmailAddress_Visible]() As Boolean
        Get
    ' User code is asked with the property name as key, the same key used by the label lookup.
    Select Case UserCodeCheckVisibility("BusinessEmailAddress")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            ' In Normal mode an empty field is hidden; every other view mode shows it even when
            ' empty.
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' The VB string = operator treats Nothing and "" as equal, so a missing address
                ' and an empty one both hide the field.
                If [BusinessEmailAddress] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    ' As in Adult_Visible, a result outside the three handled cases hides the field.
    Return False
        End Get
    End Property
    Public ReadOnly Property [BusinessEmailAddress_ToolTip]() As String
        Get
    ' The tooltip is keyed on "EmailAddress", not on the property name, so an override for that
    ' key appears here.
    Dim udt = UserDefinedToolTip("EmailAddress")
    If udt = "" Then
        ' For example, without an override this reads "Enter EmailAddress", not "Enter
        ' BusinessEmailAddress".
        udt = "Enter " & "EmailAddress"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblConfiguration with MaxLength 128, the same as BusinessEmailAddress.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property [BusinessName]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder appears only while Bootstrapper.IsDesignMode is set, and the
                ' model is not read then.
                Return "(BusinessName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[BusinessName]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' For example, setting "" is accepted and clears a non-empty name, raising the change.
            ' Setting Nothing leaves the name and every modified flag as they were.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[BusinessName]
                ' PropertyChanged is raised only for the field itself, so BusinessName_Visible is
                ' not refreshed when the name becomes empty or non-empty.
                If ChangePropertyValue(Of String)(ItemModel.[BusinessName], value, "BusinessName") Then
        RaisePropertyChanged("BusinessName")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' pValue is the name read before ChangePropertyValue ran, so it is the value being replaced.
    PropertyModified("BusinessName", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [BusinessName_Label]() As String
        Get
            Dim dsc = ""
            ' A user label wins. Otherwise the text comes from the language lookup, with "Business
            ' Name" as the readable form.
            If Not UserGetLabelDsc("BusinessName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("BusinessName","Business Name") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [BusinessName_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("BusinessName")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' For example, a name of "" or Nothing hides the field in Normal mode. A single
                ' space is not equal to "", so it keeps the field shown.
                If [BusinessName] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [BusinessName_ToolTip]() As String
        Get
    ' The tooltip is keyed on the property name itself, unlike BusinessEmailAddress and
    ' BusinessTelNo.
    Dim udt = UserDefinedToolTip("BusinessName")
    If udt = "" Then
        udt = "Enter " & "BusinessName"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' MaxLength here is 20, lower than the 128 used for the business name and email.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessTelNo", MaxLength:=20)>
    Public Property [BusinessTelNo]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The preview shows "(TelNo Value)" in place of a number.
                Return "(TelNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[BusinessTelNo]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing number is ignored. Only "" can empty the field through this setter.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[BusinessTelNo]
                If ChangePropertyValue(Of String)(ItemModel.[BusinessTelNo], value, "BusinessTelNo") Then
        RaisePropertyChanged("BusinessTelNo")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' The same marking sequence as the other setters runs whether or not the number changed.
    PropertyModified("BusinessTelNo", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [BusinessTelNo_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("BusinessTelNo", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("BusinessTelNo","Business Tel No") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [BusinessTelNo_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("BusinessTelNo")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' A missing number and "" both hide the field in Normal mode; any other mode shows
                ' it.
                If [BusinessTelNo] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [BusinessTelNo_ToolTip]() As String
        Get
    ' The tooltip is keyed on "TelNo", not on BusinessTelNo.
    Dim udt = UserDefinedToolTip("TelNo")
    If udt = "" Then
        ' For example, without an override this reads "Enter TelNo".
        udt = "Enter " & "TelNo"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Unlike PupilID and ReportPupil, this Guid is nullable, so "no contact" is held as null
    ''' rather than as a default Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public Property [Contact1ID]() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The parsed Guid is wrapped into the nullable, so in the preview
                ' Contact1ID.HasValue is True and Contact1ID_IsChecked reads as checked.
                Return System.Guid.Parse ("00000000-0000-0000-0000-000000000000") 
            ElseIf ItemModel IsNot Nothing Then
                Dim at = ItemModel.[Contact1ID]
                ' Both branches return the same nullable. A missing ID stays null and does not
                ' become a default Guid.
                If at.HasValue Then
                    Return at
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' There is no Nothing guard here, so setting Nothing is how the link is cleared; it
            ' reaches ChangePropertyValue as a null value.
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[Contact1ID]
                ' ChangePropertyValue works on Nullable(Of Guid), so a change between null and a
                ' Guid counts as a change in either direction.
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.[Contact1ID], value, "Contact1ID") Then
        RaisePropertyChanged("Contact1ID")
        ' Contact1ID_Visible depends on whether Contact1ID has a value, so it is re-raised
        ' together with the ID.
        RaisePropertyChanged("Contact1ID_Visible")
    End If
    ' The model is marked even when the ID stays the same, as in the other setters.
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' pValue may itself be null, so linking a first contact reports a null old value to
    ' PropertyModified.
    PropertyModified("Contact1ID", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [Contact1ID_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("Contact1ID", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("Contact1ID","Contact 1ID") 
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Reading this calls the Contact1ID getter. With no model it reads False, and in design mode
    ''' it follows the placeholder Guid.
    ''' </summary>
    Public Property [Contact1ID_IsChecked]() As Boolean
        Get
            ' Checked means a contact ID is present; no separate flag is stored.
            Return Contact1ID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' HasValue is read before the assignment so PropertyModified gets the previous checked
            ' state.
            Dim pValue As Boolean = Contact1ID.HasValue
            If value Then
                If Not Contact1ID.HasValue Then Contact1ID = Nothing
            Else
                ' Unchecking assigns Nothing through the Contact1ID setter, which clears the ID
                ' when a model is present and does nothing without one.
                Contact1ID = Nothing
            End If
            ' The assignment above goes through the Contact1ID setter, which, when it runs, has already
            ' marked the record. These lines only report the flag and the visibility that depends on it.
            RaisePropertyChanged("Contact1ID_IsChecked")
            ' In Normal mode Contact1ID_Visible depends on HasValue, so it is raised again here
            ' even though the Contact1ID setter may already have raised it.
            RaisePropertyChanged("Contact1ID_Visible")
            ' This runs even with no model, unlike the field setters. For example, unchecking a
            ' row with a linked contact reports pValue True, and unchecking one with none reports
            ' False.
            PropertyModified("Contact1ID_IsChecked", pValue, True)
        End Set
    End Property
    Public ReadOnly Property [Contact1ID_Visible]() As Boolean
        Get
    ' A user-code FALSE or TRUE decides visibility regardless of whether a contact is linked.
    Select Case UserCodeCheckVisibility("Contact1ID")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
	        Case TortenixCoreEnums.ViewModeEnum.Normal
	            ' In Normal mode the field is hidden when no contact is linked.
	            If Not Contact1ID.HasValue Then
	                Return False
	            Else
	                Return True
	            End If
	        Case Else
	            Return True
        End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [Contact1ID_ToolTip]() As String
        Get
    Dim udt = UserDefinedToolTip("Contact1ID")
    If udt = "" Then
        ' For example, without an override this reads "Enter Contact1ID".
        udt = "Enter " & "Contact1ID"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Both contact emails allow 100 characters, against 128 for the business and service-type
    ''' emails.
    ''' </summary>
    <VSEditor("tblContact", "ParentGuardianEmail", MaxLength:=100)>
    Public Property [ParentGuardianEmail]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "(Email Value)" is shared with PupilEmail, so both previews show the same text.
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ParentGuardianEmail]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with the other strings, Nothing is dropped here before the model is checked.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ParentGuardianEmail]
                If ChangePropertyValue(Of String)(ItemModel.[ParentGuardianEmail], value, "ParentGuardianEmail") Then
        RaisePropertyChanged("ParentGuardianEmail")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' The old address goes to PropertyModified even when the new one is identical.
    PropertyModified("ParentGuardianEmail", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ParentGuardianEmail_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ParentGuardianEmail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ParentGuardianEmail","Parent Guardian Email") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ParentGuardianEmail_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ParentGuardianEmail")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' For example, with no guardian email recorded the field is hidden in Normal mode
                ' but shown in every other mode.
                If [ParentGuardianEmail] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ParentGuardianEmail_ToolTip]() As String
        Get
    ' This shares the tooltip key "Email" with PupilEmail, so one override changes both tooltips.
    Dim udt = UserDefinedToolTip("Email")
    If udt = "" Then
        ' For example, with no override both ParentGuardianEmail and PupilEmail read "Enter
        ' Email".
        udt = "Enter " & "Email"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact with MaxLength 30, the same limit as the last name and PupilName.
    ''' </summary>
    <VSEditor("tblContact", "ParentGuardianFirstName", MaxLength:=30)>
    Public Property [ParentGuardianFirstName]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' PupilName shows the same placeholder, so the two fields cannot be told apart in
                ' the preview.
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ParentGuardianFirstName]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing first name leaves the model untouched and the row unmarked.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ParentGuardianFirstName]
                If ChangePropertyValue(Of String)(ItemModel.[ParentGuardianFirstName], value, "ParentGuardianFirstName") Then
        RaisePropertyChanged("ParentGuardianFirstName")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ParentGuardianFirstName", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ParentGuardianFirstName_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ParentGuardianFirstName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ParentGuardianFirstName","Parent Guardian First Name") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ParentGuardianFirstName_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ParentGuardianFirstName")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' An empty first name hides only this field; the last name is tested separately.
                If [ParentGuardianFirstName] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ParentGuardianFirstName_ToolTip]() As String
        Get
    ' This shares the tooltip key "FirstName" with PupilName.
    Dim udt = UserDefinedToolTip("FirstName")
    If udt = "" Then
        ' For example, without an override this reads "Enter FirstName".
        udt = "Enter " & "FirstName"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "ParentGuardianLastName", MaxLength:=30)>
    Public Property [ParentGuardianLastName]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The preview shows "(LastName Value)" here.
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ParentGuardianLastName]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ParentGuardianLastName]
                If ChangePropertyValue(Of String)(ItemModel.[ParentGuardianLastName], value, "ParentGuardianLastName") Then
        RaisePropertyChanged("ParentGuardianLastName")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ParentGuardianLastName", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ParentGuardianLastName_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ParentGuardianLastName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ParentGuardianLastName","Parent Guardian Last Name") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ParentGuardianLastName_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ParentGuardianLastName")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' "" and Nothing both hide the last name in Normal mode.
                If [ParentGuardianLastName] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ParentGuardianLastName_ToolTip]() As String
        Get
    ' The tooltip is keyed on "LastName", not on the property name.
    Dim udt = UserDefinedToolTip("LastName")
    If udt = "" Then
        ' For example, without an override this reads "Enter LastName".
        udt = "Enter " & "LastName"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact with MaxLength 100, matching ParentGuardianEmail.
    ''' </summary>
    <VSEditor("tblContact", "PupilEmail", MaxLength:=100)>
    Public Property [PupilEmail]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' This is the same placeholder as ParentGuardianEmail.
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[PupilEmail]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Only "" can blank the pupil email through this setter; Nothing is ignored.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[PupilEmail]
                If ChangePropertyValue(Of String)(ItemModel.[PupilEmail], value, "PupilEmail") Then
        RaisePropertyChanged("PupilEmail")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("PupilEmail", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [PupilEmail_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilEmail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("PupilEmail","Pupil Email") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [PupilEmail_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("PupilEmail")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' An empty or missing pupil email hides the field in Normal mode.
                If [PupilEmail] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [PupilEmail_ToolTip]() As String
        Get
    ' This shares the tooltip key "Email" with ParentGuardianEmail.
    Dim udt = UserDefinedToolTip("Email")
    If udt = "" Then
        udt = "Enter " & "Email"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' PupilID is a plain Guid, like ReportPupil, so unlike Contact1ID it cannot hold null.
    ''' </summary>
    <VSEditor("tblPupil", "PupilID")>
    Public Property [PupilID]() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design value is parsed once per read and returned as is, without touching
                ' the model.
                Return System.Guid.Parse ("00000000-0000-0000-0000-000000000000") 
            ElseIf ItemModel IsNot Nothing Then
                ' With a model present, the model's Guid is returned directly.
                Return ItemModel.[PupilID]
            Else
                ' PupilID is not nullable, so Nothing here becomes the default Guid value rather
                ' than a null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Unlike the string setters, this has no Nothing guard. A Nothing argument arrives as
            ' the default Guid and is written to the model.
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[PupilID]
                ' An unchanged Guid raises no notification, but the marking steps below still run.
                If ChangePropertyValue(Of Guid)(ItemModel.[PupilID], value, "PupilID") Then
        RaisePropertyChanged("PupilID")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' pValue is the Guid held before the set.
    PropertyModified("PupilID", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [PupilID_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilID", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("PupilID","Pupil ID") 
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Only user code can hide the ID; no ViewMode hides it.
    ''' </summary>
    Public ReadOnly Property [PupilID_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("PupilID")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        ' Under DEFAULT the ID is shown in every view mode, including Normal, whatever its value.
        Select Case ViewMode 
            Case Else
                Return True
            End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [PupilID_ToolTip]() As String
        Get
    Dim udt = UserDefinedToolTip("PupilID")
    If udt = "" Then
        ' For example, without an override this reads "Enter PupilID".
        udt = "Enter " & "PupilID"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the PupilName column of tblContact with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "PupilName", MaxLength:=30)>
    Public Property [PupilName]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is the same as ParentGuardianFirstName's.
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[PupilName]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here, as in the other string setters.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[PupilName]
                If ChangePropertyValue(Of String)(ItemModel.[PupilName], value, "PupilName") Then
        RaisePropertyChanged("PupilName")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("PupilName", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [PupilName_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("PupilName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("PupilName","Pupil Name") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [PupilName_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("PupilName")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' For example, "" hides the pupil name in Normal mode; any non-empty name, even a
                ' space, shows it.
                If [PupilName] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [PupilName_ToolTip]() As String
        Get
    ' This shares the tooltip key "FirstName" with ParentGuardianFirstName.
    Dim udt = UserDefinedToolTip("FirstName")
    If udt = "" Then
        udt = "Enter " & "FirstName"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblReportPupil with a column of the same name as the property.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPupil")>
    Public Property [ReportPupil]() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' The preview gets a parsed Guid and does not read the model.
                Return System.Guid.Parse ("00000000-0000-0000-0000-000000000000") 
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ReportPupil]
            Else
                ' Nothing converts to a default Guid here, as in PupilID, so a row without a model
                ' never returns null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Like PupilID, this has no Nothing guard; a Nothing argument is written as the
            ' default Guid.
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ReportPupil]
                ' The comparison and the write to the model both happen inside
                ' ChangePropertyValue.
                If ChangePropertyValue(Of Guid)(ItemModel.[ReportPupil], value, "ReportPupil") Then
        RaisePropertyChanged("ReportPupil")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' The same marking sequence as PupilID applies.
    PropertyModified("ReportPupil", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ReportPupil_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ReportPupil", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ReportPupil","Report Pupil") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ReportPupil_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ReportPupil")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        ' Under DEFAULT this field is shown in every view mode, whatever its value.
        Select Case ViewMode 
            Case Else
                Return True
            End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ReportPupil_ToolTip]() As String
        Get
    Dim udt = UserDefinedToolTip("ReportPupil")
    If udt = "" Then
        ' For example, without an override this reads "Enter ReportPupil".
        udt = "Enter " & "ReportPupil"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' This attribute names no table, only the column and MaxLength 128. The other two ServiceType
    ''' fields do the same.
    ''' </summary>
    <VSEditor("", "ServiceTypeEmail", MaxLength:=128)>
    Public Property [ServiceTypeEmail]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The preview placeholder repeats the property name, so it differs from the
                ' business email's.
                Return "(ServiceTypeEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ServiceTypeEmail]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; "" is written through.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ServiceTypeEmail]
                If ChangePropertyValue(Of String)(ItemModel.[ServiceTypeEmail], value, "ServiceTypeEmail") Then
        RaisePropertyChanged("ServiceTypeEmail")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ServiceTypeEmail", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ServiceTypeEmail_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ServiceTypeEmail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ServiceTypeEmail","Service Type Email") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ServiceTypeEmail_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ServiceTypeEmail")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' An empty service-type email hides the field in Normal mode.
                If [ServiceTypeEmail] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ServiceTypeEmail_ToolTip]() As String
        Get
    ' The tooltip is keyed on the property name, so the text is "Enter ServiceTypeEmail" when
    ' there is no override.
    Dim udt = UserDefinedToolTip("ServiceTypeEmail")
    If udt = "" Then
        udt = "Enter " & "ServiceTypeEmail"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 128, the same as ServiceTypeEmail.
    ''' </summary>
    <VSEditor("", "ServiceTypeReplyEmail", MaxLength:=128)>
    Public Property [ServiceTypeReplyEmail]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder repeats the property name.
                Return "(ServiceTypeReplyEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ServiceTypeReplyEmail]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' The Nothing guard runs before the model check.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ServiceTypeReplyEmail]
                If ChangePropertyValue(Of String)(ItemModel.[ServiceTypeReplyEmail], value, "ServiceTypeReplyEmail") Then
        RaisePropertyChanged("ServiceTypeReplyEmail")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("ServiceTypeReplyEmail", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ServiceTypeReplyEmail_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ServiceTypeReplyEmail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ServiceTypeReplyEmail","Service Type Reply Email") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ServiceTypeReplyEmail_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ServiceTypeReplyEmail")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' A missing reply email hides the field in Normal mode.
                If [ServiceTypeReplyEmail] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ServiceTypeReplyEmail_ToolTip]() As String
        Get
    Dim udt = UserDefinedToolTip("ServiceTypeReplyEmail")
    If udt = "" Then
        udt = "Enter " & "ServiceTypeReplyEmail"
    End If
    Return udt
        End Get
    End Property

    ''' <summary>
    ''' ServiceTypeTelNo allows 30 characters, while BusinessTelNo allows 20.
    ''' </summary>
    <VSEditor("", "ServiceTypeTelNo", MaxLength:=30)>
    Public Property [ServiceTypeTelNo]() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder repeats the property name.
                Return "(ServiceTypeTelNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.[ServiceTypeTelNo]
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; "" is written through.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim pValue = ItemModel.[ServiceTypeTelNo]
                If ChangePropertyValue(Of String)(ItemModel.[ServiceTypeTelNo], value, "ServiceTypeTelNo") Then
        RaisePropertyChanged("ServiceTypeTelNo")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    ' The previous number goes to PropertyModified even if it is unchanged.
    PropertyModified("ServiceTypeTelNo", pValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property [ServiceTypeTelNo_Label]() As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("ServiceTypeTelNo", dsc) Then
                dsc = XperiosLanguage.GetLanguageString ("ServiceTypeTelNo","Service Type Tel No") 
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property [ServiceTypeTelNo_Visible]() As Boolean
        Get
    Select Case UserCodeCheckVisibility("ServiceTypeTelNo")
    Case TortenixCoreEnums.CheckVisibilityEnum.FALSE_Renamed
        Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.TRUE_Renamed
        Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_Renamed
        Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Normal
                ' An empty number hides the field in Normal mode.
                If [ServiceTypeTelNo] = "" Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
       End Select
    End Select
    Return False
        End Get
    End Property
    Public ReadOnly Property [ServiceTypeTelNo_ToolTip]() As String
        Get
    Dim udt = UserDefinedToolTip("ServiceTypeTelNo")
    If udt = "" Then
        ' For example, without an override this reads "Enter ServiceTypeTelNo".
        udt = "Enter " & "ServiceTypeTelNo"
    End If
    Return udt
        End Get
    End Property


    ' Items
    Public Shadows Property [ItemModel]() As ReportPupil_SendNotificationsModel
        Get
            ' This is a typed view over ItemModelBase. Because of Shadows, code that holds this
            ' object through the base type reaches the base member instead.
            Return ItemModelBase
        End Get
        Set(ByVal Value As ReportPupil_SendNotificationsModel)
            ' The value is stored into the base field, so ItemModel and ItemModelBase always refer
            ' to the same object.
            ItemModelBase = Value
        End Set
    End Property

    ' Parents
    Public ReadOnly Property ParentCollection As ReportPupil_SendNotificationsViewModelCollection
        Get
            ' CType throws InvalidCastException if the parent list is another collection type. A
            ' missing parent yields Nothing.
            Return CType(MyBase.ParentListCollection, ReportPupil_SendNotificationsViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' This is looked up through ParentCollection on every read and not stored on the row, so rows
    ''' in one collection get whatever that collection reports.
    ''' </summary>
    Public Overloads ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A row with no parent returns Nothing here instead of failing on the collection.
            If ParentCollection Is Nothing Then Return Nothing
            ' ParentCollection runs its cast each time it is read; here it is read once for the
            ' null test and again for the lookup.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' This follows the same pattern as ParentUpdateableViewModel: the null test comes first, then
    ''' the collection's own value.
    ''' </summary>
    Public Overloads ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ' Methods

    Sub New(ParentCollection As ReportPupil_SendNotificationsViewModelCollection, ByVal Attach As Boolean)

        ' In design mode the row gets no parent collection and is not added to any VmList, so
        ' ParentCollection stays Nothing.
        If Bootstrapper.IsDesignMode = False Then
            ' The parameter shares its name with the ParentCollection property, so in this
            ' constructor the bare name means the parameter, and the property has to be reached as
            ' Me.ParentCollection.
            Me.ParentListCollection = ParentCollection
            ' Attached decides whether the setters flag ParentCollection.Modified; it is set here
            ' together with the parent.
            Me.Attached = Attach
            ' Only attached rows join VmList; a detached row still keeps the collection as its
            ' parent.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' This is set before InitialiseViewModel and DefineMenuToolBar, so it already holds this
        ' text if either of them reads it.
        ItemTypeDsc = "ReportPupil_SendNotificationss"

        ' This class assigns no item model before these calls, so the caller sets one afterwards,
        ' as the design-mode property below does.
        InitialiseViewModel()

        ' DefineMenuToolBar runs last, after InitialiseViewModel.
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' A new row, collection and model are built on every read, so two reads never return the same
    ''' object.
    ''' </summary>
    Public Shared ReadOnly Property [ReportPupil_SendNotificationsViewModel_DesignMode]() As ReportPupil_SendNotificationsViewModel
        Get
            ' When Bootstrapper.IsDesignMode is set, the constructor leaves this row out of the
            ' new collection's VmList even though True is passed.
            Dim ViewModel As New ReportPupil_SendNotificationsViewModel(New ReportPupil_SendNotificationsViewModelCollection, True)
            ' An empty model backs the preview. While IsDesignMode is set, the getters return
            ' placeholders and do not read it.
            ViewModel.ItemModelBase = New ReportPupil_SendNotificationsModel
            ' In design mode the constructor assigned no parent to this row, so its
            ' ParentUpdateableViewModel and ParentContainerViewModel return Nothing.
            Return ViewModel
        End Get
    End Property

End Class
