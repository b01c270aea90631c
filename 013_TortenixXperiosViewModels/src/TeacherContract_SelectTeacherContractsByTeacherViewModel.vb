' Wraps one contract row of a by-teacher contract listing as a bindable list item, exposing each
' column of its model together with matching label, visibility and tooltip properties for the UI.
' Every editable property reads from and writes to ItemModel, and each setter follows the same
' sequence: capture the old value, apply it through ChangePropertyValue, notify bindings, mark the
' model and this item modified, flag the parent collection if attached, then report the edit
' through PropertyModified. Labels, tooltips and visibility each ask a user-customisation hook
' first and fall back to built-in defaults. The constructor wires the item to its parent
' collection before initialisation runs, and design mode bypasses the model entirely by returning
' fixed sample values.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Each instance holds one TeacherContract_SelectTeacherContractsByTeacherModel in the base
''' ItemModelBase, and all bound properties go through it, so edits made before a model is assigned
''' are silently dropped by the setters' ItemModel guards.
''' </summary>
Public Class TeacherContract_SelectTeacherContractsByTeacherViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Narrows the base ParentListCollection to the concrete collection type; it is Nothing when no
    ''' collection was assigned, which happens in design mode, and the CType cast throws if the base
    ''' holds a collection of another type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As TeacherContract_SelectTeacherContractsByTeacherViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, TeacherContract_SelectTeacherContractsByTeacherViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; reading casts the stored base model, and writing replaces it,
    ''' which changes what every bound property reads without raising any change notification here.
    ''' </summary>
    Public Shadows Property ItemModel As TeacherContract_SelectTeacherContractsByTeacherModel
        Get
            Return CType(MyBase.ItemModelBase, TeacherContract_SelectTeacherContractsByTeacherModel)
        End Get
        Set(value As TeacherContract_SelectTeacherContractsByTeacherModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region " OBJECT PROPERTIES "
    ''' <summary>
    ''' Byte column bound to the model; the setter below is the pattern every editable property in
    ''' this class repeats.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractBasis")>
