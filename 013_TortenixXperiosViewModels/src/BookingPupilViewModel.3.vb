' Wraps individual fields of the ItemModel held by this view model so a bound view can read, edit
' and describe them. Each field follows the same pattern: a value property, a Label, and a Visible
' and ToolTip property; nullable fields also get an IsChecked switch, and the date field also gets
' a Formatted text. Setters write through ChangePropertyValue into ItemModel, raise change
' notifications, set dirty flags on the model, on the parent collection (when Attached is True)
' and on this view model, and then report the old value to PropertyModified. The describing
' properties first ask a user hook (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and fall back to XperiosLanguage text or fixed default rules. When
' Bootstrapper.IsDesignMode is True, the value getters return fixed literals and never read
' ItemModel.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The VSEditor attribute binds this property to column Contact2Title of tblBookingPupil with
    ''' MaxLength 10; the setter below does not compare Value against that length.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Contact2Title", MaxLength:=10)> Public Property Contact2Title As String
        Get
            ' In design mode a fixed literal is returned, so the getter works even when no
            ' ItemModel is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Contact2Title Value)"
            Else
                ' With no ItemModel the getter returns Nothing instead of throwing, so bindings
                ' made before a model is assigned read Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact2Title
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' A Nothing assignment is ignored, so this setter cannot clear the field to Nothing;
            ' an empty string does pass and is stored.
            If Value Is Nothing Then Exit Property
            ' Without a model nothing is written, no notification is raised and no dirty flag is
            ' set.
            If ItemModel Is Nothing Then Exit Property
            ' The previous text is captured before ChangePropertyValue overwrites the model, so
            ' PropertyModified can still receive it at the end.
            Dim oldvalue As String = ItemModel.Contact2Title
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(ItemModel.Contact2Title, Value, "Contact2Title") = True Then
                Me.RaisePropertyChanged("Contact2Title")
            End If
            ' From here on the steps run whatever ChangePropertyValue returned, so assigning the
            ' text the field already holds still marks the model, the collection and this view
            ' model as modified and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' ParentCollection is only touched while Attached is True; a detached item flags only
            ' itself and its model.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            ' Called last, after the model and every dirty flag are already updated, with the
            ' property name, the value captured before the write, and True.
            Me.PropertyModified(Of String)("Contact2Title", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for the Contact2Title editor.
    ''' </summary>
    Public ReadOnly Property Contact2Title_Label As String
        Get
            Dim ret As String = ""
            ' If UserGetLabelDsc returns True, ret is returned exactly as that call left it, even
            ' if empty; only a False result falls back to the language string keyed by the
            ' property name, with the English caption as second argument.
            If Me.UserGetLabelDsc("Contact2Title", ret) = False Then ret = XperiosLanguage.GetLanguageString("Contact2Title", "Contact 2 Title")
            Return ret
        End Get
    End Property

    Public ReadOnly Property Contact2Title_Visible As Boolean
        Get
            ' A Hide or Show answer from the user hook overrides everything; only Notspecified
            ' applies the default rule below.
            Select Case UserCodeCheckVisibility("Contact2Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default rule hides a field only in List view, and only when it has no
                    ' value; every other view mode shows it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' VB string equality treats Nothing as equal to "", so both an empty and a
                        ' missing title hide the field. Example: List view with "Mr" gives True;
                        ' List view with Nothing gives False.
                        If Me.Contact2Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any other value of the enum hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2Title_ToolTip As String
        Get
            ' The comparison with "" is also True when UserDefinedToolTip returns Nothing, so both
            ' a missing and an empty custom tooltip fall back to the language string.
            Dim seTool As String = UserDefinedToolTip("Contact2Title")
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Contact2Title_ToolTip", "Enter Contact 2 Title")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date, read by the view instead of the raw DateTime?.
    ''' </summary>
    Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim ret As String = ""
            ' When the user hook returns True its ret is used as-is and no default formatting
            ' happens.
            If Me.UserGetFormattedValue("ContactShareInfoQuestionDate", ret) = False Then
                If Me.ContactShareInfoQuestionDate.HasValue = True Then
                    ' The default shape is a two-digit day, an abbreviated month name and a
                    ' two-digit year joined by hyphens; the month text comes from the calling
                    ' thread's UI culture, and a missing date leaves the result as "".
                    ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactShareInfoQuestionDate)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Nullable date stored on ItemModel; unlike the string properties, Nothing is a meaningful
    ''' value here and means no date is set.
    ''' </summary>
    <VSEditor("tblBookingPupil", "ContactShareInfoQuestionDate")> Public Property ContactShareInfoQuestionDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches give the same result as returning the model value directly: a
                    ' date when HasValue, otherwise Nothing.
                    If ItemModel.ContactShareInfoQuestionDate.HasValue = True Then
                        Return ItemModel.ContactShareInfoQuestionDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' There is no Nothing guard here, so assigning Nothing clears the date through the
            ' same bookkeeping as any other value.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As DateTime? = ItemModel.ContactShareInfoQuestionDate
            If Me.ChangePropertyValue(ItemModel.ContactShareInfoQuestionDate, Value, "ContactShareInfoQuestionDate") = True Then
                Me.RaisePropertyChanged("ContactShareInfoQuestionDate")
                ' Formatted and Visible are computed from this date, so they are raised together
                ' with it, and only when ChangePropertyValue reports a change.
                Me.RaisePropertyChanged("ContactShareInfoQuestionDate_Formatted")
                Me.RaisePropertyChanged("ContactShareInfoQuestionDate_Visible")
            End If
            ' As with the string fields, the dirty flags and PropertyModified are applied even
            ' when the assigned date equals the stored one.
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of DateTime?)("ContactShareInfoQuestionDate", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_Label As String
        Get
            Dim ret As String = ""
            If Me.UserGetLabelDsc("ContactShareInfoQuestionDate", ret) = False Then ret = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Presents the date as a checkbox: checked means a date is present.
    ''' </summary>
    Public Property ContactShareInfoQuestionDate_IsChecked As Boolean
        Get
            Return ContactShareInfoQuestionDate.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' The old checked state is read before the date is written, for the PropertyModified
            ' call at the end.
            Dim oldvalue As Boolean = Me.ContactShareInfoQuestionDate.HasValue
            If Value = True Then
                ' Checking stamps today's date with the time part zeroed and goes through the date
                ' setter, so the model write, the dirty flags and that setter's notifications all
                ' happen; checking while a date already exists replaces it with today's date.
                Me.ContactShareInfoQuestionDate = Date.Now.Date
            Else
                ' Unchecking clears the date through the same setter path.
                Me.ContactShareInfoQuestionDate = Nothing
            End If
            ' These two notifications are raised whether or not the checked state actually
            ' changed.
            Me.RaisePropertyChanged("ContactShareInfoQuestionDate_IsChecked")
            Me.RaisePropertyChanged("ContactShareInfoQuestionDate_Visible")
            ' This records an IsChecked entry in addition to the ContactShareInfoQuestionDate
            ' entry already recorded by the date setter, so one click produces two
            ' PropertyModified calls.
            Me.PropertyModified(Of Boolean)("ContactShareInfoQuestionDate_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
        Get
            ' The same visibility rule as the string fields, except that emptiness is tested with
            ' HasValue instead of comparison with "".
            Select Case UserCodeCheckVisibility("ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Example: in List view a date is shown and Nothing is hidden; in any
                        ' other view mode the field is shown either way.
                        If Me.ContactShareInfoQuestionDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_ToolTip As String
        Get
            ' Custom tooltip first, with the language-string fallback for an empty or Nothing
            ' result.
            Dim seTool As String = UserDefinedToolTip("ContactShareInfoQuestionDate")
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate_ToolTip", "Enter Contact Share Info Question Date")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Free-text field bound to column DietaryNeeds of tblBookingPupil with MaxLength 10000; it
    ''' reads and writes exactly like Contact2Title.
    ''' </summary>
    <VSEditor("tblBookingPupil", "DietaryNeeds", MaxLength:=10000)> Public Property DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DietaryNeeds Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the model text unchanged, which may itself be Nothing when the model
                    ' has no value.
                    Return ItemModel.DietaryNeeds
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' As with Contact2Title, Nothing cannot be written; clearing the text means assigning
            ' "".
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' The prior text is captured before the write so it can be passed to PropertyModified.
            Dim oldvalue As String = ItemModel.DietaryNeeds
            If Me.ChangePropertyValue(ItemModel.DietaryNeeds, Value, "DietaryNeeds") = True Then
                Me.RaisePropertyChanged("DietaryNeeds")
            End If
            ' Runs even when the value is unchanged.
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ' Marks the owning collection dirty only while this item is attached to it.
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of String)("DietaryNeeds", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property DietaryNeeds_Label As String
        Get
            Dim ret As String = ""
            ' A True result from UserGetLabelDsc keeps the hook's caption; otherwise the
            ' "DietaryNeeds" language key is used.
            If Me.UserGetLabelDsc("DietaryNeeds", ret) = False Then ret = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Return ret
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Both Nothing and "" count as empty here, so a pupil with no dietary text
                        ' is hidden in List view.
                        If Me.DietaryNeeds = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DietaryNeeds_ToolTip As String
        Get
            Dim seTool As String = UserDefinedToolTip("DietaryNeeds")
            ' Falls back to the language string keyed "DietaryNeeds_ToolTip" when no custom
            ' tooltip is defined.
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("DietaryNeeds_ToolTip", "Enter Dietary Needs")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID stored on ItemModel; the setter accepts Nothing and only the HasValue state
    ''' drives IsChecked and Visible.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability1")> Public Property Disability1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode a fixed parsed GUID is returned without reading ItemModel.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Nothing comes back both when the model holds no GUID and, in the branch
                    ' below, when there is no model at all.
                    If ItemModel.Disability1.HasValue = True Then
                        Return ItemModel.Disability1
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' No Nothing guard: assigning Nothing clears the reference.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Guid? = ItemModel.Disability1
            ' The old GUID was captured on the line above, before ChangePropertyValue writes the
            ' new one into the model.
            If Me.ChangePropertyValue(ItemModel.Disability1, Value, "Disability1") = True Then
                Me.RaisePropertyChanged("Disability1")
                ' Visible is raised with the value because its List-view default depends on
                ' HasValue.
                Me.RaisePropertyChanged("Disability1_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability1", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability1_Label As String
        Get
            Dim ret As String = ""
            If Me.UserGetLabelDsc("Disability1", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date checkbox, checking here cannot create a value; only unchecking has an
    ''' effect.
    ''' </summary>
    Public Property Disability1_IsChecked As Boolean
        Get
            Return Disability1.HasValue
        End Get
        Set(ByVal Value As Boolean)
            Dim oldvalue As Boolean = Me.Disability1.HasValue
            ' Only False changes the model. Example: with Disability1 Nothing, setting True writes
            ' nothing, and the getter still reports False when the notification below is read.
            If Value = False Then
                Me.Disability1 = Nothing
            End If
            ' Raised on every assignment, including the True case where nothing was written.
            Me.RaisePropertyChanged("Disability1_IsChecked")
            Me.RaisePropertyChanged("Disability1_Visible")
            ' Recorded even when Value is True and the GUID was left unchanged.
            Me.PropertyModified(Of Boolean)("Disability1_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability1_Visible As Boolean
        Get
            ' Hide and Show from the user hook win; Notspecified falls through to the HasValue
            ' test in List view.
            Select Case UserCodeCheckVisibility("Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In List view an unset GUID hides the field; other view modes always show
                        ' it.
                        If Me.Disability1.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability1_ToolTip As String
        Get
            ' Custom tooltip first, then the "Disability1_ToolTip" language string.
            Dim seTool As String = UserDefinedToolTip("Disability1")
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Disability1_ToolTip", "Enter Disability 1")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Same read and write path as Disability1, against ItemModel.Disability2.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability2")> Public Property Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Disability2.HasValue = True Then
                        Return ItemModel.Disability2
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' Assigning Nothing clears the GUID; a missing ItemModel makes the assignment a no-op.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Guid? = ItemModel.Disability2
            If Me.ChangePropertyValue(ItemModel.Disability2, Value, "Disability2") = True Then
                Me.RaisePropertyChanged("Disability2")
                ' Visible follows the value because List view hides an unset GUID.
                Me.RaisePropertyChanged("Disability2_Visible")
            End If
            ' Dirty flags are set on every assignment, changed or not.
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability2", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability2_Label As String
        Get
            Dim ret As String = ""
            ' Caption comes from UserGetLabelDsc when it returns True, otherwise from the
            ' "Disability2" language key.
            If Me.UserGetLabelDsc("Disability2", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            Return ret
        End Get
    End Property

    Public Property Disability2_IsChecked As Boolean
        Get
            Return Disability2.HasValue
        End Get
        Set(ByVal Value As Boolean)
            Dim oldvalue As Boolean = Me.Disability2.HasValue
            ' Setting True leaves the GUID as it is; a value must be assigned through Disability2
            ' for the box to read as checked.
            If Value = False Then
                Me.Disability2 = Nothing
            End If
            Me.RaisePropertyChanged("Disability2_IsChecked")
            Me.RaisePropertyChanged("Disability2_Visible")
            ' The old checked state passed here was read before any clearing.
            Me.PropertyModified(Of Boolean)("Disability2_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Example: List view with no GUID gives False; Form-style views, meaning
                        ' any non-List mode, give True.
                        If Me.Disability2.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability2_ToolTip As String
        Get
            Dim seTool As String = UserDefinedToolTip("Disability2")
            ' An empty or Nothing custom tooltip falls back to the language string.
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Disability2_ToolTip", "Enter Disability 2")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Follows the Disability1 pattern for ItemModel.Disability3.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability3")> Public Property Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Disability3.HasValue = True Then
                        Return ItemModel.Disability3
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' The write is skipped entirely when no model is loaded, so neither notifications nor
            ' dirty flags occur.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Guid? = ItemModel.Disability3
            If Me.ChangePropertyValue(ItemModel.Disability3, Value, "Disability3") = True Then
                Me.RaisePropertyChanged("Disability3")
                ' Raised together with the value only when ChangePropertyValue returns True.
                Me.RaisePropertyChanged("Disability3_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            ' Marks this view model dirty regardless of whether the GUID changed.
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability3", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability3_Label As String
        Get
            Dim ret As String = ""
            ' A True hook result wins even if it left ret empty.
            If Me.UserGetLabelDsc("Disability3", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            Return ret
        End Get
    End Property

    Public Property Disability3_IsChecked As Boolean
        Get
            Return Disability3.HasValue
        End Get
        Set(ByVal Value As Boolean)
            Dim oldvalue As Boolean = Me.Disability3.HasValue
            ' Only unchecking writes to the model, through the Disability3 setter and its
            ' bookkeeping.
            If Value = False Then
                Me.Disability3 = Nothing
            End If
            Me.RaisePropertyChanged("Disability3_IsChecked")
            Me.RaisePropertyChanged("Disability3_Visible")
            ' Records the IsChecked change separately from any Disability3 entry written by the
            ' setter.
            Me.PropertyModified(Of Boolean)("Disability3_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Visibility in List view tracks HasValue; any other enum answer from the
                        ' hook hides the field.
                        If Me.Disability3.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability3_ToolTip As String
        Get
            Dim seTool As String = UserDefinedToolTip("Disability3")
            ' Falls back to the language string keyed "Disability4_ToolTip" style names per field,
            ' here "Disability3_ToolTip".
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Disability3_ToolTip", "Enter Disability 3")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Follows the Disability1 pattern for ItemModel.Disability4.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability4")> Public Property Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Disability4.HasValue = True Then
                        Return ItemModel.Disability4
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property
            ' Captured before the write so PropertyModified receives the GUID as it was.
            Dim oldvalue As Guid? = ItemModel.Disability4
            If Me.ChangePropertyValue(ItemModel.Disability4, Value, "Disability4") = True Then
                Me.RaisePropertyChanged("Disability4")
                ' Visible depends on HasValue in List view, so it is refreshed with the value.
                Me.RaisePropertyChanged("Disability4_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ' The collection is flagged only while Attached is True.
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability4", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability4_Label As String
        Get
            Dim ret As String = ""
            ' Language key "Disability4" is used only when UserGetLabelDsc returns False.
            If Me.UserGetLabelDsc("Disability4", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            Return ret
        End Get
    End Property

    Public Property Disability4_IsChecked As Boolean
        Get
            Return Disability4.HasValue
        End Get
        Set(ByVal Value As Boolean)
            Dim oldvalue As Boolean = Me.Disability4.HasValue
            ' True is accepted but changes nothing; False clears through the setter.
            If Value = False Then
                Me.Disability4 = Nothing
            End If
            Me.RaisePropertyChanged("Disability4_IsChecked")
            Me.RaisePropertyChanged("Disability4_Visible")
            ' Called on every assignment, with the state read before clearing.
            Me.PropertyModified(Of Boolean)("Disability4_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' List view hides an unset GUID; other modes always show it.
                        If Me.Disability4.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability4_ToolTip As String
        Get
            Dim seTool As String = UserDefinedToolTip("Disability4")
            ' Custom tooltip first, then the language string.
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Disability4_ToolTip", "Enter Disability 4")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Follows the Disability1 pattern for ItemModel.Disability5.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability5")> Public Property Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Disability5.HasValue = True Then
                        Return ItemModel.Disability5
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' Nothing is a valid assignment and clears the GUID.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Guid? = ItemModel.Disability5
            If Me.ChangePropertyValue(ItemModel.Disability5, Value, "Disability5") = True Then
                Me.RaisePropertyChanged("Disability5")
                ' Only when ChangePropertyValue reports a change.
                Me.RaisePropertyChanged("Disability5_Visible")
            End If
            ' Runs even for an unchanged GUID.
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability5", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability5_Label As String
        Get
            Dim ret As String = ""
            ' Hook caption first, then the "Disability5" language key.
            If Me.UserGetLabelDsc("Disability5", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            Return ret
        End Get
    End Property

    Public Property Disability5_IsChecked As Boolean
        Get
            Return Disability5.HasValue
        End Get
        Set(ByVal Value As Boolean)
            Dim oldvalue As Boolean = Me.Disability5.HasValue
            ' Only unchecking alters the model.
            If Value = False Then
                Me.Disability5 = Nothing
            End If
            Me.RaisePropertyChanged("Disability5_IsChecked")
            Me.RaisePropertyChanged("Disability5_Visible")
            ' Logged regardless of whether the state changed.
            Me.PropertyModified(Of Boolean)("Disability5_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Example: List view with a GUID set gives True, without one gives False.
                        If Me.Disability5.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability5_ToolTip As String
        Get
            Dim seTool As String = UserDefinedToolTip("Disability5")
            ' Falls back when the custom tooltip is empty or Nothing.
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Disability5_ToolTip", "Enter Disability 5")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Follows the Disability1 pattern for ItemModel.Disability6.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability6")> Public Property Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Disability6.HasValue = True Then
                        Return ItemModel.Disability6
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' A missing model makes the setter a no-op with no notifications.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Guid? = ItemModel.Disability6
            If Me.ChangePropertyValue(ItemModel.Disability6, Value, "Disability6") = True Then
                Me.RaisePropertyChanged("Disability6")
                ' Refreshes visibility because List view depends on HasValue.
                Me.RaisePropertyChanged("Disability6_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            ' This view model is flagged even if nothing changed.
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability6", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability6_Label As String
        Get
            Dim ret As String = ""
            ' Hook caption first, then the "Disability6" language key.
            If Me.UserGetLabelDsc("Disability6", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            Return ret
        End Get
    End Property

    Public Property Disability6_IsChecked As Boolean
        Get
            Return Disability6.HasValue
        End Get
        Set(ByVal Value As Boolean)
            Dim oldvalue As Boolean = Me.Disability6.HasValue
            ' Checking cannot supply a GUID; only unchecking clears through the setter.
            If Value = False Then
                Me.Disability6 = Nothing
            End If
            Me.RaisePropertyChanged("Disability6_IsChecked")
            Me.RaisePropertyChanged("Disability6_Visible")
            ' Records the checkbox change with the state read before clearing.
            Me.PropertyModified(Of Boolean)("Disability6_IsChecked", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In List view an unset GUID hides the field.
                        If Me.Disability6.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability6_ToolTip As String
        Get
            Dim seTool As String = UserDefinedToolTip("Disability6")
            ' Custom tooltip first, then the language string.
            If seTool = "" Then seTool = XperiosLanguage.GetLanguageString("Disability6_ToolTip", "Enter Disability 6")
            Return seTool
        End Get
    End Property

    ''' <summary>
    ''' Follows the Disability1 pattern for ItemModel.Disability7.
    ''' </summary>
    <VSEditor("tblBookingPupil", "Disability7")> Public Property Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Disability7.HasValue = True Then
                        Return ItemModel.Disability7
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' Assigning Nothing clears the GUID; without a model nothing happens.
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Guid? = ItemModel.Disability7
            If Me.ChangePropertyValue(ItemModel.Disability7, Value, "Disability7") = True Then
                Me.RaisePropertyChanged("Disability7")
                ' Visible is refreshed with the value only when ChangePropertyValue returns True.
                Me.RaisePropertyChanged("Disability7_Visible")
            End If
            ' Model, collection and view-model dirty flags are set on every assignment.
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Disability7", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property Disability7_Label As String
        Get
            Dim ret As String = ""
            ' A True result from UserGetLabelDsc keeps the hook's caption; otherwise the
            ' "Disability7" language key supplies it.
            If Me.UserGetLabelDsc("Disability7", ret) = False Then ret = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            Return ret
        End Get
    End Property

End Class
