' Exposes pupil record fields for data binding as groups of related properties: a value property,
' plus a Label, a ToolTip, a Visible flag, and for some fields an IsChecked or Formatted
' companion. Value getters read ItemModel when it is loaded, fall back to LKPupilViewModel by
' field name when it is not, and return a fixed value in design mode. Value setters write straight
' into ItemModel through ChangePropertyValue, raise change notifications for the property and its
' dependants, then report the old value to PropertyModified. Setters dereference ItemModel with no
' fallback, so a model must be loaded before any value is assigned. Visibility combines a code
' from UserCodeCheckVisibility with the current ViewMode and whether the field holds a value.
Imports System.ComponentModel
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel

#Region "Methods"

#Region "Model Handling - Getters for model properties"

    ''' <summary>
    ''' Every _ToolTip property here resolves its text the same way. UserDefinedToolTip is asked
    ''' first, and a fixed prompt is used when it yields nothing. The VB string = operator treats
    ''' Nothing as equal to "", so a Nothing result also falls back to the prompt.
    ''' </summary>
    Public ReadOnly Property Disability7_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("Disability7")
            If s = "" Then s = "Enter Disability7"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field. The getter takes its value from the first source that exists, in this
    ''' order: design mode, ItemModel, then LKPupilViewModel.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public Property Disability8 As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns before ItemModel or LKPupilViewModel is touched, so the designer
            ' can render the property with neither one available.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability8.HasValue Then
                    Return ItemModel.Disability8
                Else
                    Return Nothing
                End If
            Else
                ' Without an ItemModel, the value is read from LKPupilViewModel by the literal key
                ' "Disability8". That literal is repeated throughout this group and does not
                ' follow a rename of the property.
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Guid?)("Disability8")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives the value as it was before the write. Unlike the getter, this line has no
            ' null guard or LKPupilViewModel fallback, so ItemModel must already be set.
            Dim oValue As System.Nullable(Of System.Guid) = ItemModel.Disability8
            ' Disability8 is only raised when ChangePropertyValue returns True. The
            ' PropertyModified call on the next line runs whether or not anything changed.
            If ChangePropertyValue(ItemModel.Disability8, value, "Disability8") Then RaisePropertyChanged("Disability8")
            PropertyModified(Of Guid?)("Disability8", oValue, True)
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills s and returns True when it supplies a label. Otherwise the text comes
    ''' from EnsembleViewModel.GetTextString, using the field key and the English default given
    ''' here.
    ''' </summary>
    Public ReadOnly Property Disability8_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Disability8", s) Then s = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Projects the nullable Guid onto a checkbox: it is checked exactly when Disability8 has a
    ''' value.
    ''' </summary>
    Public Property Disability8_IsChecked As Boolean
        Get
            Return Disability8.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oValue As Boolean = Disability8.HasValue
            ' Unchecking clears the value through the Disability8 setter rather than through
            ' ItemModel. That way the field's own change notification and PropertyModified entry
            ' are produced as well.
            If value = False Then
                Disability8 = Nothing
            Else
                ' Checking needs at least one lookup entry. With an empty AvailableDisabilityLK,
                ' only a message is shown and Disability8 stays empty. The getter therefore still
                ' returns False, and the notifications below return the bound box to unchecked.
                If AvailableDisabilityLK.Count = 0 Then
                    DisplayMessage("Select " & Disability8_Label, "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    ' When entries exist, the first one in AvailableDisabilityLK becomes the
                    ' default selection. Disability8_DisabilityLK is raised explicitly so a bound
                    ' selector shows that entry.
                    Disability8_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability8_DisabilityLK")
                End If
            End If
            ' IsChecked and Visible are raised on every path, including the message path.
            ' Visible's code-2 rule depends on Disability8.HasValue, so it must be re-read
            ' whenever the checkbox is touched.
            RaisePropertyChanged("Disability8_IsChecked")
            RaisePropertyChanged("Disability8_Visible")
            ' Recorded under the "Disability8_IsChecked" key with the previous checked state. This
            ' is separate from any entry the Disability8 setter made for the value itself.
            PropertyModified("Disability8_IsChecked", oValue, True)

        End Set
    End Property
    ''' <summary>
    ''' The visibility codes mean: 0 hides the field, 1 shows it, and 2 shows it unless the view is
    ''' in Display mode and the field is empty. Any other code falls through to the final Return
    ''' False and hides the field.
    ''' </summary>
    Public ReadOnly Property Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability8")
                Case 0 : Return False
                Case 1 : Return True
                ' Example with code 2: in Display mode with Disability8 = Nothing the result is
                ' False. The same empty value in any other ViewMode gives True, and so does a set
                ' value in Display mode.
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso Disability8.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Disability8_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("Disability8")
            If s = "" Then s = "Enter Disability8"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Integer field. It follows the same source order as the Guid fields, but there is no empty
    ''' state separate from zero.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public Property SchoolYearOffset As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the code-2 visibility rule keeps the
            ' field shown in the designer.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SchoolYearOffset
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Integer)("SchoolYearOffset")
                Else
                    ' Returning Nothing from an Integer property yields 0. When neither ItemModel
                    ' nor LKPupilViewModel exists, the offset therefore reads as 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' Same precondition as the other setters: ItemModel is read and written directly, so
            ' it must not be Nothing.
            Dim oValue As Integer = ItemModel.SchoolYearOffset
            If ChangePropertyValue(ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then RaisePropertyChanged("SchoolYearOffset")
            PropertyModified("SchoolYearOffset", oValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SchoolYearOffset", s) Then s = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            Return s
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case 0 : Return False
                Case 1 : Return True
                ' Zero counts as empty here. A stored offset of 0 and a missing source are both
                ' hidden in Display mode under code 2.
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso SchoolYearOffset = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("SchoolYearOffset")
            If s = "" Then s = "Enter SchoolYearOffset"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored one-letter BeenInCare code into display text. A value from
    ''' UserGetFormattedValue takes priority over the built-in mapping.
    ''' </summary>
    Public ReadOnly Property BeenInCare_Formatted As String
        Get
            Dim sResult As String = ""
            If UserGetFormattedValue("BeenInCare", sResult) Then Return sResult
            ' A Nothing code returns "" before the Select is reached.
            If BeenInCare Is Nothing Then Return ""
            ' Example: "Y" gives "Yes" and "N" gives "No", and "P" maps to its own phrase. Any
            ' other code, including "", produces an empty string.
            Select Case BeenInCare
                Case "N" : sResult = "No"
                Case "P" : sResult = "Prefer no to say"
                Case "Y" : sResult = "Yes"
                Case Else : sResult = ""
            End Select
            Return sResult
        End Get
    End Property

    ''' <summary>
    ''' MaxLength of 1 matches the single-letter codes that BeenInCare_Formatted translates.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public Property BeenInCare As String
        Get
            If Bootstrapper.isDesignMode Then Return "N"
            If ItemModel IsNot Nothing Then
                Return ItemModel.BeenInCare
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of String)("BeenInCare")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: no change, no notification and no
            ' PropertyModified call. Clearing the field therefore means assigning "".
            If value Is Nothing Then Exit Property
            Dim oValue As String = ItemModel.BeenInCare
            ' BeenInCare_Formatted is raised together with BeenInCare because its text is derived
            ' from this value. Both are raised only when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.BeenInCare, value, "BeenInCare") Then
                RaisePropertyChanged("BeenInCare")
                RaisePropertyChanged("BeenInCare_Formatted")
            End If
            PropertyModified("BeenInCare", oValue, True)
        End Set
    End Property
    Public ReadOnly Property BeenInCare_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("BeenInCare", s) Then s = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            Return s
        End Get
    End Property
    Public ReadOnly Property BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BeenInCare")
                Case 0 : Return False
                Case 1 : Return True
                ' BeenInCare = "" is also True when BeenInCare is Nothing. Both the empty and the
                ' null state are therefore hidden in Display mode under code 2.
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso BeenInCare = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property BeenInCare_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("BeenInCare")
            ' Unlike the other fields, the fallback text here is a question rather than an "Enter"
            ' prompt.
            If s = "" Then s = "Has the Pupil ever been in care"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Free-text field limited to 50 characters by its attribute. Like BeenInCare, it treats "" as
    ''' its empty state.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public Property TimeInCare As String
        Get
            ' Design mode returns literal text so a bound text box shows some content in the
            ' designer.
            If Bootstrapper.isDesignMode Then Return "(TimeInCare Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.TimeInCare
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of String)("TimeInCare")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' As with BeenInCare, Nothing is ignored without touching the model or recording a
            ' modification.
            If value Is Nothing Then Exit Property
            Dim oValue As String = ItemModel.TimeInCare
            If ChangePropertyValue(ItemModel.TimeInCare, value, "TimeInCare") Then RaisePropertyChanged("TimeInCare")
            PropertyModified("TimeInCare", oValue, True)
        End Set
    End Property
    Public ReadOnly Property TimeInCare_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TimeInCare", s) Then s = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            Return s
        End Get
    End Property
    Public ReadOnly Property TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TimeInCare")
                Case 0 : Return False
                Case 1 : Return True
                ' The empty-string comparison also matches Nothing, so an unset TimeInCare is
                ' hidden in Display mode under code 2.
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso TimeInCare = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TimeInCare_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("TimeInCare")
            If s = "" Then s = "Enter TimeInCare"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Boolean field. It has no separate unset state, so the IsChecked pattern used for the
    ''' nullable fields is not needed.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public Property YoungCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.YoungCarer
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Boolean)("YoungCarer")
                Else
                    ' Returning Nothing from a Boolean property yields False, so with no source
                    ' available the flag reads as not set.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim oValue As Boolean = ItemModel.YoungCarer
            If ChangePropertyValue(ItemModel.YoungCarer, value, "YoungCarer") Then RaisePropertyChanged("YoungCarer")
            PropertyModified("YoungCarer", oValue, True)
        End Set
    End Property
    Public ReadOnly Property YoungCarer_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("YoungCarer", s) Then s = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            Return s
        End Get
    End Property
    Public ReadOnly Property YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YoungCarer")
                Case 0 : Return False
                Case 1 : Return True
                ' Under code 2 both branches return True. This field is therefore shown in every
                ' ViewMode whatever its value, and only code 0 or an unrecognised code hides it.
                Case 2 : If Me.ViewMode = ViewModeEnum.Display Then Return True Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property YoungCarer_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("YoungCarer")
            If s = "" Then s = "Enter YoungCarer"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid contact reference. It follows the same design-mode, ItemModel, then
    ''' LKPupilViewModel source order as Disability8.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public Property Contact1ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Contact1ID.HasValue Then
                    Return ItemModel.Contact1ID
                Else
                    Return Nothing
                End If
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Guid?)("Contact1ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oValue As System.Nullable(Of System.Guid) = ItemModel.Contact1ID
            If ChangePropertyValue(ItemModel.Contact1ID, value, "Contact1ID") Then RaisePropertyChanged("Contact1ID")
            PropertyModified(Of Guid?)("Contact1ID", oValue, True)
        End Set
    End Property
    Public ReadOnly Property Contact1ID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Contact1ID", s) Then s = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Checked exactly when Contact1ID has a value. Unlike Disability8, no lookup list is consulted
    ''' here.
    ''' </summary>
    Public Property Contact1ID_IsChecked As Boolean
        Get
            Return Contact1ID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oValue As Boolean = Contact1ID.HasValue
            ' Only unchecking acts, by clearing Contact1ID through its setter. Setting True leaves
            ' Contact1ID as it is, so the box reads checked only once an ID has been assigned
            ' through Contact1ID.
            If value = False Then
                Contact1ID = Nothing
            Else
            End If
            ' Raised on every path. After a True assignment with no ID present, a bound checkbox
            ' re-reads False.
            RaisePropertyChanged("Contact1ID_IsChecked")
            RaisePropertyChanged("Contact1ID_Visible")
            PropertyModified("Contact1ID_IsChecked", oValue, True)

        End Set
    End Property
    Public ReadOnly Property Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID")
                Case 0 : Return False
                Case 1 : Return True
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso Contact1ID.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("Contact1ID")
            If s = "" Then s = "Enter Contact1ID"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Contact1ID but reads and writes ItemModel.Contact2ID under the "Contact2ID" key.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public Property Contact2ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Contact2ID.HasValue Then
                    Return ItemModel.Contact2ID
                Else
                    Return Nothing
                End If
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Guid?)("Contact2ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oValue As System.Nullable(Of System.Guid) = ItemModel.Contact2ID
            If ChangePropertyValue(ItemModel.Contact2ID, value, "Contact2ID") Then RaisePropertyChanged("Contact2ID")
            PropertyModified(Of Guid?)("Contact2ID", oValue, True)
        End Set
    End Property
    Public ReadOnly Property Contact2ID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Contact2ID", s) Then s = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Same behaviour as Contact1ID_IsChecked, applied to Contact2ID: checked when an ID is
    ''' present, and unchecking clears it.
    ''' </summary>
    Public Property Contact2ID_IsChecked As Boolean
        Get
            Return Contact2ID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oValue As Boolean = Contact2ID.HasValue
            If value = False Then
                Contact2ID = Nothing
            Else
            End If
            RaisePropertyChanged("Contact2ID_IsChecked")
            RaisePropertyChanged("Contact2ID_Visible")
            PropertyModified("Contact2ID_IsChecked", oValue, True)

        End Set
    End Property
    Public ReadOnly Property Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID")
                Case 0 : Return False
                Case 1 : Return True
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso Contact2ID.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("Contact2ID")
            If s = "" Then s = "Enter Contact2ID"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid relationship type for the first contact. Its checkbox companion draws a
    ''' default from AvailableRelationshipTypeLK.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public Property Contact1RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Contact1RelationshipType.HasValue Then
                    Return ItemModel.Contact1RelationshipType
                Else
                    Return Nothing
                End If
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Guid?)("Contact1RelationshipType")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oValue As System.Nullable(Of System.Guid) = ItemModel.Contact1RelationshipType
            If ChangePropertyValue(ItemModel.Contact1RelationshipType, value, "Contact1RelationshipType") Then RaisePropertyChanged("Contact1RelationshipType")
            PropertyModified(Of Guid?)("Contact1RelationshipType", oValue, True)
        End Set
    End Property
    Public ReadOnly Property Contact1RelationshipType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Contact1RelationshipType", s) Then s = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Checked exactly when Contact1RelationshipType has a value.
    ''' </summary>
    Public Property Contact1RelationshipType_IsChecked As Boolean
        Get
            Return Contact1RelationshipType.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oValue As Boolean = Contact1RelationshipType.HasValue
            If value = False Then
                Contact1RelationshipType = Nothing
            Else
                ' With no relationship types available, only a message is shown and the value
                ' stays empty, so the checkbox falls back to unchecked.
                If AvailableRelationshipTypeLK.Count = 0 Then
                    DisplayMessage("Select " & Contact1RelationshipType_Label, "No 'Relationship Types' found. Please close this form and define at least one 'Relationship Type' in order to select this option")
                Else
                    ' When types exist, the first entry in AvailableRelationshipTypeLK becomes the
                    ' default selection. Its change is raised so a bound selector updates.
                    Contact1RelationshipType_RelationshipTypeLK = AvailableRelationshipTypeLK(0)
                    RaisePropertyChanged("Contact1RelationshipType_RelationshipTypeLK")
                End If
            End If
            ' Visible is refreshed together with IsChecked because its code-2 rule depends on
            ' whether the relationship type has a value.
            RaisePropertyChanged("Contact1RelationshipType_IsChecked")
            RaisePropertyChanged("Contact1RelationshipType_Visible")
            PropertyModified("Contact1RelationshipType_IsChecked", oValue, True)

        End Set
    End Property
    Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType")
                Case 0 : Return False
                Case 1 : Return True
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso Contact1RelationshipType.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("Contact1RelationshipType")
            If s = "" Then s = "Enter Contact1RelationshipType"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Contact1RelationshipType, stored in ItemModel.Contact2RelationshipType.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public Property Contact2RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Contact2RelationshipType.HasValue Then
                    Return ItemModel.Contact2RelationshipType
                Else
                    Return Nothing
                End If
            Else
                If LKPupilViewModel IsNot Nothing Then
                    Return LKPupilViewModel.GetValue(Of Guid?)("Contact2RelationshipType")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Dim oValue As System.Nullable(Of System.Guid) = ItemModel.Contact2RelationshipType
            If ChangePropertyValue(ItemModel.Contact2RelationshipType, value, "Contact2RelationshipType") Then RaisePropertyChanged("Contact2RelationshipType")
            PropertyModified(Of Guid?)("Contact2RelationshipType", oValue, True)
        End Set
    End Property
    Public ReadOnly Property Contact2RelationshipType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Contact2RelationshipType", s) Then s = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Shares AvailableRelationshipTypeLK with the first contact. Checking either box therefore
    ''' defaults to the same first entry.
    ''' </summary>
    Public Property Contact2RelationshipType_IsChecked As Boolean
        Get
            Return Contact2RelationshipType.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oValue As Boolean = Contact2RelationshipType.HasValue
            If value = False Then
                Contact2RelationshipType = Nothing
            Else
                If AvailableRelationshipTypeLK.Count = 0 Then
                    DisplayMessage("Select " & Contact2RelationshipType_Label, "No 'Relationship Types' found. Please close this form and define at least one 'Relationship Type' in order to select this option")
                Else
                    Contact2RelationshipType_RelationshipTypeLK = AvailableRelationshipTypeLK(0)
                    RaisePropertyChanged("Contact2RelationshipType_RelationshipTypeLK")
                End If
            End If
            RaisePropertyChanged("Contact2RelationshipType_IsChecked")
            RaisePropertyChanged("Contact2RelationshipType_Visible")
            PropertyModified("Contact2RelationshipType_IsChecked", oValue, True)

        End Set
    End Property
    Public ReadOnly Property Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2RelationshipType")
                Case 0 : Return False
                Case 1 : Return True
                Case 2 : If Me.ViewMode = ViewModeEnum.Display AndAlso Contact2RelationshipType.HasValue = False Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Contact2RelationshipType_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("Contact2RelationshipType")
            If s = "" Then s = "Enter Contact2RelationshipType"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Display text for ContactShareInfoQuestionDate. A value supplied by UserGetFormattedValue
    ''' wins; otherwise the date is formatted here.
    ''' </summary>
    Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim sResult As String = ""
            If UserGetFormattedValue("ContactShareInfoQuestionDate", sResult) Then Return sResult
            ' An empty date leaves sResult as "". A set date is rendered with the current UI
            ' culture as a two-digit day, the abbreviated month name and a two-digit year, joined
            ' by hyphens.
            If ContactShareInfoQuestionDate.HasValue Then sResult = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ContactShareInfoQuestionDate)
            Return sResult
        End Get
    End Property

#End Region

#End Region

End Class
