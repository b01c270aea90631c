' Presents the booking pupil's fields to a bound view. Each field has a value property that reads
' and writes the shared ItemModel, plus derived label, visibility and tooltip properties; lookup
' fields add an on/off switch, and the XML field adds a formatted view. Reads return a placeholder
' in design mode and Nothing when no ItemModel is loaded. Writes capture the old value and let
' ChangePropertyValue decide whether to raise notifications. They then flag the model, the owning
' collection when attached, and this view model as modified, and report the change through
' PropertyModified. Labels, tooltips and visibility consult per-user hooks first and fall back to
' language resources or default rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Model properties"
    ''' <summary>
    ''' Visibility follows a fixed priority: an explicit Hide or Show from the user hook wins. Only
    ''' Notspecified falls through to the view-mode rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' VB's string = treats Nothing as equal to "", so in data entry mode an
                        ' unset or empty value hides the field and any text shows it; outside data
                        ' entry it always shows.
                        If EthnicitySelfIdentify = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property EthnicitySelfIdentify_ToolTip As String
        Get
            ' A non-empty user-defined tooltip wins; otherwise the resource key is the field name
            ' plus "_ToolTip", with the English text as the fallback when no translation exists.
            Dim sRet As String = UserDefinedToolTip("EthnicitySelfIdentify")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify_ToolTip", "Enter Ethnicity Self Identify")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the FirstName column of tblBookingPupil with a
    ''' 30-character limit; the setter below does not check that length itself.
    ''' </summary>
    <VSEditor("tblBookingPupil", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            ' Design mode returns visible placeholder text so a designer surface can render the
            ' binding without a loaded ItemModel.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' With no ItemModel loaded, bindings read Nothing rather than failing on a null
            ' reference.
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.FirstName
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is silently ignored, so a caller that wants to clear the name must
            ' assign "" instead.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs so that PropertyModified
                ' below receives the value from before the edit.
                Dim oOldVal As String = ItemModel.FirstName
                ' The notification is raised only when ChangePropertyValue returns True, which
                ' keeps bound controls from refreshing on a no-op assignment.
                If ChangePropertyValue(Of String)(ItemModel.FirstName, value, "FirstName") = True Then
                    RaisePropertyChanged("FirstName")
                End If
                ' The modified flags and PropertyModified run whether or not ChangePropertyValue
                ' reported a change, so re-assigning the same text still marks the item as
                ' modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it; a
                ' detached item marks only itself.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FirstName", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim oVal As String = ""
            ' UserGetLabelDsc fills oVal and returns True when a user-defined label exists; only
            ' on False does the language resource, with its English default, supply the caption.
            If UserGetLabelDsc("FirstName", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' For example, FirstName = "Amy" in data entry mode gives True, while
                        ' Nothing or "" gives False.
                        If FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("FirstName")
            ' Same fallback as the other tooltips: the user text first, then the
            ' "FSM_ToolTip"-style resource with its English default.
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            Return sRet
        End Get
    End Property

    <VSEditor("tblBookingPupil", "FSM")>
    Public Property FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then
                ' Nothing converted to Boolean is False, so a missing ItemModel reads as unticked.
                Return Nothing
            Else
                Return ItemModel.FSM
            End If
        End Get
        Set(value As Boolean)
            ' Booleans cannot be Nothing, so only the ItemModel check guards this setter, unlike
            ' the string setters.
            If ItemModel IsNot Nothing Then
                Dim oOldVal As Boolean = ItemModel.FSM
                If ChangePropertyValue(Of Boolean)(ItemModel.FSM, value, "FSM") = True Then
                    RaisePropertyChanged("FSM")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FSM", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FSM_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("FSM", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property FSM_Visible As Boolean
        Get
            ' Unlike the text fields, Notspecified always shows this flag, whatever the view mode,
            ' because an unticked box is still a meaningful answer.
            Select Case UserCodeCheckVisibility("FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim oVal = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property FSM_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("FSM")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("FSM_ToolTip", "Enter FSM")
            Return sRet
        End Get
    End Property

    <VSEditor("tblBookingPupil", "Gender")>
    Public Property Gender As Guid?
        Get
            ' Design mode returns a fixed placeholder GUID so lookup bindings have a value to
            ' render.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                ' A value-less nullable model field passes through as Nothing, so the view sees
                ' "no gender selected".
                If ItemModel.Gender.HasValue = True Then Return ItemModel.Gender Else Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' There is no Nothing filter here: assigning Nothing is how the selection is cleared,
            ' for example from Gender_IsChecked.
            If ItemModel IsNot Nothing Then
                Dim oOldVal As Guid? = ItemModel.Gender
                If ChangePropertyValue(Of Guid?)(ItemModel.Gender, value, "Gender") = True Then
                    RaisePropertyChanged("Gender")
                    ' Visibility and the lookup binding both depend on Gender, so they are
                    ' re-notified together when it changes.
                    RaisePropertyChanged("Gender_Visible")
                    RaisePropertyChanged("Gender_GenderLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Gender", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Gender_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("Gender", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return oVal
        End Get
    End Property

    ''' <summary>
    ''' This property is a checkbox view of Gender: it reads True exactly when a value is set, and
    ''' writing it either picks a default selection or clears it.
    ''' </summary>
    Public Property Gender_IsChecked As Boolean
        Get
            Return Me.Gender.HasValue = True
        End Get
        Set(value As Boolean)
            Dim oCurVal As Boolean = False
            ' The prior HasValue state is captured before any change so that PropertyModified
            ' below reports what the checkbox showed before this call.
            oCurVal = Me.Gender.HasValue
            If value = True Then
                ' With an empty lookup list there is nothing to select, so the user gets a message
                ' and Gender stays unchanged, though the notifications below still fire.
                If Me.AvailableGenderLK.Count = 0 Then
                    DisplayMessage("Select " & Gender_Label, "No '" & "Genders" & "' found. Please close this form and define at least one '" & "Gender" & "' in order to select this option")
                Else
                    ' Ticking selects the first available entry through Gender_GenderLK, so the
                    ' resulting Gender is whatever that lookup maps to.
                    Gender_GenderLK = Me.AvailableGenderLK(0)
                    RaisePropertyChanged("Gender_GenderLK")
                End If
            Else
                ' Unticking goes through the Gender setter, so its own notifications and
                ' modified-flag handling apply as well.
                Gender = New Guid?
            End If
            ' Both are re-raised unconditionally so the checkbox snaps back to the real HasValue
            ' state even when the message branch made no change.
            RaisePropertyChanged("Gender_IsChecked")
            RaisePropertyChanged("Gender_Visible")
            PropertyModified("Gender_IsChecked", oCurVal, True)
        End Set
    End Property

    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' For a nullable GUID, "empty" means no value; in data entry mode an
                        ' unselected gender is hidden.
                        If Gender.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Gender_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("Gender")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("Gender_ToolTip", "Enter Gender")
            Return sRet
        End Get
    End Property

    <VSEditor("tblBookingPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public Property GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.GenderSelfIdentify
            End If
        End Get
        Set(value As String)
            ' As with FirstName, Nothing is ignored, so clearing requires "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOldVal As String = ItemModel.GenderSelfIdentify
                If ChangePropertyValue(Of String)(ItemModel.GenderSelfIdentify, value, "GenderSelfIdentify") = True Then
                    RaisePropertyChanged("GenderSelfIdentify")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GenderSelfIdentify", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GenderSelfIdentify_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("GenderSelfIdentify", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' In data entry mode the field shows only when it holds text; Nothing and
                        ' "" both count as empty under VB string comparison.
                        If GenderSelfIdentify = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property GenderSelfIdentify_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("GenderSelfIdentify")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("GenderSelfIdentify_ToolTip", "Enter Gender Self Identify")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' The column allows at most 20 characters; the setter passes the value through without
    ''' trimming or validating it.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Landline", MaxLength:=20)>
    Public Property Landline As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Landline Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Landline
            End If
        End Get
        Set(value As String)
            ' A null assignment leaves the stored landline untouched, and no modification is
            ' recorded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOldVal As String = ItemModel.Landline
                If ChangePropertyValue(Of String)(ItemModel.Landline, value, "Landline") = True Then
                    RaisePropertyChanged("Landline")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Landline", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Landline_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("Landline", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("Landline", "Landline")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property Landline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Landline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' A blank landline is hidden in data entry mode and shown in every other
                        ' mode.
                        If Landline = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Landline_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("Landline")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("Landline_ToolTip", "Enter Landline")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' The column is limited to 30 characters, matching FirstName.
    ''' </summary>
    <VSEditor("tblBookingPupil", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.LastName
            End If
        End Get
        Set(value As String)
            ' The setter follows the same steps as FirstName: ignore Nothing, capture the old
            ' value, notify on change, then flag the model, the collection and this view model.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOldVal As String = ItemModel.LastName
                If ChangePropertyValue(Of String)(ItemModel.LastName, value, "LastName") = True Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LastName", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("LastName", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' For example, in data entry mode LastName = "" gives False, while
                        ' LastName = "Smith" gives True.
                        If LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("LastName")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            Return sRet
        End Get
    End Property

    <VSEditor("tblBookingPupil", "LookedAfterChild")>
    Public Property LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then
                ' As with FSM, a missing ItemModel reads as False.
                Return Nothing
            Else
                Return ItemModel.LookedAfterChild
            End If
        End Get
        Set(value As Boolean)
            ' The setter has no value filter, because both True and False are real answers for
            ' this flag.
            If ItemModel IsNot Nothing Then
                Dim oOldVal As Boolean = ItemModel.LookedAfterChild
                If ChangePropertyValue(Of Boolean)(ItemModel.LookedAfterChild, value, "LookedAfterChild") = True Then
                    RaisePropertyChanged("LookedAfterChild")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LookedAfterChild", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("LookedAfterChild", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            ' Notspecified always shows this flag, in every view mode, matching FSM_Visible.
            Select Case UserCodeCheckVisibility("LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim oVal = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property LookedAfterChild_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("LookedAfterChild")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("LookedAfterChild_ToolTip", "Enter Looked After Child")
            Return sRet
        End Get
    End Property

    <VSEditor("tblBookingPupil", "MedicalInformationForm")>
    Public Property MedicalInformationForm As Guid?
        Get
            ' Design mode returns the same kind of fixed placeholder GUID as Gender.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.MedicalInformationForm.HasValue = True Then Return ItemModel.MedicalInformationForm Else Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Assigning Nothing clears the form reference, which MedicalInformationForm_IsChecked
            ' relies on when it is unticked.
            If ItemModel IsNot Nothing Then
                Dim oOldVal As Guid? = ItemModel.MedicalInformationForm
                If ChangePropertyValue(Of Guid?)(ItemModel.MedicalInformationForm, value, "MedicalInformationForm") = True Then
                    RaisePropertyChanged("MedicalInformationForm")
                    ' Visibility and the form lookup binding both derive from this value, so they
                    ' refresh together with it.
                    RaisePropertyChanged("MedicalInformationForm_Visible")
                    RaisePropertyChanged("MedicalInformationForm_TortenixFormLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MedicalInformationForm", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalInformationForm_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("MedicalInformationForm", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("MedicalInformationForm", "Medical Information Form")
            End If
            Return oVal
        End Get
    End Property

    ''' <summary>
    ''' The checkbox over MedicalInformationForm reads True whenever a form is referenced; writing
    ''' True picks a default form, and writing False clears the reference.
    ''' </summary>
    Public Property MedicalInformationForm_IsChecked As Boolean
        Get
            Return Me.MedicalInformationForm.HasValue = True
        End Get
        Set(value As Boolean)
            Dim oCurVal As Boolean = False
            oCurVal = Me.MedicalInformationForm.HasValue
            If value = True Then
                ' With no forms defined, a message is shown and the reference stays as it was.
                If Me.AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & MedicalInformationForm_Label, "No '" & "Tortenix Forms" & "' found. Please close this form and define at least one '" & "Tortenix Form" & "' in order to select this option")
                Else
                    ' The first available form is chosen through the lookup property rather than
                    ' by setting the GUID directly.
                    MedicalInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
                    RaisePropertyChanged("MedicalInformationForm_TortenixFormLK")
                End If
            Else
                ' Clearing reuses the MedicalInformationForm setter, so its notifications and
                ' modified flags run too.
                MedicalInformationForm = New Guid?
            End If
            RaisePropertyChanged("MedicalInformationForm_IsChecked")
            RaisePropertyChanged("MedicalInformationForm_Visible")
            ' PropertyModified receives the HasValue state from before the change, for example
            ' False when a form was just ticked on.
            PropertyModified("MedicalInformationForm_IsChecked", oCurVal, True)
        End Set
    End Property

    Public ReadOnly Property MedicalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' In data entry mode the field is hidden until a form is referenced.
                        If MedicalInformationForm.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property MedicalInformationForm_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("MedicalInformationForm")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("MedicalInformationForm_ToolTip", "Enter Medical Information Form")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' This is a read-only display form of MedicalInformationXML; the MedicalInformationXML setter
    ''' re-notifies it whenever the raw XML changes.
    ''' </summary>
    Public ReadOnly Property MedicalInformationXML_Formatted As String
        Get
            Dim sCurVal As String = ""
            ' A user hook can supply the formatted text; only when it returns False is the raw XML
            ' passed to CoreFunctions.FormatXMLContent.
            If UserGetFormattedValue("MedicalInformationXML", sCurVal) = False Then
                sCurVal = CoreFunctions.FormatXMLContent(MedicalInformationXML)
            End If
            Return sCurVal
        End Get
    End Property

    ''' <summary>
    ''' The column allows up to 10000 characters, the largest limit in this class apart from
    ''' MedicalNotes.
    ''' </summary>
    <VSEditor("tblBookingPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public Property MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.MedicalInformationXML
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOldVal As String = ItemModel.MedicalInformationXML
                If ChangePropertyValue(Of String)(ItemModel.MedicalInformationXML, value, "MedicalInformationXML") = True Then
                    RaisePropertyChanged("MedicalInformationXML")
                    ' The formatted view derives from this value, so it must be re-notified, or
                    ' bound displays would keep showing the old formatting.
                    RaisePropertyChanged("MedicalInformationXML_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MedicalInformationXML", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalInformationXML_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("MedicalInformationXML", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' Visibility tests the raw XML, not the formatted text, so an empty XML
                        ' string hides the field in data entry mode.
                        If MedicalInformationXML = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property MedicalInformationXML_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("MedicalInformationXML")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("MedicalInformationXML_ToolTip", "Enter Medical Information XML")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' MedicalNotes shares the 10000-character limit with the XML field.
    ''' </summary>
    <VSEditor("tblBookingPupil", "MedicalNotes", MaxLength:=10000)>
    Public Property MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.MedicalNotes
            End If
        End Get
        Set(value As String)
            ' A null value is dropped, so existing notes can only be cleared by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOldVal As String = ItemModel.MedicalNotes
                If ChangePropertyValue(Of String)(ItemModel.MedicalNotes, value, "MedicalNotes") = True Then
                    RaisePropertyChanged("MedicalNotes")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MedicalNotes", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalNotes_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("MedicalNotes", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' Notes show in data entry mode only when they contain text.
                        If MedicalNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property MedicalNotes_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("MedicalNotes")
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("MedicalNotes_ToolTip", "Enter Medical Notes")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' The column is limited to 20 characters, like Landline.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Mobile", MaxLength:=20)>
    Public Property Mobile As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Mobile
            End If
        End Get
        Set(value As String)
            ' As with the other text setters, Nothing leaves the stored number untouched, and no
            ' modification is recorded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOldVal As String = ItemModel.Mobile
                If ChangePropertyValue(Of String)(ItemModel.Mobile, value, "Mobile") = True Then
                    RaisePropertyChanged("Mobile")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Mobile", oOldVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile_Label As String
        Get
            Dim oVal As String = ""
            If UserGetLabelDsc("Mobile", oVal) = False Then
                oVal = XperiosLanguage.GetLanguageString("Mobile", "Mobile")
            End If
            Return oVal
        End Get
    End Property

    Public ReadOnly Property Mobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.DataEntry Then
                        ' For example, Mobile = "" in data entry mode gives False, while any
                        ' non-empty number gives True.
                        If Mobile = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Mobile_ToolTip As String
        Get
            Dim sRet As String = UserDefinedToolTip("Mobile")
            ' A blank user tooltip falls back to the "Mobile_ToolTip" resource, and then to "Enter
            ' Mobile".
            If sRet = "" Then sRet = XperiosLanguage.GetLanguageString("Mobile_ToolTip", "Enter Mobile")
            Return sRet
        End Get
    End Property

#End Region


End Class
