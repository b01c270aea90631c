' Exposes the columns of one application line as bindable properties that read and write the
' matching fields of ItemModel, each with companion properties for the screen. Every column has a
' label, a visibility flag and a tooltip; optional lookups add an IsChecked toggle, and the
' decimal adds a currency string. Every setter writes into ItemModel and raises change
' notifications only when ChangePropertyValue reports a change. It then always marks ItemModel,
' this view model and, when attached, the parent collection as modified, and passes the old value
' to PropertyModified. Getters return fixed values in design mode, and Nothing or the type's
' default when no ItemModel is loaded.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Database Properties (VSEditor Generated)"

#Region "ExamCentre Property"
    ''' <summary>
    ''' The attribute records the table and column this property belongs to; the getter and setter
    ''' below hold no value of their own and go straight to the ExamCentre field of ItemModel.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ExamCentre")>
    Public Property ExamCentre As Guid?
        Get
            ' The design-mode check comes first so the designer gets a fixed Guid without
            ' ItemModel being touched; at run time this branch is skipped.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no ItemModel loaded the lookup reads as unset (Nothing), which in turn makes
            ' ExamCentre_IsChecked read False.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamCentre Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.ExamCentre
        End Get
        Set(ByVal value As Guid?)
            ' Writes are dropped silently while no ItemModel is loaded, with no notification, no
            ' modified flag and no PropertyModified call.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified is
            ' told what the field held before this assignment.
            Dim previousValue = ItemModel.ExamCentre
            ' ExamCentre_Visible is refreshed with the value because in View mode it depends on
            ' whether a centre is set, and the lookup-item property is refreshed so a bound
            ' selector shows the new choice.
            If ChangePropertyValue(ItemModel.ExamCentre, value) Then
                RaisePropertyChanged("ExamCentre")
                RaisePropertyChanged("ExamCentre_Visible")
                RaisePropertyChanged("ExamCentre_ExamBoardCentreLK")
            End If
            ' The marking below runs whether or not the value changed, so assigning the same Guid
            ' again still flags the model, the attached parent collection and this view model as
            ' modified and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' Only an attached line reaches ParentCollection, so a detached line marks just itself
            ' and its model.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ExamCentre", previousValue)
        End Set
    End Property
    Public ReadOnly Property ExamCentre_Label As String
        Get
            Dim Result As String = ""
            ' A user hook gets the first chance at the label: when UserGetLabelDsc returns True,
            ' whatever it leaves in Result is used; otherwise the language table is looked up by
            ' key, with the English text as the default.
            If UserGetLabelDsc("ExamCentre", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
            End If
            Return Result
        End Get
    End Property
    Public Property ExamCentre_IsChecked As Boolean
        Get

            ' The checkbox state is derived rather than stored: it is True exactly when a centre
            ' Guid is set.
            Return ExamCentre IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' PreviousValue is read before anything changes, so PropertyModified receives the
            ' checkbox state from before this call.
            Dim PreviousValue As Boolean = (ExamCentre IsNot Nothing)
            ' Unchecking clears the Guid through the ExamCentre setter, which does the model
            ' update and the modified marking.
            If value = False Then
                ExamCentre = Nothing
            Else
                ' Checking picks the first entry of AvailableExamBoardCentreLK as a default. If
                ' that list is empty, a message is shown and the Guid stays Nothing, so the getter
                ' still returns False even though True was assigned.
                If Me.AvailableExamBoardCentreLK.Count = 0 Then
                    DisplayMessage("Select " & ExamCentre_Label, "No 'Exam Board Centres' found. Please close this form and define at least one 'Exam Board Centre' in order to select this option")
                Else
                    ExamCentre_ExamBoardCentreLK = Me.AvailableExamBoardCentreLK(0)
                    RaisePropertyChanged("ExamCentre_ExamBoardCentreLK")
                End If
            End If
            ' These notifications and PropertyModified run on every assignment, including the
            ' empty-list case where nothing changed, so bound controls re-read the checkbox and
            ' show the real state.
            RaisePropertyChanged("ExamCentre_IsChecked")
            RaisePropertyChanged("ExamCentre_Visible")
            PropertyModified("ExamCentre_IsChecked", PreviousValue)
        End Set
    End Property
    Public ReadOnly Property ExamCentre_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides the field's visibility: False hides it and True
            ' shows it. InView shows it while editing, but in View mode only when a centre is set,
            ' and any other result hides it. Example: InView with ViewMode View and ExamCentre
            ' Nothing gives False; the same data in any other mode gives True.
            Select Case UserCodeCheckVisibility("ExamCentre")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ExamCentre Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamCentre_ToolTip As String
        Get
            ' The tooltip text comes only from UserDefinedToolTip for this key; unlike the label,
            ' there is no language-table fallback.
            Dim Result As String = UserDefinedToolTip("ExamCentre")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "ExamSessionGrade Property"
    ''' <summary>
    ''' Same storage pattern as ExamCentre, but on change this setter refreshes only the value and
    ''' its visibility, not a lookup-item property.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ExamSessionGrade")>
    Public Property ExamSessionGrade As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamSessionGrade Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.ExamSessionGrade
        End Get
        Set(ByVal value As Guid?)
            ' As with every setter here, a missing ItemModel ends the call before the old value is
            ' read or anything is marked.
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.ExamSessionGrade
            If ChangePropertyValue(ItemModel.ExamSessionGrade, value) Then
                RaisePropertyChanged("ExamSessionGrade")
                RaisePropertyChanged("ExamSessionGrade_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ExamSessionGrade", previousValue)
        End Set
    End Property
    Public ReadOnly Property ExamSessionGrade_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamSessionGrade", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If
            Return Result
        End Get
    End Property
    Public Property ExamSessionGrade_IsChecked As Boolean
        Get

            Return ExamSessionGrade IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' PreviousValue holds the checkbox state before this call, for PropertyModified below.
            Dim PreviousValue As Boolean = (ExamSessionGrade IsNot Nothing)
            ' Unlike ExamCentre_IsChecked, checking this box assigns nothing; only unchecking
            ' acts, by clearing the Guid. After True is assigned with no grade set, the getter
            ' still returns False, and the notifications below make bound controls show that.
            If value = False Then
                ExamSessionGrade = Nothing
            End If
            RaisePropertyChanged("ExamSessionGrade_IsChecked")
            RaisePropertyChanged("ExamSessionGrade_Visible")
            PropertyModified("ExamSessionGrade_IsChecked", PreviousValue)
        End Set
    End Property
    Public ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            ' Same rule as ExamCentre_Visible, keyed on whether ExamSessionGrade is set.
            Select Case UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ExamSessionGrade Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ExamSessionGrade")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "ExamSessionTimeSlot Property"
    ''' <summary>
    ''' Stored in the ExamSessionTimeSlot field of ItemModel, with the same design-mode,
    ''' missing-model and modified-marking behaviour as the other Guid lookups.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ExamSessionTimeSlot")>
    Public Property ExamSessionTimeSlot As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamSessionTimeSlot Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.ExamSessionTimeSlot
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.ExamSessionTimeSlot
            ' On a real change, the lookup-item property ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' is also refreshed so a bound selector follows the new slot.
            If ChangePropertyValue(ItemModel.ExamSessionTimeSlot, value) Then
                RaisePropertyChanged("ExamSessionTimeSlot")
                RaisePropertyChanged("ExamSessionTimeSlot_Visible")
                RaisePropertyChanged("ExamSessionTimeSlot_ExamSessionTimeSlotLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ExamSessionTimeSlot", previousValue)
        End Set
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
            End If
            Return Result
        End Get
    End Property
    Public Property ExamSessionTimeSlot_IsChecked As Boolean
        Get

            Return ExamSessionTimeSlot IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim PreviousValue As Boolean = (ExamSessionTimeSlot IsNot Nothing)
            ' Only the False case acts; True leaves ExamSessionTimeSlot unchanged, so the checkbox
            ' becomes True only once a slot has been chosen through the value or its lookup.
            If value = False Then
                ExamSessionTimeSlot = Nothing
            End If
            RaisePropertyChanged("ExamSessionTimeSlot_IsChecked")
            RaisePropertyChanged("ExamSessionTimeSlot_Visible")
            PropertyModified("ExamSessionTimeSlot_IsChecked", PreviousValue)
        End Set
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Visible As Boolean
        Get
            ' Same rule as the other lookups: in View mode under InView the slot is hidden when
            ' unset.
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ExamSessionTimeSlot Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ExamSessionTimeSlot")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Experience Property"
    ''' <summary>
    ''' MaxLength is carried on the attribute; nothing in this setter checks or cuts the length of
    ''' the text.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Experience", MaxLength:=10000)>
    Public Property Experience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Experience Value)"
            End If

            ' With no ItemModel the text reads as Nothing, which the visibility check below treats
            ' the same as an empty string.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Experience Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.Experience
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored rather than stored, so the text cannot be reset to Nothing
            ' through this property; assigning an empty string clears it. This exit comes before
            ' the ItemModel check, and both skip all notification and modified marking.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.Experience
            If ChangePropertyValue(ItemModel.Experience, value) Then
                RaisePropertyChanged("Experience")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Experience", previousValue)
        End Set
    End Property
    Public ReadOnly Property Experience_Label As String
        Get
            Dim Result As String = ""
            ' Same label lookup as the other fields, with "Experience" as both key and default
            ' text.
            If UserGetLabelDsc("Experience", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing a String with "" treats Nothing as equal to the empty
                        ' string, so both missing and empty text hide the field in View mode.
                        If Experience = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Experience_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Experience")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "FirstName Property"
    ''' <summary>
    ''' Stored in the FirstName field of ItemModel; the attribute carries a MaxLength of 30 that
    ''' this setter does not check.
    ''' </summary>
    <VSEditor("tblApplicationLine", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.FirstName Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.FirstName
        End Get
        Set(ByVal value As String)
            ' As with Experience, Nothing is ignored, and an empty string is the way to clear the
            ' name.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value) Then
                RaisePropertyChanged("FirstName")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("FirstName", previousValue)
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("FirstName", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both Nothing and an empty name count as empty here, so either hides the
                        ' field in View mode under InView.
                        If FirstName = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("FirstName")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "FSM Property"
    ''' <summary>
    ''' FSM is a plain Boolean, so it has no unset state and no IsChecked companion.
    ''' </summary>
    <VSEditor("tblApplicationLine", "FSM")>
    Public Property FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' With no ItemModel loaded the flag reads False.
            If ItemModel Is Nothing Then Return False
            Return ItemModel.FSM
        End Get
        Set(ByVal value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.FSM
            ' On a change only FSM itself is notified; its visibility does not depend on the
            ' value.
            If ChangePropertyValue(ItemModel.FSM, value) Then
                RaisePropertyChanged("FSM")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("FSM", previousValue)
        End Set
    End Property
    Public ReadOnly Property FSM_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("FSM", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    ' A Boolean has no empty value to hide, so InView shows the field in both View
                    ' and edit modes; only a False result or an unrecognised one hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FSM_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("FSM")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Gender Property"
    ''' <summary>
    ''' Stored in the Gender field of ItemModel; behaves like ExamCentre, including a checkbox that
    ''' picks a default lookup entry.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Gender")>
    Public Property Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Gender Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.Gender
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.Gender
            ' Visibility and the lookup-item property Gender_GenderLK are refreshed with the
            ' value, as for ExamCentre.
            If ChangePropertyValue(ItemModel.Gender, value) Then
                RaisePropertyChanged("Gender")
                RaisePropertyChanged("Gender_Visible")
                RaisePropertyChanged("Gender_GenderLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Gender", previousValue)
        End Set
    End Property
    Public ReadOnly Property Gender_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Gender", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return Result
        End Get
    End Property
    Public Property Gender_IsChecked As Boolean
        Get

            Return Gender IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' PreviousValue is the checkbox state before this call, passed to PropertyModified at
            ' the end.
            Dim PreviousValue As Boolean = (Gender IsNot Nothing)
            If value = False Then
                Gender = Nothing
            Else
                ' Checking works as for ExamCentre. With no genders available a message is shown
                ' and the value stays Nothing; otherwise the first AvailableGenderLK entry becomes
                ' the default and the lookup notification is raised.
                If Me.AvailableGenderLK.Count = 0 Then
                    DisplayMessage("Select " & Gender_Label, "No 'Genders' found. Please close this form and define at least one 'Gender' in order to select this option")
                Else
                    Gender_GenderLK = Me.AvailableGenderLK(0)
                    RaisePropertyChanged("Gender_GenderLK")
                End If
            End If
            RaisePropertyChanged("Gender_IsChecked")
            RaisePropertyChanged("Gender_Visible")
            PropertyModified("Gender_IsChecked", PreviousValue)
        End Set
    End Property
    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under InView the field is hidden only while no gender is
                        ' set.
                        If Me.Gender Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Gender_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Gender")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "GenderSelfIdentify Property"
    ''' <summary>
    ''' Free text stored in the GenderSelfIdentify field of ItemModel, with an attribute MaxLength
    ''' of 30.
    ''' </summary>
    <VSEditor("tblApplicationLine", "GenderSelfIdentify", MaxLength:=30)>
    Public Property GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.GenderSelfIdentify Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.GenderSelfIdentify
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here too; assign an empty string to clear the text.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.GenderSelfIdentify
            If ChangePropertyValue(ItemModel.GenderSelfIdentify, value) Then
                RaisePropertyChanged("GenderSelfIdentify")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("GenderSelfIdentify", previousValue)
        End Set
    End Property
    Public ReadOnly Property GenderSelfIdentify_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GenderSelfIdentify", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and an empty string both hide the field in View mode, by VB's
                        ' String comparison rules.
                        If GenderSelfIdentify = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GenderSelfIdentify_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("GenderSelfIdentify")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "GoodsValue Property"
    ''' <summary>
    ''' A non-nullable Decimal stored in the GoodsValue field of ItemModel; unlike the Guid lookups,
    ''' it has no unset state, so zero serves as the empty value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Being nonzero, the design-mode value does not trigger the zero-hides rule in
                ' GoodsValue_Visible.
                Return 1
            End If

            ' Nothing converts to 0 for a Decimal, so with no ItemModel the amount reads as 0, and
            ' under InView in View mode the field is then hidden.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.GoodsValue
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim previousValue = ItemModel.GoodsValue
            ' The formatted text depends on the value, so GoodsValue_Formatted is notified
            ' together with it.
            If ChangePropertyValue(ItemModel.GoodsValue, value) Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("GoodsValue", previousValue)
        End Set
    End Property
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("GoodsValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InView
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty: a goods value of 0 is hidden in View mode, while
                        ' any nonzero amount, negative included, is shown.
                        If GoodsValue = 0 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim Result As String = ""
            ' A user hook may supply the text. Otherwise the "c" format renders the amount as
            ' currency for the current culture, e.g. 1234.5 becomes £1,234.50 under en-GB or
            ' $1,234.50 under en-US.
            If UserGetFormattedValue("GoodsValue", Result) = False Then
                Result = String.Format("{0:c}", GoodsValue)
            End If
            Return Result
        End Get
    End Property

#End Region

#End Region

End Class
