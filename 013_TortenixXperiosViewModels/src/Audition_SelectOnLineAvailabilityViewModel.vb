' Wraps one Audition_SelectOnLineAvailabilityModel record as a bindable list item. Each field is
' exposed as a value property plus companion _Label, _ToolTip and _Visible properties, and some
' fields also get _Formatted or _IsChecked. Reads pass through a design-mode check and then go to
' ItemModel. Writes go through ChangePropertyValue, change notifications, MarkAsModified on the
' model, the parent collection's Modified flag when the item is attached, and finally
' PropertyModified with the previous value. Label, tooltip, formatting and visibility always
' consult a user-code hook first, then fall back to language strings or view-mode rules. The
' constructor links the parent collection and calls InitialiseViewModel, but it does not assign
' ItemModel, so getters return Nothing or defaults until the model is set.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Models
Public Class Audition_SelectOnLineAvailabilityViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Typed view of ParentListCollection. Under Option Strict, CType throws InvalidCastException
    ''' if a different collection type was stored there. It yields Nothing when no parent was set,
    ''' which is always the case for items built in design mode, because the constructor skips that
    ''' assignment.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Audition_SelectOnLineAvailabilityViewModelCollection
        Get
            Return CType(Me.ParentListCollection, Audition_SelectOnLineAvailabilityViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase, through which every field getter and setter below reads and
    ''' writes. Assigning a new model only stores it in ItemModelBase and raises no PropertyChanged
    ''' for the field properties here, so bound views may need refreshing by other means.
    ''' </summary>
    Public Property ItemModel As Audition_SelectOnLineAvailabilityModel
        Get
            Return CType(Me.ItemModelBase, Audition_SelectOnLineAvailabilityModel)
        End Get
        Set(value As Audition_SelectOnLineAvailabilityModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Standard Properties"

    ''' <summary>
    ''' Gets or sets the ActivityLevel
    ''' </summary>
    <VSEditor("tblAudition", "ActivityLevel")>
    Public Property ActivityLevel() As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed value is returned and ItemModel is never touched, so a
            ' designer can render the view without any record loaded.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model assigned, Nothing in a Nullable(Of Guid) getter returns a null
                ' value, which makes ActivityLevel_IsChecked False and hides the field in edit
                ' view.
                If ItemModel Is Nothing Then Return Nothing
            End If
            ' Both branches give the same result as returning ItemModel.ActivityLevel directly: a
            ' present Guid is passed through and a null stays null.
            If ItemModel.ActivityLevel.HasValue Then
                Return ItemModel.ActivityLevel
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Writes made before a model is assigned are silently dropped: no notification is
            ' raised, nothing is marked modified and PropertyModified is not called.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue can overwrite the model field,
            ' so PropertyModified below reports what the field held before this assignment.
            Dim OldValue As System.Nullable(Of System.Guid) = ItemModel.ActivityLevel
            ' Notifications fire only when ChangePropertyValue reports True. ActivityLevel_Visible
            ' is raised as well because, in edit view, its result depends on whether ActivityLevel
            ' has a value.
            If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                RaisePropertyChanged("ActivityLevel")
                RaisePropertyChanged("ActivityLevel_Visible")
            End If
            ' This step and the next three run whether or not the value changed, so assigning the
            ' current value again still marks the model, the item and, if attached, the collection
            ' as modified, and still calls PropertyModified.
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            ' Only attached items push the dirty flag up to the collection. An item constructed
            ' with Attach False changes only its own Modified flag.
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivityLevel", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the ActivityLevel property
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim Value As String = ""
            ' If UserGetLabelDsc returns True, the text it left in Value is the label. Otherwise
            ' the language table is looked up by the field name, with the English text as the
            ' default.
            If UserGetLabelDsc("ActivityLevel", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("ActivityLevel",
                                                     "Activity Level")
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets whether the ActivityLevel is checked
    ''' </summary>
    ''' <returns>If the ActivityLevel is checked, return true</returns>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            ' Derived, not stored: True exactly when ActivityLevel has a value. In design mode
            ' this is always True because the getter returns a fixed Guid.
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            ' Read through the getter before any clearing, so PropertyModified receives the
            ' checked state as it was before this assignment.
            Dim oldValue As Boolean = ActivityLevel.HasValue
            ' Only unchecking acts on the data. False clears ActivityLevel through its own setter,
            ' which marks the record modified and raises the ActivityLevel notifications. True
            ' changes nothing, so the getter keeps returning False until a Guid is actually
            ' assigned.
            If value = False Then
                ActivityLevel = New Guid?
            End If
            ' These are raised for both True and False, so a bound checkbox re-reads the derived
            ' state even when the assignment had no effect.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            PropertyModified("ActivityLevel_IsChecked", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Sets or returns whether the Activity Level should be visible
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            ' The user-code hook decides first: Hide and Show are final. Notspecified falls
            ' through to the view-mode rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' In edit view a null ActivityLevel hides the field. For example,
                            ' after ActivityLevel_IsChecked is set to False the Guid is cleared
                            ' and this returns False. In every other view mode the field is shown.
                            If ActivityLevel.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the ActivityLevel property
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("ActivityLevel")
            ' An empty result from UserDefinedToolTip falls back to the language key
            ' ActivityLevel_ToolTip. VB string equality treats Nothing as equal to "", so a
            ' Nothing from the hook also falls back.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the ActivitySection
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")>
    Public Property ActivitySection() As System.Nullable(Of System.Guid)
        Get
            ' The same fixed design-mode value as ActivityLevel, so ActivitySection_IsChecked and
            ' ActivitySection_Visible both read as set in the designer.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without a model this returns a null Nullable(Of Guid), not an exception, so the
                ' companion properties can be read safely before a record is loaded.
                If ItemModel Is Nothing Then Return Nothing
            End If
            If ItemModel.ActivitySection.HasValue Then
                Return ItemModel.ActivitySection
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Ignored when no model is assigned. This includes the clearing that
            ' ActivitySection_IsChecked performs, so unchecking has no effect on the data until a
            ' model exists.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Nullable(Of System.Guid) = ItemModel.ActivitySection
            ' ActivitySection_Visible is refreshed together with the value because a null section
            ' hides the field in edit view.
            If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") Then
                RaisePropertyChanged("ActivitySection")
                RaisePropertyChanged("ActivitySection_Visible")
            End If
            ' As with ActivityLevel, the record is marked modified even when ChangePropertyValue
            ' reports no change.
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivitySection", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the ActivitySection property
    ''' </summary>
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivitySection", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("ActivitySection",
                                                     "Activity Section")
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets whether the ActivitySection is checked
    ''' </summary>
    ''' <returns>If the ActivitySection is checked, return true</returns>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            ' True only while ActivitySection holds a Guid. Nothing else here can make it True.
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ActivitySection.HasValue
            If value = False Then
                ' Clearing goes through the ActivitySection setter, so the model, the item and an
                ' attached collection all become modified, and PropertyModified is called for
                ' ActivitySection before it is called for ActivitySection_IsChecked.
                ActivitySection = New Guid?
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified("ActivitySection_IsChecked", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Sets or returns whether the Activity Section should be visible
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' Edit view hides an empty section. Other view modes always show it,
                            ' whatever its value.
                            If ActivitySection.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the ActivitySection property
    ''' </summary>
    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("ActivitySection")
            ' Falls back to the ActivitySection_ToolTip language key when the hook returns nothing
            ' usable.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the AgeFrom
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")>
    Public Property AgeFrom() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Byte has no null, so design mode shows 1 rather than an empty value.
                Return CType(1, Byte)
            Else
                ' For a Byte property, Nothing converts to 0, so a missing model reads as age 0.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.AgeFrom
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Byte = ItemModel.AgeFrom
            ' Only AgeFrom itself is raised. AgeFrom_Visible does not depend on the value, so no
            ' visibility refresh is needed.
            If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") Then
                RaisePropertyChanged("AgeFrom")
            End If
            ' The model is marked modified even when ChangePropertyValue returns False, for
            ' example when the same age is assigned again.
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("AgeFrom", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the AgeFrom property
    ''' </summary>
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim Value As String = ""
            ' A hook-supplied label wins. Otherwise the lookup uses key AgeFrom with default text
            ' Age From.
            If UserGetLabelDsc("AgeFrom", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("AgeFrom",
                                                     "Age From")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Age From should be visible
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so when the hook is Notspecified the
                    ' field is shown in every view mode. An age of 0 is still shown in edit view,
                    ' unlike the nullable and text fields.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the AgeFrom property
    ''' </summary>
    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("AgeFrom")
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the AgeTo
    ''' </summary>
    <VSEditor("tblAudition", "AgeTo")>
    Public Property AgeTo() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same design-mode value as AgeFrom, so a designer shows the range as 1 to 1.
                Return CType(1, Byte)
            Else
                ' A missing model reads as 0, because Nothing converts to the default Byte.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.AgeTo
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Byte = ItemModel.AgeTo
            ' The setter neither reads nor changes AgeFrom; each age bound is stored exactly as
            ' assigned.
            If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") Then
                RaisePropertyChanged("AgeTo")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("AgeTo", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the AgeTo property
    ''' </summary>
    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim Value As String = ""
            ' The label comes from the hook when it returns True, or else from the AgeTo key with
            ' default text Age To.
            If UserGetLabelDsc("AgeTo", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("AgeTo",
                                                     "Age To")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Age To should be visible
    ''' </summary>
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode unless the hook hides it; the value plays no part.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the AgeTo property
    ''' </summary>
    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("AgeTo")
            ' An empty or Nothing hook result falls back to the AgeTo_ToolTip language key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("AgeTo_ToolTip", "Enter Age To")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the Audience
    ''' </summary>
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public Property Audience() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            Else
                ' Without a model this returns Nothing, which Audience_Visible treats the same as
                ' an empty string.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.Audience
        End Get
        Set(value As String)
            ' A Nothing value is ignored before the model check and leaves the current text in
            ' place. To clear the field, assign an empty string instead.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.Audience
            ' Only Audience is raised on a change. Audience_Visible reads this text but is not
            ' notified here.
            If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then
                RaisePropertyChanged("Audience")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("Audience", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the Audience property
    ''' </summary>
    Public ReadOnly Property Audience_Label As String
        Get
            Dim Value As String = ""
            ' Hook first, then the Audience language key with the same word as the default.
            If UserGetLabelDsc("Audience", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("Audience",
                                                     "Audience")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Audience should be visible
    ''' </summary>
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' VB's string = treats Nothing and "" as equal, so in edit view both a
                            ' missing and an empty audience hide the field. Any non-empty text,
                            ' even a single space, shows it.
                            If Me.Audience = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the Audience property
    ''' </summary>
    Public ReadOnly Property Audience_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("Audience")
            ' Hook tooltip first, then the Audience_ToolTip language key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("Audience_ToolTip", "Enter Audience")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the Audition
    ''' </summary>
    <VSEditor("tblAudition", "Audition")>
    Public Property Audition() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Audition is a non-nullable Guid, so Nothing here becomes the default Guid value
                ' rather than a null.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.Audition
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid = ItemModel.Audition
            ' No visibility notification is needed because Audition_Visible never looks at the
            ' value.
            If ChangePropertyValue(ItemModel.Audition, value, "Audition") Then
                RaisePropertyChanged("Audition")
            End If
            ' The record is marked modified on every assignment, whether or not the Guid differed.
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("Audition", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the Audition property
    ''' </summary>
    Public ReadOnly Property Audition_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Audition", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("Audition",
                                                     "Audition")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Audition should be visible
    ''' </summary>
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, Notspecified means the field is always shown, in every
                    ' view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the Audition property
    ''' </summary>
    Public ReadOnly Property Audition_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("Audition")
            ' Falls back to the Audition_ToolTip language key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the AuditionCode
    ''' </summary>
    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public Property AuditionCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionCode Value)"
            Else
                ' Returns Nothing without a model, which AuditionCode_Visible treats as empty.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.AuditionCode
        End Get
        Set(value As String)
            ' Nothing is rejected, so a binding that pushes Nothing keeps the previous code. An
            ' empty string is accepted and clears it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.AuditionCode
            ' ChangePropertyValue decides whether the model field is updated; its result only
            ' gates the AuditionCode notification.
            If ChangePropertyValue(ItemModel.AuditionCode, value, "AuditionCode") Then
                RaisePropertyChanged("AuditionCode")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("AuditionCode", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the AuditionCode property
    ''' </summary>
    Public ReadOnly Property AuditionCode_Label As String
        Get
            Dim Value As String = ""
            ' Hook label first; otherwise key AuditionCode with default Audition Code.
            If UserGetLabelDsc("AuditionCode", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("AuditionCode",
                                                     "Audition Code")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Audition Code should be visible
    ''' </summary>
    Public ReadOnly Property AuditionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionCode")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' In edit view an empty or Nothing code hides the field. Other view
                            ' modes show it regardless.
                            If Me.AuditionCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the AuditionCode property
    ''' </summary>
    Public ReadOnly Property AuditionCode_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("AuditionCode")
            ' An empty hook tooltip falls back to the AuditionCode_ToolTip key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("AuditionCode_ToolTip", "Enter Audition Code")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the AuditionDsc
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public Property AuditionDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionDsc Value)"
            Else
                ' No model means Nothing, which AuditionDsc_Visible then treats as empty.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.AuditionDsc
        End Get
        Set(value As String)
            ' As with the other text fields, Nothing is ignored and only a real string, including
            ' "", reaches the model.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.AuditionDsc
            If ChangePropertyValue(ItemModel.AuditionDsc, value, "AuditionDsc") Then
                RaisePropertyChanged("AuditionDsc")
            End If
            ' This runs even when ChangePropertyValue reports the text unchanged.
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("AuditionDsc", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the AuditionDsc property
    ''' </summary>
    Public ReadOnly Property AuditionDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("AuditionDsc", Value) = True Then Return Value
            ' The default text Audition is the same as Audition_Label's default. Only the language
            ' key, AuditionDsc here, lets a translation table tell the two apart.
            Return XperiosLanguage.GetLanguageString("AuditionDsc",
                                                     "Audition")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Audition should be visible
    ''' </summary>
    Public ReadOnly Property AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionDsc")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' An empty or Nothing description hides the field in edit view. Every
                            ' other view mode shows it.
                            If Me.AuditionDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the AuditionDsc property
    ''' </summary>
    Public ReadOnly Property AuditionDsc_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("AuditionDsc")
            If Value = "" Then
                ' Falls back to the AuditionDsc_ToolTip key, whose default text matches the
                ' Audition tooltip's default.
                Value = XperiosLanguage.GetLanguageString("AuditionDsc_ToolTip", "Enter Audition")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets the Cost as formatted text
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim Value As String = ""
            ' A hook-supplied format wins. Otherwise the c format of String.Format, with no
            ' provider, uses the current culture. For example, under en-US a Cost of 12.5 becomes
            ' $12.50.
            If UserGetFormattedValue("Cost", Value) = True Then Return Value
            ' Reads through the Cost getter, so design mode formats the fixed value 1, and a
            ' missing model formats 0.
            Return String.Format("{0:c}", Me.Cost)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Cost
    ''' </summary>
    <VSEditor("tblAudition", "Cost")>
    Public Property Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Decimal has no null, so a missing model reads as 0. Cost_Visible then hides the
                ' field in edit view.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.Cost
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Decimal = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                ' Cost_Formatted is raised with Cost because its text is derived from the value.
                ' Without this, bound formatted text would stay stale.
                RaisePropertyChanged("Cost")
                RaisePropertyChanged("Cost_Formatted")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("Cost", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the Cost property
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            Dim Value As String = ""
            ' The label comes from the hook, or else from the Cost key with default Cost.
            If UserGetLabelDsc("Cost", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("Cost",
                                                     "Cost")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Cost should be visible
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' In edit view a Cost of exactly 0 hides the field, while any other
                            ' amount, such as 0.01, shows it. Other view modes always show it.
                            If Me.Cost = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the Cost property
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("Cost")
            ' An empty hook tooltip falls back to the Cost_ToolTip language key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets the EndDate as formatted text
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim Value As String = ""
            ' Hook first. Otherwise the date is formatted with CurrentUICulture, which can differ
            ' from the CurrentCulture used for Cost_Formatted.
            If UserGetFormattedValue("EndDate", Value) = True Then Return Value
            ' The dd-MMM-yy pattern gives a two-digit day, the UI culture's abbreviated month name
            ' and a two-digit year, separated by hyphens.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the EndDate
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")>
    Public Property EndDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text using the current culture's rules.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing here becomes Date's default value, which EndDate_Visible treats as no
                ' date.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.EndDate
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date = ItemModel.EndDate
            If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                ' EndDate_Formatted is refreshed together with the value so the bound display text
                ' stays in step.
                RaisePropertyChanged("EndDate")
                RaisePropertyChanged("EndDate_Formatted")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            ' PropertyModified gets the date held before this assignment, captured from the model
            ' above.
            PropertyModified("EndDate", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the EndDate property
    ''' </summary>
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim Value As String = ""
            ' Hook label first, then the EndDate key with default End Date.
            If UserGetLabelDsc("EndDate", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("EndDate",
                                                     "End Date")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the End Date should be visible
    ''' </summary>
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' Comparing with Nothing compares against Date's default value. That
                            ' is exactly what the getter returns without a model, so in edit view
                            ' an unloaded or unset end date hides the field.
                            If Me.EndDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the EndDate property
    ''' </summary>
    Public ReadOnly Property EndDate_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("EndDate")
            ' Falls back to the EndDate_ToolTip language key when the hook gives an empty result.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the FullDsc
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public Property FullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            Else
                ' Without a model this returns Nothing, which FullDsc_Visible treats as empty
                ' text.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.FullDsc
        End Get
        Set(value As String)
            ' Nothing is ignored, so the previous text survives. Assign "" to clear it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.FullDsc
            If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then
                RaisePropertyChanged("FullDsc")
            End If
            ' The record is marked modified even when the same text is assigned again.
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("FullDsc", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the FullDsc property
    ''' </summary>
    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("FullDsc", Value) = True Then Return Value
            ' The fallback label text is Full, looked up under the FullDsc key.
            Return XperiosLanguage.GetLanguageString("FullDsc",
                                                     "Full")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Full should be visible
    ''' </summary>
    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FullDsc")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' Edit view hides an empty or Nothing description, while other view
                            ' modes show it.
                            If Me.FullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the FullDsc property
    ''' </summary>
    Public ReadOnly Property FullDsc_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("FullDsc")
            ' The hook tooltip is used unless it is empty, in which case the FullDsc_ToolTip key
            ' is used.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the MinimumRequirements
    ''' </summary>
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public Property MinimumRequirements() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                ' A missing model yields Nothing, which MinimumRequirements_Visible treats as
                ' empty.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.MinimumRequirements
        End Get
        Set(value As String)
            ' Nothing is dropped here, before the model check, so such a write leaves the text
            ' untouched and marks nothing modified.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.MinimumRequirements
            ' Only MinimumRequirements is notified on a change. The dirty-flag steps that follow
            ' run regardless.
            If ChangePropertyValue(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                RaisePropertyChanged("MinimumRequirements")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("MinimumRequirements", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the MinimumRequirements property
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim Value As String = ""
            ' Hook label first; otherwise key MinimumRequirements with default Minimum
            ' Requirements.
            If UserGetLabelDsc("MinimumRequirements", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("MinimumRequirements",
                                                     "Minimum Requirements")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Minimum Requirements should be visible
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' In edit view, requirements text that is empty or Nothing hides the
                            ' field; any other view mode shows it.
                            If Me.MinimumRequirements = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the MinimumRequirements property
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("MinimumRequirements")
            ' Falls back to the MinimumRequirements_ToolTip language key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets or sets the ServiceType
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public Property ServiceType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ServiceType is a non-nullable Guid, so without a model this yields the default
                ' Guid rather than a null.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.ServiceType
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As System.Guid = ItemModel.ServiceType
            ' No visibility notification is raised because ServiceType_Visible ignores the value.
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceType", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the ServiceType property
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Value As String = ""
            ' Hook label first; otherwise key ServiceType with default Service Type.
            If UserGetLabelDsc("ServiceType", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("ServiceType",
                                                     "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Service Type should be visible
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists here, so the field is visible in every view mode
                    ' unless the hook hides it.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the ServiceType property
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("ServiceType")
            ' An empty hook result falls back to the ServiceType_ToolTip key.
            If Value = "" Then
                Value = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

    ''' <summary>
    ''' Gets the StartDate as formatted text
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim Value As String = ""
            ' A hook-supplied text wins. Otherwise the same dd-MMM-yy pattern and CurrentUICulture
            ' are used as for EndDate_Formatted.
            If UserGetFormattedValue("StartDate", Value) = True Then Return Value
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the StartDate
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")>
    Public Property StartDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same culture-dependent parse of fixed text as EndDate, so in design mode
                ' both dates show the same day.
                Return CDate("01-Jan-2000")
            Else
                ' A missing model reads as Date's default value, which StartDate_Visible treats as
                ' unset.
                If ItemModel Is Nothing Then Return Nothing
            End If
            Return ItemModel.StartDate
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date = ItemModel.StartDate
            ' The setter does not compare StartDate with EndDate; each date is stored as given.
            If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                ' The formatted text depends on StartDate, so it is notified alongside the value.
                RaisePropertyChanged("StartDate_Formatted")
            End If
            DirectCast(ItemModel, Global.Tortenix.Xperios.Core.BaseModel).MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified("StartDate", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Label for the StartDate property
    ''' </summary>
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim Value As String = ""
            ' Hook label first, then key StartDate with default Start Date.
            If UserGetLabelDsc("StartDate", Value) = True Then Return Value
            Return XperiosLanguage.GetLanguageString("StartDate",
                                                     "Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns whether the Start Date should be visible
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Global.Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.EditView
                            ' In edit view, a start date equal to Date's default value hides the
                            ' field, and so does a missing model.
                            If Me.StartDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tooltip for the StartDate property
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            ' ***** Code Start *****
            Dim Value = UserDefinedToolTip("StartDate")
            If Value = "" Then
                ' Falls back to the StartDate_ToolTip language key.
                Value = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return Value
        End Get
        ' ***** Code End *****

    End Property

#End Region

#Region "List Properties"

#Region "External Lists"

#End Region

#End Region

#Region "Standard Functions"

#End Region

#Region "Constructor and Inherited Functions"


#Region "Update and Save Functions"

    ''' <summary>
    ''' Finds the root by delegating to the parent collection, so every item in a collection reports
    ''' the same root as that collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' Items with no parent, including every item constructed in design mode, report
            ' Nothing instead of throwing.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Values for the ViewModel - Used for List Boxes"

#End Region

    ''' <summary>
    ''' Create the class for Records
    ''' </summary>
    ''' <param name="ParentCollection">Pass in the collection that owns this record</param>
    Public Sub New(ParentCollection As Audition_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)

        ' In design mode no parent link is made and Attached is not set, so ParentCollection and
        ' RootViewModel return Nothing for designer instances.
        If Bootstrapper.IsDesignMode = False Then
            ' This must be set before the next lines, because ParentCollection reads
            ' ParentListCollection and Attach uses it to reach VmList.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Only attached items join the parent's VmList. An unattached item still knows its
            ' parent but is not listed there, and its setters never set the collection's Modified
            ' flag.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set in every mode, including design mode, before initialisation runs.
        ItemTypeDsc = "Audition_SelectOnLineAvailabilitys"
        ' Runs last, so it sees the parent link, the Attached flag and ItemTypeDsc. ItemModel is
        ' not assigned here, so field getters return Nothing or defaults and setters do nothing
        ' until a model is set.
        InitialiseViewModel()
    End Sub

#End Region

End Class
