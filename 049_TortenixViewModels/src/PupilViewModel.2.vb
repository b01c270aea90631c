' Exposes pupil record columns to data binding: a free-text education establishment, a disability
' note and seven nullable disability lookup identifiers. Each field has a value property plus
' Label, Visible and ToolTip companions, and lookup slots add an IsChecked toggle. Reads go to the
' loaded ItemModel, or failing that to LKPupilViewModel by column name. Writes go only to
' ItemModel through ChangePropertyValue, then RaisePropertyChanged and PropertyModified. The
' disability note is read lazily on first access. Visibility depends on UserCodeCheckVisibility
' and on the shared ViewMode, so the same field can show while editing and hide when displayed
' empty.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel

#Region "Columns"

    ''' <summary>
    ''' The attribute names the table, the column and a 250-character limit. The getter tries
    ''' sources in a fixed order: design mode, then ItemModel, then LKPupilViewModel looked up by
    ''' column name. With neither object present, bindings receive Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public Property EducationEstablishment As String
        Get
            ' In design mode a literal marker string is returned, and neither the model nor
            ' LKPupilViewModel is touched.
            If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.EducationEstablishment
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("EducationEstablishment")

            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored outright: the model keeps its text, no change event is
            ' raised and nothing is recorded as modified. Blanking the field needs an empty
            ' string. Writes go straight to ItemModel, so a model must be loaded before assigning.
            If value IsNot Nothing Then
                ' The original is captured before ChangePropertyValue receives the model property,
                ' because that call may replace it and PropertyModified needs the earlier value.
                Dim lOrigValue As String = ItemModel.EducationEstablishment
                ' The change notification depends on ChangePropertyValue returning True. The next
                ' line runs either way.
                If ChangePropertyValue(ItemModel.EducationEstablishment, value, "EducationEstablishment") Then RaisePropertyChanged("EducationEstablishment")
                ' PropertyModified runs on every non-null assignment, even when the value is
                ' unchanged. It receives the column name and the value from before the assignment.
                PropertyModified(Of String)("EducationEstablishment", lOrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user label lookup wins when it returns True. Otherwise the text comes from
    ''' EnsembleViewModel.GetTextString, given the column name and a spaced display text.
    ''' </summary>
    Public ReadOnly Property EducationEstablishment_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("EducationEstablishment", value) = False Then
                value = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_Visible() As Boolean
        Get
            ' Example: if UserCodeCheckVisibility returns vsNotEmpty in Display mode and the value
            ' is Nothing, the VB comparison Nothing = "" is True, so the field is hidden. The same
            ' value in any other view mode leaves it visible.
            Select Case UserCodeCheckVisibility("EducationEstablishment")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        If EducationEstablishment = "" Then Return False
                    End If
                    Return True
                ' Any result other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_ToolTip() As String
        Get
            Dim value = UserDefinedToolTip("EducationEstablishment")
            ' VB treats Nothing as equal to "", so a missing user tooltip also falls back to the
            ' generated "Enter ..." text.
            If value = "" Then value = "Enter EducationEstablishment"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The column allows up to 10000 characters, and the text is loaded lazily rather than with the
    ''' rest of the record.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public Property DisabilityNote As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisabilityNote Value)"
            If ItemModel IsNot Nothing Then
                ' ReadDisabilityNote is called only for a record that is not a new object, whose
                ' note is not yet flagged as read and not flagged as being read. A new record
                ' therefore never triggers a read, and a read already flagged as in progress is
                ' not started again.
                If ItemModel.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.NewObject AndAlso ItemModel.DisabilityNote_Read = False AndAlso ItemModel.DisabilityNote_Reading = False Then
                    ReadDisabilityNote()
                End If
                ' Whatever ItemModel holds after the possible read is returned; for a new object
                ' that is the in-memory value.
                Return ItemModel.DisabilityNote
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("DisabilityNote")

            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                Dim lOrigValue As String = ItemModel.DisabilityNote
                If ChangePropertyValue(ItemModel.DisabilityNote, value, "DisabilityNote") Then RaisePropertyChanged("DisabilityNote")
                ' The modified flag is set on every non-null assignment, even when
                ' ChangePropertyValue reports no change. It is kept on the model separately from
                ' the PropertyModified record.
                ItemModel.DisabilityNote_Modified = True 'Flag the property as modified
                PropertyModified(Of String)("DisabilityNote", lOrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DisabilityNote_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("DisabilityNote", value) = False Then
                value = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisabilityNote")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        ' This comparison calls the DisabilityNote getter, so evaluating
                        ' visibility in Display mode can itself start ReadDisabilityNote for an
                        ' unread record.
                        If DisabilityNote = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_ToolTip() As String
        Get
            ' As with the other tooltips, an empty or missing user tooltip yields the "Enter ..."
            ' default.
            Dim value = UserDefinedToolTip("DisabilityNote")
            If value = "" Then value = "Enter DisabilityNote"
            Return value
        End Get
    End Property

#End Region

#Region "Lookups"

#Region "Disability1"

#Region "Fields"

    ''' <summary>
    ''' The lookup slot holds a nullable Guid identifier. Unlike the text columns, its setter
    ''' accepts Nothing, which clears the slot.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public Property Disability1 As System.Guid?
        Get

            ' In design mode a fixed parsed Guid is returned, so the slot reads as having a value
            ' and IsChecked reads True.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches yield the model's own value, including Nothing for an empty slot.
                ' With a loaded model, LKPupilViewModel is never consulted, even when the slot is
                ' empty.
                If ItemModel.Disability1.HasValue Then
                    Return ItemModel.Disability1
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability1")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            ' There is no null guard here because Nothing is a legitimate value; unchecking
            ' Disability1_IsChecked relies on it to clear the slot.
            Dim lOrigValue As System.Guid? = ItemModel.Disability1
            If ChangePropertyValue(ItemModel.Disability1, value, "Disability1") Then RaisePropertyChanged("Disability1")
            PropertyModified(Of System.Guid?)("Disability1", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability1_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability1", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The checked state is not stored anywhere; it is derived each time from whether Disability1
    ''' has a value.
    ''' </summary>
    Public Property Disability1_IsChecked() As Boolean
        Get

            Dim c As Boolean = Disability1.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            Dim lOrigValue As Boolean = Disability1.HasValue
            ' Unchecking clears the slot through the Disability1 setter. That records a
            ' modification for Disability1 as well as the one for Disability1_IsChecked below.
            If Not value Then
                Disability1 = Nothing
            Else
                ' Count is tested before index 0 is read, so the indexing never runs on an empty
                ' list. With an empty list, only a message is shown and Disability1 stays Nothing.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Disability1_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    ' Example: with three entries available, checking assigns the first entry,
                    ' index 0, to Disability1_DisabilityLK as the default choice.
                    Disability1_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability1_DisabilityLK")
                End If
            End If

            ' The event is raised unconditionally so a bound checkbox re-reads the getter. In the
            ' empty-list case the getter still returns False, and the box reverts to unchecked.
            RaisePropertyChanged("Disability1_IsChecked")
            ' Visible is re-announced because its vsNotEmpty branch depends on
            ' Disability1.HasValue, which may have just changed.
            RaisePropertyChanged("Disability1_Visible")
            ' The modification is recorded under the IsChecked name with the boolean state from
            ' before the set, not with the Guid.
            PropertyModified(Of Boolean)("Disability1_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability1")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        ' For lookup slots, emptiness means having no Guid rather than a string
                        ' comparison.
                        If Not Disability1.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability1_ToolTip() As String
        Get
            Dim value = UserDefinedToolTip("Disability1")
            If value = "" Then value = "Enter Disability1"
            Return value
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability1

#Region "Disability2"

#Region "Fields"

    ''' <summary>
    ''' Disability2 repeats the Disability1 pattern against its own model column. Every slot takes
    ''' its check default from the same AvailableDisabilityLK list.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public Property Disability2 As System.Guid?
        Get

            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability2.HasValue Then
                    Return ItemModel.Disability2
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability2")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            ' Example: if Disability2 holds a Guid and Nothing is assigned, that Guid is captured
            ' and the model is cleared. A change is raised if ChangePropertyValue reports one, and
            ' PropertyModified receives the old Guid.
            Dim lOrigValue As System.Guid? = ItemModel.Disability2
            If ChangePropertyValue(ItemModel.Disability2, value, "Disability2") Then RaisePropertyChanged("Disability2")
            PropertyModified(Of System.Guid?)("Disability2", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability2_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability2", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            End If
            Return value
        End Get
    End Property

    Public Property Disability2_IsChecked() As Boolean
        Get

            ' The value comes from the Disability2 property rather than ItemModel directly.
            ' Without a model the state follows LKPupilViewModel, and in design mode it is always
            ' True.
            Dim c As Boolean = Disability2.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            ' The original state is captured before either branch runs. In a failed check on an
            ' empty list it is False, and so is the resulting state.
            Dim lOrigValue As Boolean = Disability2.HasValue
            If Not value Then
                Disability2 = Nothing
            Else
                If AvailableDisabilityLK.Count = 0 Then
                    ' The prompt title is built from Disability2_Label, so a user-defined label
                    ' for this slot also appears in the message.
                    BaseViewModel.DisplayMessage("Select " & Disability2_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    Disability2_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability2_DisabilityLK")
                End If
            End If

            RaisePropertyChanged("Disability2_IsChecked")
            RaisePropertyChanged("Disability2_Visible")
            PropertyModified(Of Boolean)("Disability2_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability2")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        ' Only Display mode with vsNotEmpty hides an empty slot. In other view
                        ' modes it stays visible so a value can still be chosen.
                        If Not Disability2.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability2_ToolTip() As String
        Get
            Dim value = UserDefinedToolTip("Disability2")
            If value = "" Then value = "Enter Disability2"
            Return value
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability2

#Region "Disability3"

#Region "Fields"

    ''' <summary>
    ''' Disability3 follows the same getter order: design mode, loaded ItemModel, then
    ''' LKPupilViewModel by column name.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public Property Disability3 As System.Guid?
        Get

            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability3.HasValue Then
                    Return ItemModel.Disability3
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability3")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            ' Unlike the getter, the setter never falls back to LKPupilViewModel; writes always
            ' target ItemModel.
            Dim lOrigValue As System.Guid? = ItemModel.Disability3
            If ChangePropertyValue(ItemModel.Disability3, value, "Disability3") Then RaisePropertyChanged("Disability3")
            PropertyModified(Of System.Guid?)("Disability3", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability3_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability3", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            End If
            Return value
        End Get
    End Property

    Public Property Disability3_IsChecked() As Boolean
        Get

            Dim c As Boolean = Disability3.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            ' The checkbox state from before the set is read through the Disability3 getter, so it
            ' reflects the same source the UI shows.
            Dim lOrigValue As Boolean = Disability3.HasValue
            If Not value Then
                Disability3 = Nothing
            Else
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Disability3_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    ' Only the first available entry is used as the default; choosing a different
                    ' entry happens through Disability3_DisabilityLK itself.
                    Disability3_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability3_DisabilityLK")
                End If
            End If

            RaisePropertyChanged("Disability3_IsChecked")
            RaisePropertyChanged("Disability3_Visible")
            PropertyModified(Of Boolean)("Disability3_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability3")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        ' Example: in Display mode with vsNotEmpty, a slot holding a Guid is
                        ' visible and an empty one is hidden. With vsTrue the slot shows
                        ' regardless of its value.
                        If Not Disability3.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability3_ToolTip() As String
        Get
            Dim value = UserDefinedToolTip("Disability3")
            If value = "" Then value = "Enter Disability3"
            Return value
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability3

#Region "Disability4"

#Region "Fields"

    ''' <summary>
    ''' Disability4 is another nullable identifier slot with the same read order and the same
    ''' clearing behaviour.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public Property Disability4 As System.Guid?
        Get

            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability4.HasValue Then
                    Return ItemModel.Disability4
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability4")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            Dim lOrigValue As System.Guid? = ItemModel.Disability4
            If ChangePropertyValue(ItemModel.Disability4, value, "Disability4") Then RaisePropertyChanged("Disability4")
            ' PropertyModified is called whether or not the value actually changed, matching the
            ' other columns.
            PropertyModified(Of System.Guid?)("Disability4", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability4_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability4", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            End If
            Return value
        End Get
    End Property

    Public Property Disability4_IsChecked() As Boolean
        Get

            Dim c As Boolean = Disability4.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            Dim lOrigValue As Boolean = Disability4.HasValue
            If Not value Then
                ' Unchecking a slot that is already empty still runs the Disability4 setter, so
                ' PropertyModified is called with Nothing as the original.
                Disability4 = Nothing
            Else
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Disability4_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    Disability4_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability4_DisabilityLK")
                End If
            End If

            ' Both notifications follow the branch, so listeners see the final state after either
            ' the clear or the default assignment.
            RaisePropertyChanged("Disability4_IsChecked")
            RaisePropertyChanged("Disability4_Visible")
            PropertyModified(Of Boolean)("Disability4_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability4_Visible() As Boolean
        Get
            ' The customization hook is queried by column name on every read of this property;
            ' nothing is cached between reads.
            Select Case UserCodeCheckVisibility("Disability4")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        If Not Disability4.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability4_ToolTip() As String
        Get
            Dim value = UserDefinedToolTip("Disability4")
            If value = "" Then value = "Enter Disability4"
            Return value
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability4

#Region "Disability5"

#Region "Fields"

    ''' <summary>
    ''' Disability5 mirrors the other slots; its label default text is "Disability 5" unless a user
    ''' label is defined.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public Property Disability5 As System.Guid?
        Get

            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability5.HasValue Then
                    Return ItemModel.Disability5
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability5")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            Dim lOrigValue As System.Guid? = ItemModel.Disability5
            If ChangePropertyValue(ItemModel.Disability5, value, "Disability5") Then RaisePropertyChanged("Disability5")
            PropertyModified(Of System.Guid?)("Disability5", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability5_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability5", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Reading IsChecked goes through the Disability5 getter, so it sees the same fallback order as
    ''' the value itself.
    ''' </summary>
    Public Property Disability5_IsChecked() As Boolean
        Get

            Dim c As Boolean = Disability5.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            Dim lOrigValue As Boolean = Disability5.HasValue
            If Not value Then
                Disability5 = Nothing
            Else
                ' If AvailableDisabilityLK is empty when the box is checked, the only effect apart
                ' from the notifications is the message; the model is left unchanged.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Disability5_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    Disability5_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability5_DisabilityLK")
                End If
            End If

            RaisePropertyChanged("Disability5_IsChecked")
            RaisePropertyChanged("Disability5_Visible")
            PropertyModified(Of Boolean)("Disability5_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability5_Visible() As Boolean
        Get
            ' A result of vsFalse hides the slot even when it holds a value.
            Select Case UserCodeCheckVisibility("Disability5")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        If Not Disability5.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability5_ToolTip() As String
        Get
            ' The tooltip is looked up by column name each time; the default is "Enter
            ' Disability5".
            Dim value = UserDefinedToolTip("Disability5")
            If value = "" Then value = "Enter Disability5"
            Return value
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability5

#Region "Disability6"

#Region "Fields"

    ''' <summary>
    ''' Disability6 is one more identifier slot, independent of the other six apart from sharing
    ''' AvailableDisabilityLK.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public Property Disability6 As System.Guid?
        Get

            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability6.HasValue Then
                    Return ItemModel.Disability6
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability6")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            ' The previous Guid or Nothing is kept for PropertyModified before the model is
            ' overwritten.
            Dim lOrigValue As System.Guid? = ItemModel.Disability6
            If ChangePropertyValue(ItemModel.Disability6, value, "Disability6") Then RaisePropertyChanged("Disability6")
            PropertyModified(Of System.Guid?)("Disability6", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability6_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability6", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            End If
            Return value
        End Get
    End Property

    Public Property Disability6_IsChecked() As Boolean
        Get

            Dim c As Boolean = Disability6.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            Dim lOrigValue As Boolean = Disability6.HasValue
            If Not value Then
                ' Clearing needs no lookup list, so unchecking works even when
                ' AvailableDisabilityLK is empty.
                Disability6 = Nothing
            Else
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Disability6_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    Disability6_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability6_DisabilityLK")
                End If
            End If

            RaisePropertyChanged("Disability6_IsChecked")
            RaisePropertyChanged("Disability6_Visible")
            ' The IsChecked record uses the boolean state from before the set: True when
            ' unchecking a filled slot, False when checking an empty one.
            PropertyModified(Of Boolean)("Disability6_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability6_Visible() As Boolean
        Get
            ' The same three-way rule as the other slots: forced hidden, forced visible, or hidden
            ' only when empty in Display mode.
            Select Case UserCodeCheckVisibility("Disability6")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        If Not Disability6.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability6_ToolTip() As String
        Get
            Dim value = UserDefinedToolTip("Disability6")
            If value = "" Then value = "Enter Disability6"
            Return value
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability6

#Region "Disability7"

#Region "Fields"

    ''' <summary>
    ''' Disability7 is the last lookup slot and follows the same value, label, checkbox and
    ''' visibility pattern.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public Property Disability7 As System.Guid?
        Get

            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Disability7.HasValue Then
                    Return ItemModel.Disability7
                Else
                    Return Nothing
                End If
            End If
            If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of System.Guid?)("Disability7")

            Return Nothing
        End Get
        Set(ByVal value As System.Guid?)
            ' The original is read from ItemModel before ChangePropertyValue runs, so the setter
            ' needs a loaded model like the others.
            Dim lOrigValue As System.Guid? = ItemModel.Disability7
            If ChangePropertyValue(ItemModel.Disability7, value, "Disability7") Then RaisePropertyChanged("Disability7")
            PropertyModified(Of System.Guid?)("Disability7", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability7_Label() As String
        Get
            Dim value = ""
            If UserGetLabelDsc("Disability7", value) = False Then
                value = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            End If
            Return value
        End Get
    End Property

    Public Property Disability7_IsChecked() As Boolean
        Get

            Dim c As Boolean = Disability7.HasValue
            Return c

        End Get
        Set(ByVal value As Boolean)

            Dim lOrigValue As Boolean = Disability7.HasValue
            If Not value Then
                Disability7 = Nothing
            Else
                ' The default comes from the first entry of the shared list, the same entry any
                ' other slot would take when checked at that moment.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Disability7_Label, "No '" & "Disabilitys" & "' found. Please close this form and define at least one '" & "Disability" & "' in order to select this option")
                Else
                    Disability7_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability7_DisabilityLK")
                End If
            End If

            ' The checkbox and visibility notifications are raised even when nothing changed, so
            ' bound controls re-read both.
            RaisePropertyChanged("Disability7_IsChecked")
            RaisePropertyChanged("Disability7_Visible")
            PropertyModified(Of Boolean)("Disability7_IsChecked", lOrigValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability7_Visible() As Boolean
        Get
            ' Example: with vsNotEmpty in Display mode, an empty Disability7 is hidden. After
            ' checking assigns a default, the re-announced Visible reads True.
            Select Case UserCodeCheckVisibility("Disability7")
                Case CheckVisibilityEnum.vsFalse
                    Return False
                Case CheckVisibilityEnum.vsTrue
                    Return True
                Case CheckVisibilityEnum.vsNotEmpty
                    If ViewMode = ViewModeEnum.Display Then
                        If Not Disability7.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Fields

#End Region 'Disability7

#End Region 'Lookups

End Class
