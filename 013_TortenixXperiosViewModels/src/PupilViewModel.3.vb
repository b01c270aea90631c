' Exposes a pupil record's contact relationship, share-info and correspondence flags, the
' share-info question date, dietary needs and two disability references as bindable properties,
' each with label, tooltip and visibility companions, and check-box companions for optional
' values. Reads come from ItemModel when it is set, otherwise from LKPupilViewModel by field name,
' and design mode returns fixed values before either is touched. Writes go only to ItemModel
' through ChangePropertyValue, then raise change notifications and call PropertyModified with the
' value held before the write. Labels and tooltips prefer user-defined text and fall back to
' XperiosLanguage strings keyed by the field name. Visibility combines UserCodeCheckVisibility
' with ViewMode so that empty optional fields stay hidden in Add mode, which is why value setters
' also raise the matching _Visible notification.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Text.Json.Serialization
Imports VelneNor.SDK

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "Properties"

    ''' <summary>
    ''' Check-box view of Contact1RelationshipType: it reads as checked exactly when the Guid has a
    ''' value. Unchecking clears the value, and checking tries to choose a default relationship
    ''' type.
    ''' </summary>
    Public Property Contact1RelationshipType_IsChecked As Boolean
        Get
            Return Contact1RelationshipType.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is read before anything changes, so PropertyModified receives the
            ' state as it was when the setter was entered.
            Dim currentValue As Boolean
            currentValue = Contact1RelationshipType.HasValue
            If value = False Then
                ' Clearing the value makes the getter above return False.
                Contact1RelationshipType = Nothing
            Else
                ' With no relationship types to choose from, nothing is selected and the value
                ' stays empty, so the getter still returns False. The notifications below then let
                ' a bound check box read back the unchecked state.
                If AvailableRelationshipTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Contact1RelationshipType_Label, "No 'Relationship Types' found. Please close this form and define at least one 'Relationship Type' in order to select this option")
                Else
                    ' The first entry, index 0, becomes the default selection, so which type is
                    ' chosen depends on the current order of AvailableRelationshipTypeLK.
                    Contact1RelationshipType_RelationshipTypeLK = AvailableRelationshipTypeLK(0)
                    RaisePropertyChanged(NameOf(Contact1RelationshipType_RelationshipTypeLK))
                End If
            End If
            ' Raised on every path, including the empty-list path where nothing changed, so bound
            ' controls always re-read the current state.
            RaisePropertyChanged(NameOf(Contact1RelationshipType_IsChecked))
            ' In Add mode visibility depends on whether a value is present, so it must be
            ' re-evaluated after each toggle.
            RaisePropertyChanged(NameOf(Contact1RelationshipType_Visible))
            PropertyModified(NameOf(Contact1RelationshipType_IsChecked), currentValue, True)
        End Set
    End Property


    ''' <summary>
    ''' User code decides first, and Hide or Show is final. Notspecified falls through to the
    ''' ViewMode check, and any other result reaches the closing Return False. Example: in Add mode
    ''' with no type chosen this gives False; the same record in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            ' Only Add mode hides an empty value. Other modes have no Case here
                            ' and reach Return True.
                            If Contact1RelationshipType.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip gets the first chance. VB's = "" comparison is also True for Nothing, so
    ''' a blank or absent user tooltip falls back to the language string keyed with the _ToolTip
    ''' suffix, which has an English default.
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_ToolTip As String
        Get
            Dim test = UserDefinedToolTip("Contact1RelationshipType")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Contact1RelationshipType_ToolTip", "Enter Contact 1 Relationship Type")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Flag read from ItemModel or LKPupilViewModel and written only to ItemModel.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public Property Contact1ShareInfoAllowed As Boolean
        Get
            ' Design mode returns before either data source is touched.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' ItemModel wins when both sources are set. LKPupilViewModel is consulted by field
            ' name only when ItemModel is Nothing.
            If Not ItemModel Is Nothing Then
                Return ItemModel.Contact1ShareInfoAllowed
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Boolean)("Contact1ShareInfoAllowed")
            End If
            ' Return Nothing in a Boolean property yields False, so with neither source the flag
            ' reads as unset.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' With only LKPupilViewModel available the assignment is ignored: nothing is written,
            ' raised or recorded.
            If Not ItemModel Is Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified can
                ' be given the value held before the write.
                Dim currentValue = ItemModel.Contact1ShareInfoAllowed
                ' The notification fires only when ChangePropertyValue reports True.
                ' PropertyModified below runs whether or not it did.
                If ChangePropertyValue(ItemModel.Contact1ShareInfoAllowed, value, NameOf(ItemModel.Contact1ShareInfoAllowed)) = True Then
                    RaisePropertyChanged(NameOf(Me.Contact1ShareInfoAllowed))
                End If
                PropertyModified(NameOf(Me.Contact1ShareInfoAllowed), currentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance. When it returns False, the language lookup keyed by
    ''' the bare field name replaces test, with an English default. Otherwise test is returned as
    ''' the call left it.
    ''' </summary>
    Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Contact1ShareInfoAllowed", test) = False Then test = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' No ViewMode case applies here, so Notspecified always gives True. Because visibility never
    ''' depends on the value, the setter raises no _Visible notification.
    ''' </summary>
    Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact1ShareInfoAllowed_ToolTip As String
        Get
            Dim test = UserDefinedToolTip("Contact1ShareInfoAllowed")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed_ToolTip", "Enter Contact 1 Share Info Allowed")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Optional contact reference held as a nullable Guid, following the same read and write rules
    ''' as the flags above.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public Property Contact2ID As Guid?
        Get
            ' Design mode returns a fixed Guid before either data source is touched.
            If Bootstrapper.IsDesignMode = True Then Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If Not ItemModel Is Nothing Then
                ' When ItemModel is present but Contact2ID is empty, control skips the ElseIf and
                ' reaches Return Nothing. LKPupilViewModel is never used as a fallback for an
                ' empty model value.
                If ItemModel.Contact2ID.HasValue Then Return ItemModel.Contact2ID
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Guid?)("Contact2ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.Contact2ID
                If ChangePropertyValue(ItemModel.Contact2ID, value, NameOf(ItemModel.Contact2ID)) = True Then
                    RaisePropertyChanged(NameOf(Me.Contact2ID))
                    ' Add-mode visibility depends on HasValue, so a change of value must also
                    ' refresh Contact2ID_Visible.
                    RaisePropertyChanged(NameOf(Me.Contact2ID_Visible))
                    ' This name is a string literal, not NameOf, so it must match the lookup
                    ' property's name exactly; a rename is not caught at compile time.
                    RaisePropertyChanged("Contact2ID_Contact2IDLK")
                End If
                PropertyModified(NameOf(Me.Contact2ID), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2ID_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Contact2ID", test) = False Then test = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Unlike the relationship and disability check boxes, checking this one assigns nothing. True
    ''' only re-raises notifications, so the box reads unchecked until Contact2ID is set some other
    ''' way.
    ''' </summary>
    Public Property Contact2ID_IsChecked As Boolean
        Get
            Return Contact2ID.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean
            currentValue = Contact2ID.HasValue
            ' Clearing goes through the Contact2ID setter, which raises its own notifications only
            ' when the model value actually changed.
            If value = False Then Contact2ID = Nothing
            RaisePropertyChanged(NameOf(Contact2ID_IsChecked))
            RaisePropertyChanged(NameOf(Contact2ID_Visible))
            PropertyModified(NameOf(Contact2ID_IsChecked), currentValue, True)
        End Set
    End Property


    ''' <summary>
    ''' Example: in Add mode with Contact2ID empty this gives False. Once a Guid is assigned, the
    ''' setter raises Contact2ID_Visible and it reads True.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            If Contact2ID.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ToolTip As String
        Get
            ' A blank or Nothing user tooltip falls back to the language string keyed with the
            ' _ToolTip suffix.
            Dim test = UserDefinedToolTip("Contact2ID")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Contact2ID_ToolTip", "Enter Contact 2 ID")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Contact1ShareInfoAllowed: when neither source is set, Return Nothing reads
    ''' as False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public Property Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Not ItemModel Is Nothing Then
                Return ItemModel.Contact2IncludeInCorrespondence
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Boolean)("Contact2IncludeInCorrespondence")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Writes are ignored when ItemModel is Nothing.
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.Contact2IncludeInCorrespondence
                If ChangePropertyValue(ItemModel.Contact2IncludeInCorrespondence, value, NameOf(ItemModel.Contact2IncludeInCorrespondence)) = True Then
                    RaisePropertyChanged(NameOf(Me.Contact2IncludeInCorrespondence))
                End If
                PropertyModified(NameOf(Me.Contact2IncludeInCorrespondence), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Contact2IncludeInCorrespondence", test) = False Then test = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            Return test
        End Get
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            ' With no ViewMode case, Notspecified always shows the field, whatever the flag's
            ' value.
            Select Case UserCodeCheckVisibility("Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_ToolTip As String
        Get
            Dim test = UserDefinedToolTip("Contact2IncludeInCorrespondence")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence_ToolTip", "Enter Contact 2 Include In Correspondence")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid with the same rules as Contact2ID. An empty model value returns Nothing
    ''' without consulting LKPupilViewModel.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public Property Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If Not ItemModel Is Nothing Then
                If ItemModel.Contact2RelationshipType.HasValue Then Return ItemModel.Contact2RelationshipType
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Guid?)("Contact2RelationshipType")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.Contact2RelationshipType
                If ChangePropertyValue(ItemModel.Contact2RelationshipType, value, NameOf(ItemModel.Contact2RelationshipType)) = True Then
                    RaisePropertyChanged(NameOf(Me.Contact2RelationshipType))
                    RaisePropertyChanged(NameOf(Me.Contact2RelationshipType_Visible))
                    ' This literal must match the lookup property's name exactly, because NameOf
                    ' does not check it.
                    RaisePropertyChanged("Contact2RelationshipType_Contact2RelationshipTypeLK")
                End If
                PropertyModified(NameOf(Me.Contact2RelationshipType), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2RelationshipType_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Contact2RelationshipType", test) = False Then test = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Contact1RelationshipType_IsChecked. Checking with an empty
    ''' AvailableRelationshipTypeLK leaves the value unset, and the getter keeps returning False.
    ''' </summary>
    Public Property Contact2RelationshipType_IsChecked As Boolean
        Get
            Return Contact2RelationshipType.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean
            currentValue = Contact2RelationshipType.HasValue
            If value = False Then
                Contact2RelationshipType = Nothing
            Else
                If AvailableRelationshipTypeLK.Count = 0 Then
                    ' The caption uses Contact2RelationshipType_Label, so user-defined label text
                    ' appears in the message title.
                    BaseViewModel.DisplayMessage("Select " & Contact2RelationshipType_Label, "No 'Relationship Types' found. Please close this form and define at least one 'Relationship Type' in order to select this option")
                Else
                    ' Index 0 of the same list is used as for contact 1, so both contacts default
                    ' to the same first type.
                    Contact2RelationshipType_RelationshipTypeLK = AvailableRelationshipTypeLK(0)
                    RaisePropertyChanged(NameOf(Contact2RelationshipType_RelationshipTypeLK))
                End If
            End If
            RaisePropertyChanged(NameOf(Contact2RelationshipType_IsChecked))
            RaisePropertyChanged(NameOf(Contact2RelationshipType_Visible))
            ' Receives the checked state captured before the assignment, not the result.
            PropertyModified(NameOf(Contact2RelationshipType_IsChecked), currentValue, True)
        End Set
    End Property


    Public ReadOnly Property Contact2RelationshipType_Visible As Boolean
        Get
            ' Add mode with no relationship type gives False. Any other mode, or a set value,
            ' gives True unless user code says Hide.
            Select Case UserCodeCheckVisibility("Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            If Contact2RelationshipType.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact2RelationshipType_ToolTip As String
        Get
            Dim test = UserDefinedToolTip("Contact2RelationshipType")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Contact2RelationshipType_ToolTip", "Enter Contact 2 Relationship Type")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag. Assignments while ItemModel is Nothing are dropped.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public Property Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Not ItemModel Is Nothing Then
                Return ItemModel.Contact2ShareInfoAllowed
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Boolean)("Contact2ShareInfoAllowed")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.Contact2ShareInfoAllowed
                If ChangePropertyValue(ItemModel.Contact2ShareInfoAllowed, value, NameOf(ItemModel.Contact2ShareInfoAllowed)) = True Then
                    RaisePropertyChanged(NameOf(Me.Contact2ShareInfoAllowed))
                End If
                PropertyModified(NameOf(Me.Contact2ShareInfoAllowed), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2ShareInfoAllowed_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Contact2ShareInfoAllowed", test) = False Then test = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            Return test
        End Get
    End Property

    Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
        Get
            ' Notspecified always resolves to True here, since the empty ViewMode select changes
            ' nothing.
            Select Case UserCodeCheckVisibility("Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property Contact2ShareInfoAllowed_ToolTip As String
        Get
            Dim test = UserDefinedToolTip("Contact2ShareInfoAllowed")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed_ToolTip", "Enter Contact 2 Share Info Allowed")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue gets the first chance. If it returns False and a date is present, the
    ''' date is formatted with the current UI culture as a two-digit day, the culture's abbreviated
    ''' month name and a two-digit year, joined by hyphens. If it returns False and there is no
    ''' date, the result is an empty string.
    ''' </summary>
    Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim test As String = String.Empty
            If UserGetFormattedValue("ContactShareInfoQuestionDate", test) = False Then
                If ContactShareInfoQuestionDate.HasValue Then test = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactShareInfoQuestionDate)
            End If
            Return test
        End Get
    End Property

    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public Property ContactShareInfoQuestionDate As Date?
        Get
            ' Design mode returns a fixed date parsed by CDate before either data source is
            ' touched.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                ' An empty model date returns Nothing without falling back to LKPupilViewModel.
                If ItemModel.ContactShareInfoQuestionDate.HasValue Then Return ItemModel.ContactShareInfoQuestionDate
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Date?)("ContactShareInfoQuestionDate")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.ContactShareInfoQuestionDate
                If ChangePropertyValue(ItemModel.ContactShareInfoQuestionDate, value, NameOf(ItemModel.ContactShareInfoQuestionDate)) = True Then
                    RaisePropertyChanged(NameOf(Me.ContactShareInfoQuestionDate))
                    ' The formatted text is derived from this value, so it is refreshed together
                    ' with visibility.
                    RaisePropertyChanged(NameOf(Me.ContactShareInfoQuestionDate_Formatted))
                    RaisePropertyChanged(NameOf(Me.ContactShareInfoQuestionDate_Visible))
                End If
                PropertyModified(NameOf(Me.ContactShareInfoQuestionDate), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactShareInfoQuestionDate_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("ContactShareInfoQuestionDate", test) = False Then test = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of the question date. Checking stamps today's local date with the time part
    ''' zeroed through Date.Now.Date.
    ''' </summary>
    Public Property ContactShareInfoQuestionDate_IsChecked As Boolean
        Get
            Return ContactShareInfoQuestionDate.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean
            currentValue = ContactShareInfoQuestionDate.HasValue
            If value = True Then
                ' This runs on every assignment of True, so re-checking a box that is already
                ' checked overwrites the stored date with today's date.
                ContactShareInfoQuestionDate = Date.Now.Date
            Else
                ' Clearing makes the getter return False and, in Add mode, hides the field.
                ContactShareInfoQuestionDate = Nothing
            End If
            RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate_IsChecked))
            RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate_Visible))
            PropertyModified(NameOf(ContactShareInfoQuestionDate_IsChecked), currentValue, True)
        End Set
    End Property


    Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
        Get
            ' Add mode with no date gives False. In other modes the field shows unless user code
            ' says Hide.
            Select Case UserCodeCheckVisibility("ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            If ContactShareInfoQuestionDate.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_ToolTip As String
        Get
            Dim test = UserDefinedToolTip("ContactShareInfoQuestionDate")
            If test = "" Then test = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate_ToolTip", "Enter Contact Share Info Question Date")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Free-text field. The setter shown here does not check the MaxLength given in the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public Property DietaryNeeds As String
        Get
            ' Design mode returns a fixed sample text.
            If Bootstrapper.IsDesignMode = True Then Return "(DietaryNeeds Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.DietaryNeeds
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of String)("DietaryNeeds")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: there is no model change, no notification and
            ' no PropertyModified call. To clear the text, assign an empty string instead.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim currentValue = ItemModel.DietaryNeeds
                    If ChangePropertyValue(ItemModel.DietaryNeeds, value, NameOf(ItemModel.DietaryNeeds)) = True Then
                        RaisePropertyChanged(NameOf(Me.DietaryNeeds))
                    End If
                    PropertyModified(NameOf(Me.DietaryNeeds), currentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DietaryNeeds_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("DietaryNeeds", test) = False Then test = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Return test
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            ' VB's = "" is True for both Nothing and an empty string, so blank
                            ' dietary needs hide the field in Add mode.
                            If DietaryNeeds = "" Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_ToolTip As String
        Get
            ' A blank or Nothing user tooltip falls back to the language string keyed with the
            ' _ToolTip suffix.
            Dim test = UserDefinedToolTip("DietaryNeeds")
            If test = "" Then test = XperiosLanguage.GetLanguageString("DietaryNeeds_ToolTip", "Enter Dietary Needs")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Disability reference held as a nullable Guid. An empty model value returns Nothing without
    ''' consulting LKPupilViewModel.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public Property Disability1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If Not ItemModel Is Nothing Then
                If ItemModel.Disability1.HasValue Then Return ItemModel.Disability1
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Guid?)("Disability1")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.Disability1
                If ChangePropertyValue(ItemModel.Disability1, value, NameOf(ItemModel.Disability1)) = True Then
                    RaisePropertyChanged(NameOf(Me.Disability1))
                    RaisePropertyChanged(NameOf(Me.Disability1_Visible))
                    ' This literal must match the lookup property's name exactly, because NameOf
                    ' does not check it.
                    RaisePropertyChanged("Disability1_Disability1LK")
                End If
                PropertyModified(NameOf(Me.Disability1), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Disability1_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Disability1", test) = False Then test = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Checking selects the first entry of AvailableDisabilityLK through Disability1_DisabilityLK.
    ''' With an empty list a message is shown and the value stays unset, so the box reads unchecked.
    ''' </summary>
    Public Property Disability1_IsChecked As Boolean
        Get
            Return Disability1.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean
            currentValue = Disability1.HasValue
            If value = False Then
                Disability1 = Nothing
            Else
                If AvailableDisabilityLK.Count = 0 Then
                    ' The caption includes the resolved label, so user-defined label text appears
                    ' here as well.
                    BaseViewModel.DisplayMessage("Select " & Disability1_Label, "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    ' Index 0 is the default, so the result depends on the order of
                    ' AvailableDisabilityLK.
                    Disability1_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged(NameOf(Disability1_DisabilityLK))
                End If
            End If
            RaisePropertyChanged(NameOf(Disability1_IsChecked))
            RaisePropertyChanged(NameOf(Disability1_Visible))
            ' Records the checked state captured before this setter ran.
            PropertyModified(NameOf(Disability1_IsChecked), currentValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability1_Visible As Boolean
        Get
            ' Add mode with no disability set gives False. Any other mode, or a set value, gives
            ' True unless user code says Hide.
            Select Case UserCodeCheckVisibility("Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            If Disability1.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property

    Public ReadOnly Property Disability1_ToolTip As String
        Get
            ' A blank or Nothing user tooltip falls back to the language string keyed with the
            ' _ToolTip suffix.
            Dim test = UserDefinedToolTip("Disability1")
            If test = "" Then test = XperiosLanguage.GetLanguageString("Disability1_ToolTip", "Enter Disability 1")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Second disability reference. It follows Disability1's rules but is stored in its own model
    ''' field.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public Property Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If Not ItemModel Is Nothing Then
                If ItemModel.Disability2.HasValue Then Return ItemModel.Disability2
            ElseIf Not LKPupilViewModel Is Nothing Then
                Return LKPupilViewModel.GetValue(Of Guid?)("Disability2")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim currentValue = ItemModel.Disability2
                If ChangePropertyValue(ItemModel.Disability2, value, NameOf(ItemModel.Disability2)) = True Then
                    RaisePropertyChanged(NameOf(Me.Disability2))
                    RaisePropertyChanged(NameOf(Me.Disability2_Visible))
                    ' This literal must match the lookup property's name exactly, because NameOf
                    ' does not check it.
                    RaisePropertyChanged("Disability2_Disability2LK")
                End If
                PropertyModified(NameOf(Me.Disability2), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Disability2_Label As String
        Get
            Dim test As String = String.Empty
            If UserGetLabelDsc("Disability2", test) = False Then test = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            Return test
        End Get
    End Property

    ''' <summary>
    ''' Draws from the same AvailableDisabilityLK as Disability1, so checking both boxes gives each
    ''' the same first entry as its default.
    ''' </summary>
    Public Property Disability2_IsChecked As Boolean
        Get
            Return Disability2.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean
            currentValue = Disability2.HasValue
            If value = False Then
                Disability2 = Nothing
            Else
                If AvailableDisabilityLK.Count = 0 Then
                    ' Shown when no disabilities exist. The value stays empty and the getter keeps
                    ' returning False.
                    BaseViewModel.DisplayMessage("Select " & Disability2_Label, "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    Disability2_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged(NameOf(Disability2_DisabilityLK))
                End If
            End If
            RaisePropertyChanged(NameOf(Disability2_IsChecked))
            RaisePropertyChanged(NameOf(Disability2_Visible))
            ' Records the checked state as it was before the toggle.
            PropertyModified(NameOf(Disability2_IsChecked), currentValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability2_Visible As Boolean
        Get
            ' Add mode with Disability2 empty gives False. The Disability2 setter raises
            ' Disability2_Visible, so the field appears once a value is set.
            Select Case UserCodeCheckVisibility("Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CodeEditMode.Add
                            If Disability2.HasValue = False Then Return False
                    End Select
                    Return True
            End Select
            ' Return default
            Return False
        End Get
    End Property


#End Region

End Class