Public Property ContractBasis As Byte
        Get
            ' Design-mode sample value, returned before any model access so the designer never
            ' touches a missing model.
            If Bootstrapper.IsDesignMode Then Return CByte(1)
            ' Nothing converted to Byte yields 0, so a view model without a model reports a
            ' ContractBasis of 0 rather than failing.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContractBasis
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            ' The prior value is read before ChangePropertyValue so PropertyModified at the end
            ' receives what the model held before the edit.
            Dim _oldValue As Byte = ItemModel.ContractBasis
            ' Change notification is raised only when ChangePropertyValue reports that the value
            ' actually changed, so re-entering the same value does not refresh bindings.
            If ChangePropertyValue(ItemModel.ContractBasis, value, "ContractBasis") Then
                RaisePropertyChanged("ContractBasis")
            End If
            ' These modified flags are set even when the value did not change, so assigning an
            ' identical value still marks the row and its collection as edited.
            ItemModel.MarkAsModified()
            ' A detached item is not in the collection's VmList, so it must not flag the
            ' collection; only attached items propagate the modified state upward.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Runs last so any handling of the edit sees the model already updated and the item
            ' already flagged as modified.
            PropertyModified("ContractBasis", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContractBasis_Label As String
        Get
            Dim _label As String = ""
            ' A user-supplied label wins when UserGetLabelDsc returns True; otherwise the
            ' language-string lookup is used with the English text as its default.
            If Not UserGetLabelDsc("ContractBasis", _label) Then
                _label = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property ContractBasis_Visible As Boolean
        Get
            ' For this column the Automatic setting always shows it, unlike the columns further
            ' down that hide empty values in Original view mode; any unrecognised setting hides
            ' it.
            Select Case UserCodeCheckVisibility("ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContractBasis_ToolTip As String
        Get
            ' An empty user tooltip means no override, so a generic "Enter ..." prompt naming the
            ' property is used instead.
            Dim _toolTip As String = UserDefinedToolTip("ContractBasis")
            If _toolTip = "" Then
                _toolTip = "Enter ContractBasis"
            End If
            Return _toolTip
        End Get
    End Property
    Public ReadOnly Property ContractDocumentUploaded_Formatted As String
        Get
            Dim _formatted As String = ""
            ' A user formatter that returns True supplies the whole text and skips the built-in
            ' date format.
            If UserGetFormattedValue("ContractDocumentUploaded", _formatted) Then Return _formatted
            If ContractDocumentUploaded IsNot Nothing Then
                ' Formats with the current UI culture as a two-digit day, abbreviated month name
                ' and two-digit year; a missing date leaves the result as an empty string.
                _formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContractDocumentUploaded)
            End If
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' Nullable date where Nothing means no upload has been recorded;
    ''' ContractDocumentUploaded_IsChecked below drives it from a checkbox.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentUploaded")>
Public Property ContractDocumentUploaded As Date?
        Get
            ' Design mode returns a fixed sample date so the formatted and visibility properties
            ' have something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            Dim value = ItemModel.ContractDocumentUploaded
            If value.HasValue Then
                Return value
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Same setter sequence as ContractBasis, but assigning Nothing here is allowed and is
            ' how the date is cleared.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Date? = ItemModel.ContractDocumentUploaded
            If ChangePropertyValue(ItemModel.ContractDocumentUploaded, value, "ContractDocumentUploaded") Then
                RaisePropertyChanged("ContractDocumentUploaded")
                ' The formatted text and the visibility both depend on this value, so they are
                ' refreshed together with it.
                RaisePropertyChanged("ContractDocumentUploaded_Formatted")
                RaisePropertyChanged("ContractDocumentUploaded_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ContractDocumentUploaded", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContractDocumentUploaded_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContractDocumentUploaded", _label) Then
                _label = XperiosLanguage.GetLanguageString("ContractDocumentUploaded", "Contract Document Uploaded")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the upload date: checked exactly when a date is present, so the box and the
    ''' date can never disagree.
    ''' </summary>
    Public Property ContractDocumentUploaded_IsChecked As Boolean
        Get
            Return ContractDocumentUploaded IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = ContractDocumentUploaded IsNot Nothing
            ' Unchecking clears the date through the ContractDocumentUploaded setter, so the
            ' model, modified flags and dependent notifications are all handled there.
            If value = False Then
                ContractDocumentUploaded = Nothing
            Else
                ' Checking stamps today's date with the time removed; this also overwrites an
                ' existing date when the box is set to True while already checked.
                ContractDocumentUploaded = DateTime.Now.Date
            End If
            ' The checkbox state and visibility are notified here as well, because the date setter
            ' only raises them when ChangePropertyValue reports a change.
            RaisePropertyChanged("ContractDocumentUploaded_IsChecked")
            RaisePropertyChanged("ContractDocumentUploaded_Visible")
            ' The reported old value is the previous checked state as a Boolean, not the previous
            ' date.
            PropertyModified("ContractDocumentUploaded_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContractDocumentUploaded_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContractDocumentUploaded")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' In Original view mode an Automatic column is hidden when it has no date; in
                    ' any other view mode it stays visible so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        If ContractDocumentUploaded Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContractDocumentUploaded_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("ContractDocumentUploaded")
            If _toolTip = "" Then
                _toolTip = "Enter ContractDocumentUploaded"
            End If
            Return _toolTip
        End Get
    End Property
    <VSEditor("tblTeachingContract", "ContractRequiresSigning")>
Public Property ContractRequiresSigning As Boolean
        Get
            ' Design mode shows the box unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            ' Nothing converted to Boolean is False, so a missing model reads as not requiring
            ' signing.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContractRequiresSigning
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Boolean = ItemModel.ContractRequiresSigning
            If ChangePropertyValue(ItemModel.ContractRequiresSigning, value, "ContractRequiresSigning") Then
                RaisePropertyChanged("ContractRequiresSigning")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ContractRequiresSigning", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContractRequiresSigning_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContractRequiresSigning", _label) Then
                _label = XperiosLanguage.GetLanguageString("ContractRequiresSigning", "Contract Requires Signing")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property ContractRequiresSigning_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContractRequiresSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContractRequiresSigning_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("ContractRequiresSigning")
            If _toolTip = "" Then
                _toolTip = "Enter ContractRequiresSigning"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' MaxLength of 1 limits the editor for this frequency to a single character.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractSigningFrequency", MaxLength:=1)>
Public Property ContractSigningFrequency As String
        Get
            ' Design mode shows a placeholder string so the field has visible width in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(ContractSigningFrequency Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContractSigningFrequency
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely, with no flags set; to clear the frequency a
            ' caller must assign an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As String = ItemModel.ContractSigningFrequency
            If ChangePropertyValue(ItemModel.ContractSigningFrequency, value, "ContractSigningFrequency") Then
                RaisePropertyChanged("ContractSigningFrequency")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ContractSigningFrequency", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContractSigningFrequency_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ContractSigningFrequency", _label) Then
                _label = XperiosLanguage.GetLanguageString("ContractSigningFrequency", "Contract Signing Frequency")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property ContractSigningFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContractSigningFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        ' Visual Basic's = treats a Nothing string as equal to "", so both a null
                        ' and an empty frequency hide the field in Original view mode.
                        If ContractSigningFrequency = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContractSigningFrequency_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("ContractSigningFrequency")
            If _toolTip = "" Then
                _toolTip = "Enter ContractSigningFrequency"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' Nullable integer column; unlike the fields above, the VSEditor attribute names no table for
    ''' it.
    ''' </summary>
    <VSEditor("", "NeedsSigning")>
Public Property NeedsSigning As Integer?
        Get
            ' Design mode returns 1 so the field shows as set.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Dim value = ItemModel.NeedsSigning
            If value.HasValue Then
                Return value
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' Follows the shared setter sequence; Nothing is accepted and clears the value.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Integer? = ItemModel.NeedsSigning
            If ChangePropertyValue(ItemModel.NeedsSigning, value, "NeedsSigning") Then
                RaisePropertyChanged("NeedsSigning")
                ' Visibility depends on this value, so it is refreshed together with it.
                RaisePropertyChanged("NeedsSigning_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("NeedsSigning", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property NeedsSigning_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("NeedsSigning", _label) Then
                _label = XperiosLanguage.GetLanguageString("NeedsSigning", "Needs Signing")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Checked whenever NeedsSigning holds any value, including 0.
    ''' </summary>
    Public Property NeedsSigning_IsChecked As Boolean
        Get
            Return NeedsSigning IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = NeedsSigning IsNot Nothing
            ' Unchecking assigns Nothing through the NeedsSigning setter, which records the change
            ' on the model and flags.
            If value = False Then
                NeedsSigning = Nothing
            End If
            ' Both notifications are raised here directly because the NeedsSigning setter only
            ' raises them when ChangePropertyValue reports a change.
            RaisePropertyChanged("NeedsSigning_IsChecked")
            RaisePropertyChanged("NeedsSigning_Visible")
            PropertyModified("NeedsSigning_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property NeedsSigning_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NeedsSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        ' A value of 0 hides the field in Original view mode under Automatic
                        ' visibility, and any non-zero value keeps it shown; for example 0 hides
                        ' it and 2 shows it.
                        If NeedsSigning = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property NeedsSigning_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("NeedsSigning")
            If _toolTip = "" Then
                _toolTip = "Enter NeedsSigning"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' Integer count of weeks; when there is no model the getter reports 0, because Nothing
    ''' converts to 0 for Integer.
    ''' </summary>
    <VSEditor("tblTeachingContract", "NoOfWeeks")>
Public Property NoOfWeeks As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.NoOfWeeks
        End Get
        Set(value As Integer)
            ' Same setter sequence as the other columns; there is no range check, so zero or
            ' negative counts are stored as given.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Integer = ItemModel.NoOfWeeks
            If ChangePropertyValue(ItemModel.NoOfWeeks, value, "NoOfWeeks") Then
                RaisePropertyChanged("NoOfWeeks")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("NoOfWeeks", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property NoOfWeeks_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("NoOfWeeks", _label) Then
                _label = XperiosLanguage.GetLanguageString("NoOfWeeks", "No Of Weeks")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property NoOfWeeks_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfWeeks")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        ' Zero weeks is treated as empty, so in Original view mode a row with 0
                        ' weeks hides this field under Automatic visibility.
                        If NoOfWeeks = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property NoOfWeeks_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("NoOfWeeks")
            If _toolTip = "" Then
                _toolTip = "Enter NoOfWeeks"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' Integer hours column following the same get and set pattern as NoOfWeeks.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ProgrammedHours")>
Public Property ProgrammedHours As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ProgrammedHours
        End Get
        Set(value As Integer)
            ' Values pass to the model unchecked; only the ItemModel guard can stop the write.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Integer = ItemModel.ProgrammedHours
            If ChangePropertyValue(ItemModel.ProgrammedHours, value, "ProgrammedHours") Then
                RaisePropertyChanged("ProgrammedHours")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ProgrammedHours", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProgrammedHours_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("ProgrammedHours", _label) Then
                _label = XperiosLanguage.GetLanguageString("ProgrammedHours", "Programmed Hours")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property ProgrammedHours_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgrammedHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        ' Zero programmed hours hides the field in Original view mode under
                        ' Automatic visibility; for example 0 hides it while 12 shows it.
                        If ProgrammedHours = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgrammedHours_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("ProgrammedHours")
            If _toolTip = "" Then
                _toolTip = "Enter ProgrammedHours"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' Identifier of the teacher contract row; the getter and setter follow the same pattern as the
    ''' other columns.
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeacherContract")>
Public Property TeacherContract As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherContract
        End Get
        Set(value As Guid)
            ' Writes to the identifier go through the same modified-flag sequence as data columns,
            ' so changing it marks the row as edited.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Guid = ItemModel.TeacherContract
            If ChangePropertyValue(ItemModel.TeacherContract, value, "TeacherContract") Then
                RaisePropertyChanged("TeacherContract")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherContract", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("TeacherContract", _label) Then
                _label = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            ' The identifier is never auto-hidden; under Automatic it is always visible.
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("TeacherContract")
            If _toolTip = "" Then
                _toolTip = "Enter TeacherContract"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' MaxLength of 50 limits the description editor to 50 characters.
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)>
Public Property TeacherContractDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherContractDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherContractDsc
        End Get
        Set(value As String)
            ' As with the frequency, Nothing is ignored and an empty string must be used to clear
            ' the description.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As String = ItemModel.TeacherContractDsc
            If ChangePropertyValue(ItemModel.TeacherContractDsc, value, "TeacherContractDsc") Then
                RaisePropertyChanged("TeacherContractDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherContractDsc", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherContractDsc_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("TeacherContractDsc", _label) Then
                _label = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property TeacherContractDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContractDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        ' A null or empty description compares equal to "" in Visual Basic, so
                        ' either one hides the field in Original view mode.
                        If TeacherContractDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherContractDsc_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("TeacherContractDsc")
            If _toolTip = "" Then
                _toolTip = "Enter TeacherContractDsc"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' Identifier of the linked teaching contract; the getter and setter follow the same pattern as
    ''' TeacherContract.
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeachingContract")>
Public Property TeachingContract As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeachingContract
        End Get
        Set(value As Guid)
            ' Same guarded setter sequence; an edit while no model is assigned is dropped without
            ' any notification.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Guid = ItemModel.TeachingContract
            If ChangePropertyValue(ItemModel.TeachingContract, value, "TeachingContract") Then
                RaisePropertyChanged("TeachingContract")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeachingContract", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeachingContract_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("TeachingContract", _label) Then
                _label = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property TeachingContract_Visible As Boolean
        Get
            ' Like TeacherContract, this identifier is shown under both Visible and Automatic.
            Select Case UserCodeCheckVisibility("TeachingContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeachingContract_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("TeachingContract")
            If _toolTip = "" Then
                _toolTip = "Enter TeachingContract"
            End If
            Return _toolTip
        End Get
    End Property
    ''' <summary>
    ''' Integer hours column, paired with ProgrammedHours, using the same get and set pattern.
    ''' </summary>
    <VSEditor("tblTeachingContract", "UnprogrammedHours")>
Public Property UnprogrammedHours As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.UnprogrammedHours
        End Get
        Set(value As Integer)
            ' Stored exactly as given; nothing here relates it to ProgrammedHours or enforces a
            ' total.
            If ItemModel Is Nothing Then Exit Property
            Dim _oldValue As Integer = ItemModel.UnprogrammedHours
            If ChangePropertyValue(ItemModel.UnprogrammedHours, value, "UnprogrammedHours") Then
                RaisePropertyChanged("UnprogrammedHours")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("UnprogrammedHours", _oldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnprogrammedHours_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("UnprogrammedHours", _label) Then
                _label = XperiosLanguage.GetLanguageString("UnprogrammedHours", "Unprogrammed Hours")
            End If
            Return _label
        End Get
    End Property

    Public ReadOnly Property UnprogrammedHours_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UnprogrammedHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Original Then
                        ' Zero unprogrammed hours counts as empty, so the field is hidden in
                        ' Original view mode under Automatic visibility.
                        If UnprogrammedHours = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property UnprogrammedHours_ToolTip As String
        Get
            Dim _toolTip As String = UserDefinedToolTip("UnprogrammedHours")
            If _toolTip = "" Then
                _toolTip = "Enter UnprogrammedHours"
            End If
            Return _toolTip
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Backing field for the child collection of agreement view models under this contract row; it
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Private m_TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection As TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection
    Public Property TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection As TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection
        Get
            Return m_TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection
        End Get
        Set(value As TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection)
            ' An empty name is passed to ChangePropertyValue, so the notification with the real
            ' property name is raised explicitly, and only when the reference actually changed.
            If ChangePropertyValue(m_TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection, value, "") Then
                RaisePropertyChanged("TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection")
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Without a parent collection, as in design mode, there is no updateable parent and
            ' Nothing is returned instead of failing.
            If ParentCollection Is Nothing Then Return Nothing
            ' The updateable parent is always the one the owning collection reports, so moving the
            ' item to another collection changes it.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Resolved through the owning collection in the same way as the updateable parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach controls membership: when True the new item is appended to the collection's VmList
    ''' and later edits flag the collection as modified; when False the item only points to the
    ''' collection.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherContract_SelectTeacherContractsByTeacherViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode the parent and the Attached flag are not set, so ParentCollection stays
        ' Nothing and the Attached guards in the setters never reach it.
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' The item adds itself to VmList, so callers must not add it again or it will appear
            ' twice.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' The type description is set in every mode, before initialisation, so it is available to
        ' InitialiseViewModel and DefineMenuToolBar.
        Me.ItemTypeDsc = "TeacherContract_SelectTeacherContractsByTeachers"

        ' Initialisation and the toolbar setup run after the parent wiring, so both already see
        ' the parent collection and the Attached state.
        Me.InitialiseViewModel()

        Me.DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Design-time instance for XAML previews; each read builds a new item with a fresh collection
    ''' and an empty model, and its properties still show sample values because the IsDesignMode
    ''' checks come before any model access.
    ''' </summary>
    Shared ReadOnly Property TeacherContract_SelectTeacherContractsByTeacherViewModel_DesignMode As TeacherContract_SelectTeacherContractsByTeacherViewModel
        Get
            Return New TeacherContract_SelectTeacherContractsByTeacherViewModel(New TeacherContract_SelectTeacherContractsByTeacherViewModelCollection, True) With {
            .ItemModelBase = New TeacherContract_SelectTeacherContractsByTeacherModel()
        }
        End Get
    End Property


End Class
