' Presents one exam-session record, held in an ExamSession_SelectOnLineAvailabilityModel, as
' bindable properties. Each field comes with a label, a visibility flag and a tooltip, and the two
' dates also get a formatted string. Getters read through ItemModel, which is the base
' ItemModelBase cast to this model type. They return fixed values in design mode and defaults when
' no model is set. Setters pass the value to ChangePropertyValue, raise notifications only when it
' reports a change, then flag the model, this item and, when attached, the parent collection as
' modified before recording the old value with PropertyModified. Labels, tooltips and visibility
' ask hooks on the base class first and fall back to XperiosLanguage strings or built-in rules,
' while RootViewModel is reached through the parent collection that the constructor must set
' before anything else.
#Region " Imports "


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models



#End Region

''' <summary>
''' List item view model for one row of an ExamSession_SelectOnLineAvailabilityViewModelCollection.
''' It declares no fields of its own, so every value it shows or edits lives in ItemModel, and an
''' item without a model shows defaults and ignores every write.
''' </summary>
Public Class ExamSession_SelectOnLineAvailabilityViewModel
    Inherits ListItemBaseViewModel

#Region " Constructor "

    ''' <summary>
    ''' Attach decides whether the new item joins the parent's VmList straight away. A detached item
    ''' is kept out of that list, and its setters leave the parent's Modified flag alone. In design
    ''' mode neither the parent nor Attached is assigned here, so ParentCollection stays Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As ExamSession_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection has to be set before the Add below, because ParentCollection
            ' reads it. Swapping the two would call VmList on Nothing.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)

            End If
        End If
        ' ItemTypeDsc is assigned in every mode, design mode included, and before
        ' InitialiseViewModel runs, so that call already sees it set.
        ItemTypeDsc = "ExamSession_SelectOnLineAvailabilitys"

        ' Initialisation runs last, once the parent, the attachment and the item type are all in
        ' place.
        InitialiseViewModel()
    End Sub

#End Region

    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast gives Nothing when no parent was
    ''' set, and it throws InvalidCastException if the base holds a collection of a different type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ExamSession_SelectOnLineAvailabilityViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ExamSession_SelectOnLineAvailabilityViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase; every field property below goes through it. Reading fails
    ''' with InvalidCastException if ItemModelBase holds a different model type, and assigning
    ''' Nothing turns all field setters into no-ops.
    ''' </summary>
    Public Property ItemModel As ExamSession_SelectOnLineAvailabilityModel
        Get
            Return DirectCast(ItemModelBase, ExamSession_SelectOnLineAvailabilityModel)
        End Get
        Set(value As ExamSession_SelectOnLineAvailabilityModel)
            ItemModelBase = value
        End Set
    End Property

#Region " ActivityLevel "

    ''' <summary>
    ''' Nullable Guid read straight from the model. Design mode returns a fixed Guid without
    ''' touching ItemModel. A missing model or a model without a value both give Nothing, so callers
    ''' see HasValue False in either case.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public Property ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityLevel.HasValue Then
                    Return ItemModel.ActivityLevel
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' The old value is captured first, then ChangePropertyValue is handed the model's
            ' field, the new value and the property name. The value and ActivityLevel_Visible are
            ' re-announced only when a change is reported, because in Display mode the visibility
            ' rule keys on HasValue. The modified flags and PropertyModified below run on every
            ' call that has a model, even when ChangePropertyValue reports no change.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ActivityLevel
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                    RaisePropertyChanged("ActivityLevel")
                    RaisePropertyChanged("ActivityLevel_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Only attached items mark the parent collection dirty; a detached item marks just
                ' itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the value read before ChangePropertyValue ran, not the
                ' value just assigned.
                Me.PropertyModified(Of Guid?)("ActivityLevel", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets first say, and when it returns True the label is whatever LabelDsc
    ''' holds after that call. Otherwise XperiosLanguage is asked for the key ActivityLevel, with
    ''' the English text as the fallback argument.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityLevel", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived, not stored: it is True exactly when ActivityLevel has a
    ''' value, so with no model or in a fresh row it reads False.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActivityLevel.HasValue
            If Not value Then
                ActivityLevel = Nothing
            Else
                ActivityLevel = Nothing
            End If
            ' The checkbox and the field's visibility are re-announced after the assignment.
            ' PropertyModified then records the HasValue state captured before this setter touched
            ' ActivityLevel.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            Me.PropertyModified(Of Boolean)("ActivityLevel_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides first, and Hide or Show is final. With Notspecified, Display
    ''' mode hides the field while ActivityLevel has no value, and any mode other than Display
    ''' always shows it. Enum values not listed hide the field. Example: Notspecified in Display
    ''' mode with no model returns False.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        If Not ActivityLevel.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is tried first. An empty result falls back to the language key
    ''' ActivityLevel_ToolTip, and so does Nothing, because VB's string equality treats Nothing as
    ''' equal to an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityLevel")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ActivitySection "

    ''' <summary>
    ''' Same read path as ActivityLevel, over the model's ActivitySection: a fixed Guid in design
    ''' mode, and Nothing when the model is missing or holds no value.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>
    Public Property ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivitySection.HasValue Then
                    Return ItemModel.ActivitySection
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' A reported change also raises ActivitySection_Visible, because the Display-mode rule
            ' below depends on whether a section is set.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ActivitySection
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ActivitySection, value, "ActivitySection") Then
                    RaisePropertyChanged("ActivitySection")
                    RaisePropertyChanged("ActivitySection_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("ActivitySection", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback label comes from the language key ActivitySection, with English default
    ''' Activity Section, unless UserGetLabelDsc supplies one.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActivitySection", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The getter mirrors ActivitySection.HasValue. The setter writes through the ActivitySection
    ''' property, so that property's modified flags and PropertyModified fire before this setter's
    ''' own PropertyModified for the checkbox.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActivitySection.HasValue
            If Not value Then
                ActivitySection = Nothing
            Else
                ActivitySection = Nothing
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            Me.PropertyModified(Of Boolean)("ActivitySection_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Example under Notspecified: in Display mode a stored section returns True, and after the
    ''' section is cleared the same call returns False. Any mode other than Display returns True
    ''' either way.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        If Not ActivitySection.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing result from UserDefinedToolTip falls back to the key
    ''' ActivitySection_ToolTip.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivitySection")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Audience "

    ''' <summary>
    ''' String field whose VSEditor attribute carries MaxLength 10000. The getter returns the
    ''' model's string unchanged, so it may be Nothing. Design mode returns a fixed literal.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public Property Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Audience
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored outright: no model write, no notification and no
            ' modified flags. An empty string, by contrast, passes this check and is written like
            ' any other value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Audience
                If Me.ChangePropertyValue(Of String)(ItemModel.Audience, value, "Audience") Then
                    RaisePropertyChanged("Audience")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("Audience", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audience_Label As String
        Get
            ' LabelDsc starts empty and is replaced either by the UserGetLabelDsc hook or by the
            ' language key Audience.
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Audience", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' VB string equality treats Nothing as empty, so in Display mode an
                        ' Audience that is Nothing hides the field just as an empty string does.
                        If Audience = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Audience_ToolTip As String
        Get
            ' The language key Audience_ToolTip is used only when the user hook returns an empty
            ' or Nothing tooltip.
            Dim ToolTip As String = UserDefinedToolTip("Audience")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Audience_ToolTip", "Enter Audience")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Cost "

    ''' <summary>
    ''' Integer field. The getter returns 0 with no model and 1 in design mode. Unlike every other
    ''' field here, its VSEditor attribute names no table.
    ''' </summary>
    <VSEditor("", "Cost")>
    Public Property Cost As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Unlike the string setters, there is no value check; any Integer, zero and negatives
            ' included, goes to ChangePropertyValue whenever a model is present.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.Cost
                If Me.ChangePropertyValue(Of Integer)(ItemModel.Cost, value, "Cost") Then
                    RaisePropertyChanged("Cost")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("Cost", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Cost", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Zero counts as empty: in Display mode a Cost of 0, which is also what a
                        ' missing model yields, hides the field. A Cost of 1, or any negative
                        ' amount, keeps it visible.
                        If Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key Cost_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("Cost")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " EndDate "

    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise the date is formatted as dd-MMM-yy,
    ''' taking month names from the current UI culture, so the design-mode EndDate of 1 January 2000
    ''' becomes 01-Jan-00 under an English UI culture. With no model the MinValue date is formatted
    ''' too: 01-Jan-01.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("EndDate", FormattedValue) Then
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Date. A missing model reads as Date.MinValue, which the visibility rule below
    ''' treats as empty; design mode returns a fixed date.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>
    Public Property EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            Else
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.EndDate
                ' A reported change also raises EndDate_Formatted, since that text is derived from
                ' this value and would otherwise show the old date.
                If Me.ChangePropertyValue(Of Date)(ItemModel.EndDate, value, "EndDate") Then
                    RaisePropertyChanged("EndDate")
                    RaisePropertyChanged("EndDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Date)("EndDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label uses the language key EndDate, with End Date as the English
            ' default.
            If Not UserGetLabelDsc("EndDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Only Date.MinValue counts as empty. Any real date, however early, keeps
                        ' the field visible in Display mode.
                        If EndDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key EndDate_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("EndDate")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ExamSession "

    ''' <summary>
    ''' Non-nullable Guid. With no model, the getter's Nothing converts to the default Guid value,
    ''' and design mode returns a fixed Guid.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSession")>
    Public Property ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamSession
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' No value check applies, since a Guid cannot be Nothing; every call with a model ends
            ' in the modified flags and PropertyModified.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ExamSession
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ExamSession, value, "ExamSession") Then
                    RaisePropertyChanged("ExamSession")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("ExamSession", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            ' Hide and Show override as usual. Under Notspecified, however, this field shows in
            ' every view mode whether or not it holds a value. That differs from the fields that
            ' hide when empty in Display mode.
            Select Case UserCodeCheckVisibility("ExamSession")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSession_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamSession")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ExamSessionCode "

    ''' <summary>
    ''' String field with MaxLength 30 on its VSEditor attribute. The getter returns the model's
    ''' text, Nothing when there is no model, and a fixed literal in design mode.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
    Public Property ExamSessionCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamSessionCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped before any flag changes, so only real strings, empty ones
            ' included, reach ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ExamSessionCode
                If Me.ChangePropertyValue(Of String)(ItemModel.ExamSessionCode, value, "ExamSessionCode") Then
                    RaisePropertyChanged("ExamSessionCode")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("ExamSessionCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSessionCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSessionCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSessionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Nothing and an empty string both hide the code in Display mode, because
                        ' VB compares Nothing equal to an empty string.
                        If ExamSessionCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSessionCode_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key ExamSessionCode_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("ExamSessionCode")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ExamSessionCode_ToolTip", "Enter Exam Session Code")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ExamSessionDsc "

    ''' <summary>
    ''' String field with MaxLength 100 on its attribute. It reads and writes the model's
    ''' ExamSessionDsc under the same Nothing rules as the other text fields.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public Property ExamSessionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ExamSessionDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves both the model and every modified flag unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ExamSessionDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.ExamSessionDsc, value, "ExamSessionDsc") Then
                    RaisePropertyChanged("ExamSessionDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("ExamSessionDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSessionDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSessionDsc", LabelDsc) Then
                ' The English default label is Exam Session, the same text ExamSession_Label falls
                ' back to. The two can only differ through UserGetLabelDsc or the language tables,
                ' since their keys are distinct.
                LabelDsc = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSessionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' In Display mode an empty or Nothing description hides the field; any
                        ' mode other than Display shows it regardless.
                        If ExamSessionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSessionDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamSessionDsc")
            If ToolTip = "" Then
                ' The fallback key ExamSessionDsc_ToolTip has English default Enter Exam Session,
                ' which is also the ExamSession tooltip's default text.
                ToolTip = XperiosLanguage.GetLanguageString("ExamSessionDsc_ToolTip", "Enter Exam Session")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FullDsc "

    ''' <summary>
    ''' Long text field with MaxLength 10000, read and written through the model's FullDsc.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
    Public Property FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FullDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other text fields, Nothing is ignored and an empty string is written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.FullDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.FullDsc, value, "FullDsc") Then
                    RaisePropertyChanged("FullDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("FullDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FullDsc", LabelDsc) Then
                ' The English default label is the single word Full, used whenever UserGetLabelDsc
                ' returns False.
                LabelDsc = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FullDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Example under Notspecified: in Display mode a FullDsc of Nothing or an
                        ' empty string returns False, while any non-empty text returns True.
                        If FullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FullDsc_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key FullDsc_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("FullDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " MinimumRequirements "

    ''' <summary>
    ''' Long text field with MaxLength 10000 on its attribute. Design mode returns a fixed literal,
    ''' and a missing model gives Nothing.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
    Public Property MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MinimumRequirements
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped, so clearing the text needs an empty string, which is
            ' written and flagged like any change.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.MinimumRequirements
                If Me.ChangePropertyValue(Of String)(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                    RaisePropertyChanged("MinimumRequirements")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("MinimumRequirements", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MinimumRequirements", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' Empty or Nothing requirements hide the field in Display mode only.
                        If MinimumRequirements = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key MinimumRequirements_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("MinimumRequirements")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ServiceType "

    ''' <summary>
    ''' Non-nullable Guid read from the model. With no model, the getter's Nothing converts to the
    ''' default Guid, and design mode returns a fixed Guid.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Every call with a model marks the model, the item and, when attached, the parent as
            ' modified, whatever ChangePropertyValue reports.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ServiceType
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("ServiceType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' As with ExamSession, Notspecified shows this field in every view mode. Only the Hide
            ' result from UserCodeCheckVisibility, or an unlisted enum value, hides it.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key ServiceType_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("ServiceType")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " StartDate "

    ''' <summary>
    ''' Same formatting rule as EndDate_Formatted, applied to StartDate: UserGetFormattedValue
    ''' first, else dd-MMM-yy in the current UI culture. For example, the design-mode date becomes
    ''' 01-Jan-00 under English.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("StartDate", FormattedValue) Then
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Date that reads as Date.MinValue with no model. That sentinel is what
    ''' StartDate_Visible treats as empty.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")>
    Public Property StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.StartDate
                ' A reported change re-announces StartDate_Formatted along with StartDate, keeping
                ' the derived text in step with the value.
                If Me.ChangePropertyValue(Of Date)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Date)("StartDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label uses the key StartDate, with English default Start Date.
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Display Then
                        ' In Display mode Date.MinValue hides the field, which also happens
                        ' whenever ItemModel is Nothing. Every other date shows it.
                        If StartDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the key StartDate_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("StartDate")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The root is taken from the parent collection. An item built in design mode, or one whose
    ''' base parent is Nothing, has no parent to ask and yields Nothing instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

End Class
