' Exposes the columns of a prospectus item record as bindable properties. Each field getter checks
' design mode first, then reads ItemModel, then asks LKProspectusItemViewModel for the value by
' property name, and finally falls back to a default. Each field setter writes only through
' ItemModel via ChangePropertyValue and raises change notifications for the field and any
' properties derived from it. It then flags the item model, the parent collection (when Attached)
' and this view model as modified, and passes the pre-change value to PropertyModified. Companion
' _Label, _ToolTip and _Visible properties let user-defined overrides win before falling back to
' XperiosLanguage strings or built-in visibility rules.
Option Strict On
Option Explicit On
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core


Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Properties"

    ''' <summary>
    ''' The optional form reference, resolved in a fixed order. In design mode a fixed value is
    ''' returned. Otherwise ItemModel wins when present; without it, the value comes from the lookup
    ''' view model. When neither source exists, the result is Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Guid?
        Get
            Dim result As Guid?
            ' Checked before ItemModel, so in design mode neither the model nor the lookup view
            ' model is ever touched.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm.HasValue Then
                    result = ItemModel.AdditionalInformationForm
                Else
                    result = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                ' The lookup is keyed by the literal property name, so renaming the property
                ' without changing this string would silently read a different or missing entry.
                result = LKProspectusItemViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped entirely, with no notification and no
            ' modified flags, even when the getter is showing a value from the lookup view model.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified later receives the
                ' value as it was before this assignment.
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                ' Notifications fire only when ChangePropertyValue reports a change. _Visible is
                ' included because its result depends on whether this field has a value when
                ' ViewMode is 0.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
                End If
                ' These steps sit outside the ChangePropertyValue test, so assigning the same
                ' value again still marks the item, its collection and this view model as
                ' modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is only consulted when Attached is True, so a detached item
                ' never reaches into a collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Runs after the model already holds the new value and receives the earlier value
                ' captured above.
                Me.PropertyModified(Of Guid?)("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills result and returns True when a user-defined label exists. Only when it
    ''' returns False is the localized string used, with "Additional Information Form" as the
    ''' default text for the key.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Holds no state of its own: it is True exactly when AdditionalInformationForm has a value, so
    ''' every change to the form reference is reflected here.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            ' Read through the public getter, so in design mode or with only the lookup view model
            ' it reports that source's state.
            Dim oldValue As Boolean = AdditionalInformationForm.HasValue
            ' Unchecking clears the reference through the main setter, which is a no-op when
            ' ItemModel is Nothing.
            If Not value Then
                AdditionalInformationForm = Nothing
            ElseIf AvailableTortenixFormLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
            Else
                ' The Count check above guarantees index 0 exists, so checking the box always
                ' selects the first available form.
                AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
            End If
            ' Raised on every path, including the message path, so the view always re-reads the
            ' derived state.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            Me.PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-code result of Hide or Show wins outright. When Notspecified, ViewMode 0 hides an
    ''' empty reference, and any other ViewMode shows it. For example, in ViewMode 0 a Nothing
    ''' reference gives False, while in ViewMode 1 the same reference gives True.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not AdditionalInformationForm.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any visibility value other than the three handled above hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. Because VB string "=" treats Nothing as equal to "", a Nothing
    ''' result also falls back to the localized text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AdditionalInformationForm")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Stored as Byte, so the setter can only receive 0 to 255. Design mode shows 1, and with no
    ''' model or lookup the value is 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.AgeFrom
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Byte)("AgeFrom")
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Byte)
            ' Same sequence as the other setters: compare and notify, then mark the model,
            ' collection and view model modified, then report the old value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.AgeFrom
                If Me.ChangePropertyValue(Of Byte)(ItemModel.AgeFrom, value, "AgeFrom") Then
                    RaisePropertyChanged("AgeFrom")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Byte)("AgeFrom", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AgeFrom", result) Then
                result = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the form references and FromSchoolYear, Notspecified always shows this field,
    ''' whatever its value or the ViewMode.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AgeFrom")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same read order and Byte range as AgeFrom. This setter writes AgeTo on its own and does not
    ''' read AgeFrom.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.AgeTo
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Byte)("AgeTo")
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.AgeTo
                ' Only AgeTo itself is notified, because no derived property of this view model
                ' depends on it.
                If Me.ChangePropertyValue(Of Byte)(ItemModel.AgeTo, value, "AgeTo") Then
                    RaisePropertyChanged("AgeTo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Byte)("AgeTo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AgeTo", result) Then
                result = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AgeTo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AgeTo_ToolTip", "Enter Age To")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Design mode and the no-source fallback both yield False, so the two cases are
    ''' indistinguishable to a binding.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Archive")>
    Public Property Archive As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Archive
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Boolean)("Archive")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Archive
                ' The old value is read before this call, so PropertyModified below can report the
                ' flag as it was.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Boolean)("Archive", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows the flag regardless of its value.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Archive")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins. Otherwise the code maps 0 to "None", 1 to "Daily" and
    ''' 2 to "Termly", and any other value to "". For example, a Frequency of 2 yields "Termly" and
    ''' 5 yields "".
    ''' </summary>
    Public ReadOnly Property Frequency_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Frequency", result) Then
                Dim frequencyValue As Byte? = Frequency
                ' Comparing a Nothing Byte? with 0 yields Nothing, which If treats as False, so a
                ' Frequency of Nothing falls through every test to "".
                If frequencyValue = 0 Then
                    result = "None"
                ElseIf frequencyValue = 1 Then
                    result = "Daily"
                ElseIf frequencyValue = 2 Then
                    result = "Termly"
                Else
                    result = ""
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable in the view model, so the lookup view model and the no-source case can report
    ''' Nothing. Design mode reports 0, which Frequency_Formatted shows as "None".
    ''' </summary>
    <VSEditor("tblProspectusItem", "Frequency")>
    Public Property Frequency As Byte?
        Get
            Dim result As Byte?
            If Bootstrapper.IsDesignMode Then
                result = CByte(0)
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Frequency
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Byte?)("Frequency")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Byte?)
            ' Assigning Nothing is ignored entirely: no model write, no notifications, no modified
            ' flags and no PropertyModified call.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As Byte? = ItemModel.Frequency
                ' Only the unwrapped Byte is handed to ChangePropertyValue, while oldValue is kept
                ' as Byte? for PropertyModified.
                If Me.ChangePropertyValue(Of Byte)(ItemModel.Frequency, value.Value, "Frequency") Then
                    RaisePropertyChanged("Frequency")
                    ' Frequency_Formatted is derived from Frequency, so it must be re-read
                    ' whenever the code changes.
                    RaisePropertyChanged("Frequency_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Byte?)("Frequency", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Frequency_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Frequency", result) Then
                result = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility keys "Frequency_None", "Frequency_Daily" and "Frequency_Termly"
    ''' correspond to codes 0, 1 and 2 in Frequency_Formatted. Each can be hidden by user code
    ''' independently of the others.
    ''' </summary>
    Public ReadOnly Property Frequency_None_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Frequency_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency_Daily_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Frequency_Daily")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency_Termly_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Frequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Frequency")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "Enter Frequency")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer field. Design mode shows 1, and with no model or lookup the value is 0, which
    ''' FromSchoolYear_Visible treats as empty.
    ''' </summary>
    <VSEditor("tblProspectusItem", "FromSchoolYear")>
    Public Property FromSchoolYear As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.FromSchoolYear
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Integer)("FromSchoolYear")
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.FromSchoolYear
                ' Only FromSchoolYear itself is notified. FromSchoolYear_Visible depends on the
                ' value but is not re-raised here.
                If Me.ChangePropertyValue(Of Integer)(ItemModel.FromSchoolYear, value, "FromSchoolYear") Then
                    RaisePropertyChanged("FromSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("FromSchoolYear", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromSchoolYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("FromSchoolYear", result) Then
                result = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Zero counts as empty here: when user code returns Notspecified and ViewMode is 0, a year of
    ''' 0 hides the field and any other year shows it. For example, ViewMode 0 with a year of 0
    ''' gives False, while ViewMode 2 with a year of 0 gives True.
    ''' </summary>
    Public ReadOnly Property FromSchoolYear_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If FromSchoolYear = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("FromSchoolYear")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("FromSchoolYear_ToolTip", "Enter From School Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same read order and defaults as Archive: False in design mode and with no source.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public Property HireAvailable As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.HireAvailable
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Boolean)("HireAvailable")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.HireAvailable
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.HireAvailable, value, "HireAvailable") Then
                    RaisePropertyChanged("HireAvailable")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Boolean)("HireAvailable", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireAvailable", result) Then
                result = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireAvailable")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("HireAvailable_ToolTip", "Enter Hire Available")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Mirrors AdditionalInformationForm: design mode gives a fixed value, then ItemModel, then the
    ''' lookup view model by name, else Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireInformationForm")>
    Public Property HireInformationForm As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.HireInformationForm.HasValue Then
                    result = ItemModel.HireInformationForm
                Else
                    result = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Guid?)("HireInformationForm")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.HireInformationForm
                ' Visibility is re-raised because HireInformationForm_Visible hides an empty
                ' reference in ViewMode 0.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.HireInformationForm, value, "HireInformationForm") Then
                    RaisePropertyChanged("HireInformationForm")
                    RaisePropertyChanged("HireInformationForm_Visible")
                    RaisePropertyChanged("HireInformationForm_HireInformationFormLK")
                End If
                ' Marking happens even when ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("HireInformationForm", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Derived from HireInformationForm.HasValue. Setting True picks the first available form,
    ''' setting False clears the reference, and an empty form list leaves it unchanged after showing
    ''' a message.
    ''' </summary>
    Public Property HireInformationForm_IsChecked As Boolean
        Get
            Return HireInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = HireInformationForm.HasValue
            If Not value Then
                HireInformationForm = Nothing
            ElseIf AvailableTortenixFormLK.Count = 0 Then
                ' The value stays Nothing on this path, so the notifications below make a bound
                ' checkbox fall back to unchecked.
                BaseViewModel.DisplayMessage("Select " & HireInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
            Else
                ' Safe to index because the branch above handles a Count of 0.
                HireInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                RaisePropertyChanged("HireInformationForm_TortenixFormLK")
            End If
            RaisePropertyChanged("HireInformationForm_IsChecked")
            RaisePropertyChanged("HireInformationForm_Visible")
            Me.PropertyModified(Of Boolean)("HireInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as AdditionalInformationForm_Visible: Hide and Show win, and Notspecified hides an
    ''' empty reference only in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not HireInformationForm.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireInformationForm")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("HireInformationForm_ToolTip", "Enter Hire Information Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same read order and defaults as Archive and HireAvailable.
    ''' </summary>
    <VSEditor("tblProspectusItem", "LinkedToTerms")>
    Public Property LinkedToTerms As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.LinkedToTerms
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Boolean)("LinkedToTerms")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.LinkedToTerms
                ' Only LinkedToTerms is notified, since no other property of this view model reads
                ' it.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.LinkedToTerms, value, "LinkedToTerms") Then
                    RaisePropertyChanged("LinkedToTerms")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Boolean)("LinkedToTerms", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkedToTerms_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LinkedToTerms", result) Then
                result = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always shows the flag.
    ''' </summary>
    Public ReadOnly Property LinkedToTerms_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LinkedToTerms")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("LinkedToTerms_ToolTip", "Enter Linked To Terms")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer field read in the usual order, with 1 in design mode and 0 when no model or lookup
    ''' exists.
    ''' </summary>
    <VSEditor("tblProspectusItem", "MaximumFrequencyUnit")>
    Public Property MaximumFrequencyUnit As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.MaximumFrequencyUnit
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                result = LKProspectusItemViewModel.GetValue(Of Integer)("MaximumFrequencyUnit")
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.MaximumFrequencyUnit
                ' Same compare, notify and mark-modified sequence as the other Integer field,
                ' FromSchoolYear.
                If Me.ChangePropertyValue(Of Integer)(ItemModel.MaximumFrequencyUnit, value, "MaximumFrequencyUnit") Then
                    RaisePropertyChanged("MaximumFrequencyUnit")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("MaximumFrequencyUnit", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it returns True, and otherwise from the localized
    ''' string with "Maximum Frequency Unit" as the default.
    ''' </summary>
    Public ReadOnly Property MaximumFrequencyUnit_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MaximumFrequencyUnit", result) Then
                result = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            End If
            Return result
        End Get
    End Property

#End Region

End Class
